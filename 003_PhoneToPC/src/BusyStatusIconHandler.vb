''' <summary>
''' Shows and hides a busy indicator in the main window's status strip. Two shared events drive it,
''' and any thread can raise them through the shared raise methods. Callers put the text in the
''' shared statusTextString before raising the update event. The instance handlers read that text
''' only after they have moved onto the UI thread by invoking themselves through the window. The
''' completion event hides the progress bar, clears the shared text and resets the preview
''' thumbnail, so a start and complete pair brackets each long operation.
''' </summary>
Public Class BusyStatusIconHandler
    ''' <summary>
    ''' Text handed from the raising thread to the handlers; Nothing hides the label at the next
    ''' update.
    ''' </summary>
    Public Shared statusTextString As String
    Public Shared Event loadingStatusCompleteEvent()
    Public Shared Event updateLoadingStatusEvent()

    Private b_progressIndicatorOn As Boolean = False

    Friend WithEvents lbl_statusText As System.Windows.Forms.ToolStripLabel
    Friend WithEvents progBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents picBx_PreviewThumb As System.Windows.Forms.PictureBox


    Public Shared Sub startBusyStatusIndicatorWithText(ByVal statusText As String)
        statusTextString = statusText
        RaiseEvent updateLoadingStatusEvent()
    End Sub

    Public Shared Sub raiseUpdateLoadingStatusEvent(ByVal newStatusString As String)
        statusTextString = newStatusString
        RaiseEvent updateLoadingStatusEvent()
    End Sub

    ''' <summary>
    ''' Shows again whatever text is already in statusTextString.
    ''' </summary>
    Public Shared Sub raiseUpdateLoadingStatusEvent()
        RaiseEvent updateLoadingStatusEvent()
    End Sub

    Public Shared Sub raiseLoadingStatusCompleteEvent()
        RaiseEvent loadingStatusCompleteEvent()
    End Sub


    Public Delegate Sub thisDelSub()

    Private Sub loadingEventHandler() Handles Me.updateLoadingStatusEvent
        ' The event may be raised on a worker thread, so the handler calls itself again on the UI
        ' thread and does its work there.
        If P2PMainView.commonInstance.StatusStrip1.InvokeRequired Then
            Try
                P2PMainView.commonInstance.StatusStrip1.Invoke(New thisDelSub(AddressOf loadingEventHandler))
            Catch ex As Exception

            End Try
        Else
            Try
                If statusTextString IsNot Nothing Then
                    lbl_statusText.Text = statusTextString
                    lbl_statusText.Visible = True
                Else
                    lbl_statusText.Visible = False
                End If
                progBar1.Visible = True
                progBar1.Step = -1
                lbl_statusText.Text = statusTextString
                lbl_statusText.GetCurrentParent.Refresh()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub loadingStatusCompleteEventHandler() Handles Me.loadingStatusCompleteEvent
        If P2PMainView.commonInstance.InvokeRequired Then
            Try
                P2PMainView.commonInstance.Invoke(New thisDelSub(AddressOf loadingStatusCompleteEventHandler))
            Catch ex As Exception

            End Try
        Else
            Try
                progBar1.Visible = False
                statusTextString = Nothing
                lbl_statusText.Text = ""
                progBar1.GetCurrentParent.Refresh()
                ' The picture box is optional; without it only the status strip is reset.
                If Not picBx_PreviewThumb Is Nothing Then
                    picBx_PreviewThumb.BackgroundImage = My.Resources.LocalizedResources.noImageSelected
                    picBx_PreviewThumb.Image = AlbumArtManager.thumbImage
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
End Class
