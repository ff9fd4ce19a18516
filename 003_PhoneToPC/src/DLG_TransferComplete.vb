''' <summary>
''' Shows an end-of-transfer summary from any thread through one lazily created shared instance.
''' showTransferCompleteMessage stores the counts on that instance and raises a shared event. Its
''' handler switches to the main view's UI thread. There it adds the successes to the saved running
''' total, builds the message and shows the dialog modally. The share buttons open web pages, and
''' the tweet text uses the saved total and the kind of device.
''' </summary>
Public Class DLG_TransferComplete

    Private Shared _thisInstance As DLG_TransferComplete

    Public successes As Integer = 0
    Public fails As Integer = 0
    Public playlistAdds As Integer = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Public Shared Sub showTransferCompleteMessage(theseSuccesses As Integer, theseFails As Integer, playlistAdditions As Integer)

        ' The instance is created once and reused for later transfers, so each call overwrites the
        ' previous counts before showing.
        If _thisInstance Is Nothing Then _thisInstance = New DLG_TransferComplete

        _thisInstance.successes = theseSuccesses
        _thisInstance.fails = theseFails
        _thisInstance.playlistAdds = playlistAdditions

        _thisInstance.raiseNeedsToShowEvent()

    End Sub

    Public Sub raiseNeedsToShowEvent()
        RaiseEvent needsToShow()
    End Sub

    Private Delegate Sub thisDelSub()

    Private Shared Event needsToShow() 'used to call the show sub
    Private Sub showWithValues() Handles Me.needsToShow

        ' Invoke blocks until the delegate returns, and the delegate ends in ShowDialog, so a
        ' worker thread calling in waits until the user closes the dialog.
        If P2PMainView.commonInstance.InvokeRequired Then
            P2PMainView.commonInstance.Invoke(New thisDelSub(AddressOf showWithValues))
        Else

            ' The total is saved before the labels are built. For example, a stored 900 plus 12
            ' successes saves and shows 912, and the tweet later reuses that value.
            My.Settings.totalTracksTransferredByUser += successes
            My.Settings.Save()

            Dim strTransferCompleteMessage As String = ""

            Dim strFail As String = ""

            Panel1.Visible = True
            Label1.Text = String.Format(My.Resources.LocalizedResources.txtTransferCompleteShareHighScore, My.Settings.totalTracksTransferredByUser.ToString)

            ' Any failure hides the share panel and fills the fourth format argument with the
            ' error text. With no failures that argument stays empty.
            If fails > 0 Then
                Panel1.Visible = False
                strFail = My.Resources.LocalizedResources.txtTransferCompleteWithErrors

            End If

            TextBox1.Text = String.Format(My.Resources.LocalizedResources.txtTransferCompleteMessage, successes, playlistAdds, fails, strFail)


            ' ShowDialog on an already visible form throws, so a repeat call while it is open only
            ' refreshes the text.
            If Not Me.Visible Then
                Me.ShowDialog()
            End If


        End If


    End Sub

    'Share Events
    Private Sub btnFacebook_Click(sender As System.Object, e As System.EventArgs) Handles btnFacebook.Click


        openWebpageURL("http://www.facebook.com/sharer/sharer.php?u=http%3A%2F%2Fwww.vendor.example%2Fphonetopc%2F")

    End Sub

    Private Sub btnTweet_Click(sender As System.Object, e As System.EventArgs) Handles btnTweet.Click


        Dim deviceName As String = "iPod"

        ' Only the first connected device decides the name. With no device, or a device that is
        ' not an iPhone, the text says "iPod".
        If connectedDevices.Count > 0 Then

            Dim thisPod As PodObject = connectedDevices.Item(0)

            If thisPod.isIPhone Then
                deviceName = "iPhone"
            End If

        End If

        Dim twitterURL As String = String.Format(My.Resources.LocalizedResources.txtShareWithTwitterDefaultMessage, My.Settings.totalTracksTransferredByUser.ToString, deviceName)


        openWebpageURL(twitterURL)

    End Sub

    Private Sub btnPlusOne_Click(sender As System.Object, e As System.EventArgs) Handles btnPlusOne.Click

        ' The prompt is modal, so the page opens only after the user dismisses it.
        MsgBox(My.Resources.LocalizedResources.txtShareWithGooglePlusMessagePrompt, MsgBoxStyle.Information)

        openWebpageURL("http://www.google.com/#q=www.vendor.example/phonetopc")

    End Sub

    Private Sub btnVisitWebsite_Click(sender As System.Object, e As System.EventArgs) Handles btnVisitWebsite.Click

        MsgBox(My.Resources.LocalizedResources.txtShareWithWebsiteVisitMessage, MsgBoxStyle.Information)

        openWebpageURL("http://www.vendor.example/phonetopc")

    End Sub


End Class
