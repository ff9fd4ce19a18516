Public Class DLG_iTunesLaunchFailure

    Private Sub DLG_iTunesLaunchFailure_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl_Message.Text = My.Resources.LocalizedResources.txtCantLoadITunesAndQuicktimeNeedToBeInstalled
    End Sub

    ''' <summary>
    ''' The caller tries to start iTunes again after every close, so only this ends the loop.
    ''' </summary>
    Private Sub btn_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Exit.Click
        Environment.Exit(0)
    End Sub
End Class
