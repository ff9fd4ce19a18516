''' <summary>
''' Help dialog whose Close button just closes the form.
''' </summary>
Public Class DLG_BackupHelp

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Close()
    End Sub
End Class
