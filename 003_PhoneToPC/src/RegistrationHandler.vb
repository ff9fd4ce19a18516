Option Compare Text
Option Explicit On

Imports System.Windows.Forms

Public Class RegistrationHandler
    Friend WithEvents btn_Transfer As System.Windows.Forms.Button
    Friend WithEvents registerPodToPCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region "Reg Code Handling"

    ''' <summary>
    ''' Reads the stored regCode from the app's key under HKEY_CURRENT_USER, using an empty string
    ''' when the value is missing, and copies it into My.Settings.registrationKey. Any non-empty
    ''' value counts as registered and sets isRegistered to True; the key's format is not checked
    ''' here, since that is done by checkRegKey.
    ''' </summary>
    Public Shared Function RegistrationStatusCheck() As Boolean

        'See if this is the first time we are trying to access the registration key in the registry
        'if so, initialize it to "NO"
        Dim regCode As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Selmelin\PodToPC\", "regCode", ""))
        ' If the key has never been used, the value will be nothing
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Selmelin\PodToPC\", "isFirstRun", "") = "" Then
            ' isFirstRun is written only while it still reads as empty, so later calls leave it
            ' unchanged.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Selmelin\PodToPC\", "isFirstRun", "NO")
        End If

        My.Settings.registrationKey = regCode

        If My.Settings.registrationKey = "" Then
            My.Settings.isRegistered = False
            Return False
        Else
            My.Settings.isRegistered = True
            Return True
        End If
    End Function

    ''' <summary>
    ''' Accepts only 20-character keys, read as four groups of five characters. Each group is
    ''' converted to numbers and passed to checkRegSegment, and the first group that fails rejects
    ''' the whole key.
    ''' </summary>
    Public Shared Function checkRegKey(regKey As String) As Boolean
        If regKey Is Nothing Then
            Return False
        End If
        ' Key is not of the correct length
        If Not regKey.Length = 20 Then
            Return False
        End If

        ' Break Up Key

        Dim c(), l As Integer
        Dim c1 As Integer
        For l = 0 To 3
            ' split particular line of Reg Key into an array of its characters
            ReDim c(5)
            For c1 = 0 To 4
                ' The index c1 + l * 5 walks positions 0-4, 5-9, 10-14 and 15-19; for example, l =
                ' 2 and c1 = 3 reads character 13.
                c(c1) = regLettersToNums(regKey.Chars(c1 + (l * 5)))
            Next
            If (Not checkRegSegment(c)) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Uses only elements 0 to 4: element 1 is tested against element 0, and elements 3 and 4
    ''' against element 2.
    ''' </summary>
    Private Shared Function checkRegSegment(ByVal segment As Integer())

        Dim c, a, b, d As Integer

        a = segment(0)
        b = segment(1)
        c = segment(2)

        d = segment(3)


        Return ((((a - 7) = b Or (a - 7 + 35) = b) Or ((a - 7) + 34)) AndAlso _
        (((((c - 20) = d) Or ((c - 20) + 35) = d) Or ((c - 20) + 34)) And _
        ((((c + 5) = segment(4)) Or ((c + 5) - 35) = segment(4)) Or ((c + 5) - 34))))


    End Function

    'Converts the 20 character string to an array
    Private Shared Function regLettersToNums(c As Char) As Integer

        ' Lowercasing first makes uppercase letters map the same way, so "K" becomes "k" and
        ' returns 20.
        c = CChar(c.ToString.ToLower())
        Select Case c
            Case "a"c
                Return 10
            Case "b"c
                Return 11
            Case "c"c
                Return 12
            Case "d"c
                Return 13
            Case "e"c
                Return 14
            Case "f"c
                Return 15
            Case "g"c
                Return 16
            Case "h"c
                Return 17
            Case "i"c
                Return 18
            Case "j"c
                Return 19
            Case "k"c
                Return 20
            Case "l"c
                Return 21
            Case "m"c
                Return 22
            Case "n"c
                Return 23
            Case "p"c
                Return 24
            Case "q"c
                Return 25
            Case "r"c
                Return 26
            Case "s"c
                Return 27
            Case "t"c
                Return 28
            Case "u"c
                Return 29
            Case "v"c
                Return 30
            Case "w"c
                Return 31
            Case "x"c
                Return 32
            Case "y"c
                Return 33
            Case "z"c
                Return 34
            Case Else
                ' Digits parse to their own value, so "7" gives 7. "o" has no case above and lands
                ' here, and Integer.Parse throws a FormatException for it and for other
                ' non-digits.
                Return Integer.Parse(CStr(c))
        End Select
    End Function

#End Region 'Reg Code Handling

End Class
