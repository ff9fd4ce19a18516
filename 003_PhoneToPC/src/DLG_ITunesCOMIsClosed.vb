Public Class DLG_ITunesCOMIsClosed

    ''' <summary>
    ''' Left by Utilities.ITunesCOMIsOpen: the error of its last failed attempt, "" after success.
    ''' </summary>
    Public Shared comErrMsg As String = ""

    ''' <summary>
    ''' The buttons' DialogResults (Retry, Ignore, Cancel) are what the callers test.
    ''' </summary>
    Private Sub DLG_ITunesCOMIsClosed_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        tb_Details.Text = comErrMsg
    End Sub
End Class
