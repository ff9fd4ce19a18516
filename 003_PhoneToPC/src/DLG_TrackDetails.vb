' Shows one track's details in a dialog. showDetailsForTrack copies the track's fields into the
' text boxes and shows the form, repaints it, and only then loads the album artwork. OnPaint draws
' a separator line on each repaint, and OK closes the form with an OK result.
Option Compare Text

Imports System.Drawing.Color

Public Class DLG_TrackDetails

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Paint event handlers run inside MyBase.OnPaint, so they draw after this line.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.DrawLine(Pens.DimGray, 20, 130, 400, 130)

        MyBase.OnPaint(e)

    End Sub

    Public Sub showDetailsForTrack(ByRef musicTrack As PodMusicTrack)
        If musicTrack Is Nothing Then
            Exit Sub
        End If
        Me.Text = musicTrack.Name
        txtTrack.Text = musicTrack.Name & " (" & musicTrack.Time & ")"
        txtArtist.Text = musicTrack.Artist
        txtComposer.Text = musicTrack.Composer
        txtFileType.Text = musicTrack.FileType
        txtGenre.Text = musicTrack.Genre
        txtLocation.Text = musicTrack.PCLocation
        txtPlayCount.Text = musicTrack.playCount
        txtSize.Text = musicTrack.Size
        txtYear.Text = musicTrack.Year
        txtSampleRate.Text = musicTrack.sampleRate
        txtAlbum.Text = musicTrack.Album
        txtBitRate.Text = musicTrack.bitrate
        ' Option Strict is off, so the string converts to midnight on the minimum date. That is
        ' the default Date value, which is shown as blank.
        If DateTime.Compare(musicTrack.dateAdded, "12:00:00 AM") <> 0 Then
            txtDateAdded.Text = musicTrack.dateAdded
        Else
            txtDateAdded.Text = ""
        End If
        txtComment.Text = musicTrack.Comment
        ' Showing and refreshing first paints the text fields before the artwork lookup returns.
        Me.Show()
        Me.Focus()
        Me.Refresh()


        AlbumArtwork.Image = AlbumArtManager.getAlbumArtForTrack(musicTrack, ConnectedDeviceHandler.SharedInstance.SelectedDevice, False)
    End Sub
End Class
