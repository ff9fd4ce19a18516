' Plays previews of music tracks inside a panel that hosts a QuickTime ActiveX control, and paints
' the panel as a rounded box. A preview starts from beginPreviewOfSelectedTrack, previewNextTrack
' or previewPreviousTrack, which pick an index into the shared track list and hand the track to
' previewThisPodTrack. That method stores the track in a field and marshals previewCurrentPodTrack
' onto the UI thread, which plays audio through ShowPreview or passes video to the video view.
' When QuickTime reports that a movie ended and repeat is on, the next track is started from a
' worker thread. Label updates from other threads use the same store-then-Invoke pattern.
Imports QTOLibrary
Imports QTOControlLib
Imports AxQTOControlLib
Imports System.Threading
Imports MPCrashReporter


Public Class PreviewPanel


#Region "QuickTime Preview Request"

  Friend Shared WithEvents quickTimePanel As Panel
  Friend Shared WithEvents lbl_CurrentArtist As Label
  Friend Shared WithEvents lbl_CurrentSong As Label
  Friend Shared WithEvents TabControl1 As TabControl

  ''' <summary>
  ''' Tracks that next and previous step through, taken from the media view's displayed list when a
  ''' preview begins; while it is Nothing or empty, stepping does nothing.
  ''' </summary>
  Dim Shared previewTrackList As List(Of PodMusicTrack)
  Dim Shared previewTrackNumber As Integer = 0
  ''' <summary>
  ''' Set before registration is tried, so the listeners are added at most once per process and a
  ''' failed attempt is not repeated.
  ''' </summary>
  Dim Shared hasLoadedQTEventListeners As Boolean = False

  ''' <summary>
  ''' Registers for the movie-ended state change that qtPlugin_QTEvent uses to advance playback. A
  ''' failure here is fatal: the error is shown and logged, and the application exits.
  ''' </summary>
  Private Sub loadQTEventListenersIfNeeded()
    If hasLoadedQTEventListeners Then Exit Sub
    hasLoadedQTEventListeners = True
    Try

      AxQTControl1.QuickTime.EventListeners.Add(QTEventClassesEnum.qtEventClassStateChange, QTEventIDsEnum.qtEventMovieDidEnd)
      AxQTControl1.QuickTime.EventListeners.Add(QTEventClassesEnum.qtEventClassApplicationRequest, 2, Nothing, Nothing)

    Catch ex As Exception

      MsgBox(String.Format(My.Resources.LocalizedResources.txtPreviewPanelErrorUnableToLoadQuickTime, ex.ToString))
      LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, ex.ToString)
      Application.Exit()

    End Try
  End Sub

  ''' <summary>
  ''' Assigned by the Load handler, so it is Nothing until the panel has loaded.
  ''' </summary>
  Private Shared _sharedInstance As PreviewPanel
  Public Shared ReadOnly Property SharedInstance As PreviewPanel
    Get
      Return _sharedInstance
    End Get
  End Property

  Private Sub PreviewPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    _sharedInstance = Me
  End Sub

  ''' <summary>
  ''' The saved b_failedToLaunchQuickTime flag is True while QuickTime is being driven and is
  ''' cleared only after play returns, so if the process dies in between, the saved setting still
  ''' reads True. If the file does not exist, the control keeps its previous URL and plays whatever
  ''' movie it already holds.
  ''' </summary>
  Public Sub ShowPreview(ByVal sFile As String)
    Me.Focus()
    Me.Panel1.Visible = True
    Me.AxQTControl1.Visible = True
    My.Settings.b_failedToLaunchQuickTime = True ' reset handshake status
    My.Settings.Save()
    loadQTEventListenersIfNeeded()
    If System.IO.File.Exists(sFile) Then
      Me.AxQTControl1.URL = sFile
    End If
    If Not Me.AxQTControl1.Movie Is Nothing Then
      Me.AxQTControl1.Movie.Play()
    End If

    My.Settings.b_failedToLaunchQuickTime = False
    My.Settings.Save()

  End Sub


  ''' <summary>
  ''' With shuffle on, any index from 0 to Count-1 is picked at random, possibly the current one;
  ''' otherwise the index wraps, so with 3 tracks index 2 goes to 0.
  ''' </summary>
  Public Sub previewNextTrack()
  
    If previewTrackList Is Nothing Then Exit Sub
    If previewTrackList.Count <= 0 Then Exit Sub
    If P2PMainView.commonInstance.PlaybackControls1.ShuffleEnabled Then
      Dim seeder As New System.Random
      previewTrackNumber = seeder.Next(0, previewTrackList.Count)
    Else
      previewTrackNumber = previewTrackNumber + 1
      If previewTrackNumber >= previewTrackList.Count Then
        previewTrackNumber = 0
      End If
    End If
    previewThisPodTrack(previewTrackList(previewTrackNumber))
  End Sub

  Public Sub previewPreviousTrack()
    If previewTrackList Is Nothing Then Exit Sub
    If previewTrackList.Count <= 0 Then Exit Sub
    ' Steps back, wrapping from index 0 to the last index, Count-1.
    previewTrackNumber = previewTrackNumber - 1
    If previewTrackNumber < 0 Then previewTrackNumber = previewTrackList.Count - 1
    previewThisPodTrack(previewTrackList(previewTrackNumber))
  End Sub


  ''' <summary>
  ''' May be called from any thread; off the UI thread it re-invokes itself on the artist label's
  ''' thread and does its work there.
  ''' </summary>
  Public Sub beginPreviewOfSelectedTrack()
    If Me.lbl_CurrentArtist.InvokeRequired Then
      lbl_CurrentArtist.Invoke(New thisDelSub(AddressOf beginPreviewOfSelectedTrack))
    Else
  
      displayPreviewLoadingLabels()

      previewTrackList = P2PMediaView.SharedInstance.CurrentListOfTracksDisplayed
      Dim seltracks = P2PMediaView.SharedInstance.SelectedTracks
      Dim prevTrack As PodMusicTrack
      ' The first selected track is previewed, or the first displayed track when nothing is
      ' selected.
      If seltracks.Count > 0 Then
        prevTrack = seltracks(0)
      Else
        prevTrack = previewTrackList(0)
      End If
      ' IndexOf gives -1 when the track is not in the displayed list, so a following
      ' previewNextTrack moves to index 0.
      previewTrackNumber = previewTrackList.IndexOf(prevTrack)
      previewThisPodTrack(prevTrack)

     End If
  End Sub

  Private Delegate Sub thisDelSub()

  Private Sub setPreviewLabels()
    lbl_CurrentArtist.ForeColor = Color.Black
    lbl_CurrentSong.ForeColor = Color.Black
    lbl_CurrentArtist.Text = _topLabelText
    lbl_CurrentSong.Text = _bottomLabelText
  End Sub

  ' wrapper to make this thread-safe
  Private _topLabelText, _bottomLabelText As String
  ''' <summary>
  ''' Stores the texts in fields and runs setPreviewLabels on the UI thread; Invoke waits for it to
  ''' finish, so the fields are read before this returns.
  ''' </summary>
  Public Sub setPreviewLabelsWith(ByVal line1 As String, ByVal line2 As String)
    _topLabelText = line1
    _bottomLabelText = line2
    Me.Invoke(New thisDelSub(AddressOf setPreviewLabels))
  End Sub


  Public Sub setPreviewLabelsWithTrack(ByRef pmt As PodMusicTrack)
    If pmt Is Nothing Then
      setPreviewLabelsWithNothing()
    Else
      setPreviewLabelsWith(pmt.Name, pmt.Artist)
    End If
  End Sub

  Public Sub setPreviewLabelsWithVideoPreview(ByRef vpi As P2PVideoPreviewItem)

    If vpi Is Nothing Then
      setPreviewLabelsWithNothing()
    Else
      setPreviewLabelsWith(vpi.Name, vpi.Artist)
    End If
  End Sub


  ''' <summary>
  ''' Must run on the UI thread; other threads use setPreviewLabelsWithBusyText. Refresh paints the
  ''' red text at once instead of at the next message-loop pass.
  ''' </summary>
  Public Sub displayPreviewLoadingLabels()
    lbl_CurrentArtist.ForeColor = Color.Red
    lbl_CurrentSong.ForeColor = Color.Red
    lbl_CurrentSong.Text = My.Resources.LocalizedResources.txtBusyStatusLoadingTrackPreview
    lbl_CurrentArtist.Text = My.Resources.LocalizedResources.txtBusyStatusPleaseWait
    lbl_CurrentArtist.Refresh()
    lbl_CurrentSong.Refresh()
  End Sub

  Public Sub setPreviewLabelsWithBusyText()
    Me.Invoke(New thisDelSub(AddressOf displayPreviewLoadingLabels))
  End Sub

  Public Sub setPreviewLabelsWithNothing()
    setPreviewLabelsWith("", "")
  End Sub

  Dim currentTrackToLoad As PodMusicTrack
  ''' <summary>
  ''' Same store-then-Invoke handoff as setPreviewLabelsWith: previewCurrentPodTrack reads
  ''' currentTrackToLoad on the UI thread.
  ''' </summary>
  Private Sub previewThisPodTrack(ByRef thisPodTrack As PodMusicTrack)
    currentTrackToLoad = thisPodTrack
    Me.Invoke(New thisDelSub(AddressOf previewCurrentPodTrack))
  End Sub

  ''' <summary>
  ''' Runs on the UI thread. The audio player here and the video view's player are both stopped
  ''' first, so one preview plays at a time. Audio-only tracks play in this panel; other tracks open
  ''' in the video preview tab unless they are protected.
  ''' </summary>
  Private Sub previewCurrentPodTrack()
    Dim ppt = currentTrackToLoad
    BusyStatusIconHandler.startBusyStatusIndicatorWithText(My.Resources.LocalizedResources.txtBusyStatusLoadingTrackPreview)
    Try
      If Not Me.AxQTControl1.Movie Is Nothing Then
        Me.AxQTControl1.Movie.Stop()
      End If

      If Not P2PVideoView.SharedInstance.qt_videoPreview.Movie Is Nothing Then
        P2PVideoView.SharedInstance.qt_videoPreview.Movie.Stop()
      End If

      Dim thisTrackFilePath As String = ppt.getLocalFilePath
      If thisTrackFilePath Is Nothing Then
        LogViewer.LogEvent("preview path is null.  aborting.")
        MsgBox(My.Resources.LocalizedResources.txtPreviewPanelErrorLoadingPreview)
      Else

        If ppt.hasAudioOnly Then
          ShowPreview(thisTrackFilePath)
          setPreviewLabelsWithTrack(ppt)

        Else
          If Not ppt.isProtected Then
         
            Dim vpi As New P2PVideoPreviewItem(ppt)
            P2PVideoView.SharedInstance.ShowMoviePreview(vpi)
            TabControl1.SelectTab("tab_VideoPreview")

          Else
            MsgBox(My.Resources.LocalizedResources.txtPreviewPanelErrorPreviewingProtectedTrack)
          End If
        End If
      End If
    Catch ex As Exception
      ' Errors are logged at debug level, and the labels are cleared.
      LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, ex.ToString)
      setPreviewLabelsWithNothing()
    End Try
    ' Reached both on success and after a caught error, so the busy indicator started above is
    ' ended in both cases.
    BusyStatusIconHandler.raiseLoadingStatusCompleteEvent()
  End Sub

  ''' <summary>
  ''' Restarts the preview from the current selection, and does nothing when the media view shows no
  ''' tracks.
  ''' </summary>
  Public Sub playPause()
    If P2PMediaView.SharedInstance.CurrentListOfTracksDisplayed.Count > 0 Then
      beginPreviewOfSelectedTrack()
    End If
  End Sub

  ''' <summary>
  ''' Only the movie-ended event acts, and only with repeat enabled. The next track starts on a new
  ''' thread, and previewThisPodTrack marshals its load back to the UI thread.
  ''' </summary>
  Private Sub qtPlugin_QTEvent(ByVal sender As Object, ByVal e As AxQTOControlLib._IQTControlEvents_QTEventEvent) Handles AxQTControl1.QTEvent
    LogViewer.LogEvent("QuickTime Event: " & e.eventID.ToString)
    If e.eventID = QTEventIDsEnum.qtEventMovieDidEnd Then

      If P2PMainView.commonInstance.PlaybackControls1.RepeatEnabled Then
        Dim pt As New Thread(AddressOf previewNextTrack)
        pt.Start()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Outlines r with corners of diameter d: four quarter arcs starting at 180, 270, 90 and 0
  ''' degrees, joined by straight edges that begin d\2 in from each corner.
  ''' </summary>
  Public Shared Sub DrawRoundedRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal p As Pen)
    ' Draw Top-Left Corner
    g.DrawArc(p, r.X, r.Y, d, d, 180, 90)
    ' Draw Top Edge and Top-Right Corner
    g.DrawLine(p, r.X + (d \ 2), r.Y, r.X + r.Width - (d \ 2), r.Y)
    g.DrawArc(p, r.X + r.Width - d, r.Y, d, d, 270, 90)
    ' Draw Left Edge
    g.DrawLine(p, r.X, r.Y + (d \ 2), r.X, r.Y + r.Height - (d \ 2))
    ' Draw Right Edge, Bottom Edge and Bottom Corners
    g.DrawLine(p, r.X + r.Width, r.Y + (d \ 2), r.X + r.Width, r.Y + r.Height - (d \ 2))
    g.DrawLine(p, r.X + (d \ 2), r.Y + r.Height, r.X + r.Width - (d \ 2), r.Y + r.Height)
    g.DrawArc(p, r.X, r.Y + r.Height - d, d, d, 90, 90)
    g.DrawArc(p, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
  End Sub

  ''' <summary>
  ''' Fills r with corners of diameter d using four quarter pies plus three rectangles: top and
  ''' bottom strips d\2 high between the corners, and a full-width middle band. With r 100 by 40 and
  ''' d 10, the strips are 90 by 5 and the band is 100 by 30. The caller's smoothing mode is
  ''' restored afterwards.
  ''' </summary>
  Public Shared Sub FillRoundedRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal b As Brush)
    Dim mode As Drawing2D.SmoothingMode = g.SmoothingMode
    g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
    ' Draw Corners
    g.FillPie(b, r.X, r.Y, d, d, 180, 90)
    g.FillPie(b, r.X + r.Width - d, r.Y, d, d, 270, 90)
    g.FillPie(b, r.X, r.Y + r.Height - d, d, d, 90, 90)
    g.FillPie(b, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
    ' Fill Edges
    g.FillRectangle(b, r.X + (d \ 2), r.Y, r.Width - d, d \ 2)
    g.FillRectangle(b, r.X, r.Y + (d \ 2), r.Width, r.Height - d)
    g.FillRectangle(b, r.X + (d \ 2), r.Y + r.Height - (d \ 2), r.Width - d, d \ 2)
    g.SmoothingMode = mode
  End Sub

  Private Sub PreviewPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    ' Inset by 1 and made 4 pixels smaller, so the outline drawn at r.X + r.Width stays inside the
    ' control.
    Dim r As New Rectangle(1, 1, Me.Width - 4, Me.Height - 4)
    Dim b1 As New SolidBrush(Color.FromArgb(255, 210, 222, 234)) ' fill color
    DataGridViewImageAndTextCell.FillRoundedRectangle(e.Graphics, r, 10, b1)
    b1.Dispose()
    ' A shared system pen, so unlike the brush it is not disposed.
    Dim p1 As Pen = Pens.DarkGray 'outline color
    DataGridViewImageAndTextCell.DrawRoundedRectangle(e.Graphics, r, 10, p1)
  End Sub
#End Region

End Class
