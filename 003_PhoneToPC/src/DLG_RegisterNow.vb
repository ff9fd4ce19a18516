''' <summary>
''' Asks for a registration key, either with the close button available at once or held back for a
''' countdown. Both show methods go through showOnMainThread, which moves itself onto the main
''' view's thread and shows the dialog modally there. Each Timer1 tick lowers secondsLeft, and
''' updateCountdown enables closing at zero. FormClosing refuses a user close until then. A key that
''' RegistrationHandler.checkRegKey accepts is written to the registry and the settings, and the
''' countdown is cleared so the dialog can close.
''' </summary>
Public Class DLG_RegisterNow

    Private Const WAIT_SECONDS As Integer = 10
    Private secondsLeft As Integer = 0

    Public Sub showWithoutTimer()
        showOnMainThread(0)
    End Sub

    ''' <summary>
    ''' Called from the transfer's worker thread; the close button is held back for WAIT_SECONDS.
    ''' </summary>
    Public Sub showWithTimer()
        showOnMainThread(WAIT_SECONDS)
    End Sub

    ''' <summary>
    ''' Shown modally on the main view's thread, whichever thread asks.
    ''' </summary>
    Private Sub showOnMainThread(ByVal seconds As Integer)
        If P2PMainView.commonInstance.InvokeRequired Then
            ' Invoke blocks the caller until this call returns on the main thread, which happens
            ' only after the modal dialog closes. So a worker thread waits for the user.
            P2PMainView.commonInstance.Invoke(New Action(Of Integer)(AddressOf showOnMainThread), seconds)
            Exit Sub
        End If
        secondsLeft = seconds
        lbl_InvalidKey.Visible = False
        updateCountdown()
        ' With zero seconds the timer stays off and the close button is enabled at once. With 10
        ' seconds the user sees "wait 10" and the count goes down on each tick.
        Timer1.Enabled = seconds > 0
        ShowDialog(P2PMainView.commonInstance)
    End Sub

    Private Sub updateCountdown()
        btn_Close.Enabled = (secondsLeft = 0)
        lbl_Wait.Visible = (secondsLeft > 0)
        lbl_Wait.Text = My.Resources.LocalizedResources.txtWait & " " & secondsLeft.ToString & " " & My.Resources.LocalizedResources.txtNumSeconds
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        secondsLeft -= 1
        If secondsLeft <= 0 Then
            secondsLeft = 0
            Timer1.Enabled = False
        End If
        updateCountdown()
    End Sub

    Private Sub DLG_RegisterNow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is held back. Closes with any other reason, such as the
        ' application shutting down, go through even during the countdown.
        If e.CloseReason = CloseReason.UserClosing AndAlso secondsLeft > 0 Then e.Cancel = True
    End Sub

    Private Sub btn_Store_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Store.Click
        openWebpageURL(Utilities.URL_STORE)
    End Sub

    ''' <summary>
    ''' Only a key that checkRegKey accepts registers the program; any other, including one with
    ''' characters checkRegKey cannot read, is refused in the dialog.
    ''' </summary>
    Private Sub btn_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Register.Click
        Dim key As String = tb_Key.Text.Trim
        Dim accepted As Boolean = False
        Try
            accepted = RegistrationHandler.checkRegKey(key)
        Catch ex As FormatException
        End Try
        lbl_InvalidKey.Visible = Not accepted
        If Not accepted Then Exit Sub

        My.Computer.Registry.SetValue(Utilities.REGISTRY_PATH, "regCode", key)
        My.Settings.registrationKey = key
        My.Settings.registrationUser = tb_User.Text
        My.Settings.isRegistered = True
        My.Settings.Save()
        P2PMainView.commonInstance.regPodToPCNow()
        ' Cleared before Close so that FormClosing does not cancel this close while a countdown is
        ' still running.
        secondsLeft = 0
        Close()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Close()
    End Sub
End Class
