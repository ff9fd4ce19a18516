''' <summary>
''' Expects checkRegKey to refuse Nothing, an empty string, a short hyphenated key and 21 repeated
''' letters.
''' </summary>
Public Class RegistrationTests

    <Fact>
    Public Sub MalformedKeysAreRefused()
        Assert.False(RegistrationHandler.checkRegKey(Nothing))
        Assert.False(RegistrationHandler.checkRegKey(""))
        Assert.False(RegistrationHandler.checkRegKey("abcde-fghij"))
        Assert.False(RegistrationHandler.checkRegKey(New String("a"c, 21)))
    End Sub

End Class
