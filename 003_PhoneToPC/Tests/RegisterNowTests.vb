''' <summary>
''' Checks that the registration dialog turns down keys that checkRegKey rejects: it shows the
''' invalid-key label and stays open. It also checks that neither the isRegistered setting nor the
''' regCode value in the registry changes.
''' </summary>
Public Class RegisterNowTests

    <Fact>
    Public Sub RefusedKeysLeaveTheProgramUnregistered()
        ' A "u" as third letter of a group makes checkRegSegment refuse that group.
        Assert.False(RegistrationHandler.checkRegKey("aauaaaauaaaauaaaauaa"))
        ' Read before the dialog runs, so the final assertion proves that no attempt wrote a code.
        Dim regCodeBefore As Object = Microsoft.Win32.Registry.GetValue(Utilities.REGISTRY_PATH, "regCode", Nothing)

        Using dlg As New DLG_RegisterNow
            dlg.Show()
            For Each key As String In {"abcde-fghij", "aauaaaauaaaauaaaauaa", "abcde-fghij-klmnp-qr"}
                dlg.tb_Key.Text = key
                dlg.btn_Register.PerformClick()
                Assert.True(dlg.lbl_InvalidKey.Visible)
                Assert.True(dlg.Visible)
            Next
        End Using

        Assert.False(Global.PhoneToPC.My.MySettings.Default.isRegistered)
        Assert.Equal(regCodeBefore, Microsoft.Win32.Registry.GetValue(Utilities.REGISTRY_PATH, "regCode", Nothing))
    End Sub

End Class
