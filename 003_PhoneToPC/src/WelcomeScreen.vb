''' <summary>
''' Shows five quick-reference images one at a time, with a "n of 5" counter and a checkbox that
''' decides whether this screen appears at startup. The page field is the only state: Load and the
''' Next button both draw through showPage, which picks the image at that index from a fixed array.
''' The checkbox starts from the saved setting and is written back and saved when the form closes.
''' </summary>
Public Class WelcomeScreen

    ''' <summary>
    ''' Zero-based index into the five-entry pages array, kept within 0 to 4 by the wrap in
    ''' btn_Next_Click.
    ''' </summary>
    Private page As Integer = 0

    Private Sub WelcomeScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btn_Next.Text = My.Resources.LocalizedResources.txtNext
        btn_Close.Text = My.Resources.LocalizedResources.txtClose
        chk_ShowOnStart.Checked = My.Settings.b_showWelcomeScreenOnStart
        showPage()
    End Sub

    ''' <summary>
    ''' Five quick-reference pages; the fourth (iTunes) also shows the iTunes preferences to set.
    ''' </summary>
    Private Sub showPage()
        Dim pages() As Image = {My.Resources.LocalizedResources.QuickRef_11, My.Resources.QuickRef_2, My.Resources.LocalizedResources.imageControlsInP2P, My.Resources.QuickRef_4, My.Resources.LocalizedResources.backupImg}
        pb_Page.Image = pages(page)
        pb_Inset.Visible = (page = 3)
        lbl_Page.Text = (page + 1).ToString & " " & My.Resources.LocalizedResources.txtOf5
    End Sub

    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        ' Wraps past the last page: from 4, (4 + 1) Mod 5 gives 0, so the first image comes back.
        page = (page + 1) Mod 5
        showPage()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Close()
    End Sub

    Private Sub WelcomeScreen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs however the form closes, by btn_Close or the window frame, so the checkbox value is
        ' always saved and read back on the next Load.
        My.Settings.b_showWelcomeScreenOnStart = chk_ShowOnStart.Checked
        My.Settings.Save()
    End Sub
End Class
