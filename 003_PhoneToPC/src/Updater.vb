Imports System.Configuration

Namespace Global.MPUpdater

    ''' <summary>
    ''' Reads the newest version number (first line of the text at the .config's updateVersionUrl,
    ''' relative to the program's folder or absolute) and offers the download page when it is newer.
    ''' </summary>
    Public Class Updater

        Public Property shouldCloseProgram As Boolean = False

        Public ReadOnly Property shouldCheckForUpdatesOnStart As Boolean
            Get
                Return Global.PhoneToPC.My.Settings.checkForNewUpdatesOnStart
            End Get
        End Property

        Public Sub checkUrlForUpdate(ByVal url As String)
            Dim newest As String = readNewestVersion()
            If newest IsNot Nothing AndAlso isNewer(newest, runningVersion()) Then offerDownload(url, newest, True)
        End Sub

        Public Sub manualUpdateCheck(ByVal url As String)
            Dim newest As String = readNewestVersion()
            If newest Is Nothing Then
                MessageBox.Show("The check for updates failed.", "Check for Updates")
            ElseIf isNewer(newest, runningVersion()) Then
                offerDownload(url, newest, False)
            Else
                MessageBox.Show("You have the newest version (" & runningVersion() & ").", "Check for Updates")
            End If
        End Sub

        ''' <summary>
        ''' False when either string is not a version number.
        ''' </summary>
        Friend Shared Function isNewer(ByVal newest As String, ByVal running As String) As Boolean
            Dim n As Version = Nothing, r As Version = Nothing
            Return Version.TryParse(newest, n) AndAlso Version.TryParse(running, r) AndAlso n > r
        End Function

        Private Shared Function runningVersion() As String
            Return Global.PhoneToPC.My.Application.Info.Version.ToString
        End Function

        ''' <summary>
        ''' Nothing when the answer cannot be read or is not a version number.
        ''' </summary>
        Private Shared Function readNewestVersion() As String
            Try
                Dim source As New Uri(New Uri(AppDomain.CurrentDomain.BaseDirectory), ConfigurationManager.AppSettings("updateVersionUrl"))
                Using client As New Net.WebClient
                    Dim newest As String = client.DownloadString(source).Split(New Char() {ControlChars.Cr, ControlChars.Lf})(0).Trim
                    If Version.TryParse(newest, Nothing) Then Return newest
                End Using
            Catch ex As Exception
                LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Update check failed: " & ex.Message)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Only the check at start-up closes the program after opening the page, so only its offer says so.
        ''' </summary>
        Private Sub offerDownload(ByVal url As String, ByVal newest As String, ByVal closesProgram As Boolean)
            If MessageBox.Show("Version " & newest & " is available (you have " & runningVersion() & "). Open the download page" & If(closesProgram, " and close the program", "") & "?", "Check for Updates", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Global.PhoneToPC.Utilities.openWebpageURL(url)
                shouldCloseProgram = closesProgram
            End If
        End Sub

    End Class

End Namespace
