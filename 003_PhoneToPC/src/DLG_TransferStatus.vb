''' <summary>
''' A progress dialog driven by shared fields and shared events, so transfer code on any thread can
''' update or close it without holding the form. Callers set transferStatusMessage,
''' currentTransferValue and maxTransferValue, then call updateTransferStatus. The handler copies
''' those values into the controls on the dialog's own thread. transferIsCancelled is cleared each
''' time the dialog is shown and set by either button. The buttons also re-enable the main view's
''' transfer buttons.
''' </summary>
Public Class DLG_TransferStatus

    Public Shared transferIsCancelled As Boolean = False
    Public Shared transferStatusMessage As String = ""
    Public Shared currentTransferValue As Integer = 0
    Public Shared maxTransferValue As Integer = 100


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The OK button acts as a cancel. It sets the same flag and restores the same buttons as
        ' Cancel_Button_Click.
        transferIsCancelled = True
        P2PMainView.commonInstance.P2PSummaryView1.btn_AutoTransfer.Enabled = True
        P2PMainView.commonInstance.P2PMediaView1.btn_Transfer.Enabled = True
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        transferIsCancelled = True
        P2PMainView.commonInstance.P2PSummaryView1.btn_AutoTransfer.Enabled = True
        P2PMainView.commonInstance.P2PMediaView1.btn_Transfer.Enabled = True
        DialogResult = DialogResult.Cancel
        Close()
    End Sub


    Private Sub DLG_TransferStatus_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Clearing the flag on each show keeps a cancel from an earlier run from stopping a new
        ' transfer.
        transferIsCancelled = False
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        MPCrashReporter.LogViewer.SharedInstance.Show()
    End Sub

    'A shared event to update the status from outside this class
    Private Shared Event updateStatusEvent() 'used to update the status.
    Public Shared Sub updateTransferStatus()
        RaiseEvent updateStatusEvent()

    End Sub

    Public Delegate Sub thisDelSub()

    ''' <summary>
    ''' When called from another thread, the handler re-runs itself on the UI thread, so the shared
    ''' values are read there.
    ''' </summary>
    Private Sub handleUpdateStatusEvent() Handles Me.updateStatusEvent
        If Me.InvokeRequired Then
            Me.Invoke(New thisDelSub(AddressOf handleUpdateStatusEvent))
        Else

            lbl_nowTransferring.Text = transferStatusMessage
            lbl_nowTransferring.Refresh()

            ' Setting Value above Maximum throws, so Maximum is raised first. For example, a
            ' current value of 150 against 100 gives a Maximum of 151. Only then is Maximum set to
            ' maxTransferValue.
            If currentTransferValue > ProgressBar1.Maximum Then ProgressBar1.Maximum = currentTransferValue + 1
            ProgressBar1.Value = currentTransferValue
            ProgressBar1.Maximum = maxTransferValue
            ProgressBar1.Refresh()
        End If
    End Sub

    'A shared event to close the progress status from outside this class
    Private Shared Event closeTransferStatusEvent()
    Public Shared Sub closeTransferStatus()
        RaiseEvent closeTransferStatusEvent()

    End Sub

    Private Sub handlecloseTransferStatusEvent() Handles Me.closeTransferStatusEvent
        If Me.InvokeRequired Then
            ' Exceptions from Invoke and Close are caught and ignored, so a close request never
            ' propagates an error to the caller.
            Try
                Me.Invoke(New thisDelSub(AddressOf handlecloseTransferStatusEvent))
            Catch ex As Exception

            End Try

        Else
            Try
                Me.Close()
            Catch ex As Exception

            End Try

        End If
    End Sub
End Class
