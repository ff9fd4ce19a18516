''' <summary>
''' Fills the About dialog's title, description, version and button texts from localized resources
''' when it loads. The close button closes the dialog.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = My.Resources.LocalizedResources.txtAbout
        lbl_Description.Text = My.Resources.LocalizedResources.txtProgramDescription
        ' The number after the localized label is the running application's assembly version.
        lbl_Version.Text = My.Resources.LocalizedResources.txtVersion & " " & My.Application.Info.Version.ToString
        btn_Close.Text = My.Resources.LocalizedResources.txtClose
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Close()
    End Sub
End Class
