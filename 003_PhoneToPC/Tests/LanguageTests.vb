Imports System.Globalization
Imports System.Threading

Public Class LanguageTests

    <Fact>
    Public Sub TheProgramsMessagesFollowTheUICulture()
        ' The UI culture belongs to the whole thread, so the old value is saved here and put back
        ' in Finally. Otherwise a failed assertion would leave later tests on this thread reading
        ' the Japanese resources.
        Dim before As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("ja-JP")
            Assert.Equal("バックアップが見つかりませんでした。iPhone を iTunes と同期してバックアップを作成してください。", Global.PhoneToPC.My.Resources.LocalizedResources.txtNoBackupsAvailable)
            ' Switching back on the same thread checks that the property is looked up again on
            ' each read.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
            Assert.Equal("No backups were found. Sync your iPhone with iTunes to make one.", Global.PhoneToPC.My.Resources.LocalizedResources.txtNoBackupsAvailable)
        Finally
            Thread.CurrentThread.CurrentUICulture = before
        End Try
    End Sub

End Class
