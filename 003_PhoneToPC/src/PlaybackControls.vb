Option Compare Text

Public Class PlaybackControls

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Shared commonInstance As PlaybackControls
    Dim controlsAreEnabled As Boolean = False
    ''' <summary>
    ''' Repeat starts on and shuffle starts off, which matches the images the designer gives these
    ''' buttons, so change both together.
    ''' </summary>
    Dim playbackRepeat As Boolean = True
    Dim playbackShuffle As Boolean = False

    Private Sub btn_PlayPause_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PlayPause.MouseUp
        btn_PlayPause.Image = My.Resources.previewCtrlBtnPlay
    End Sub

    ''' <summary>
    ''' The pressed image is shown from MouseDown until MouseUp puts the normal one back, for any
    ''' mouse button.
    ''' </summary>
    Private Sub btn_PlayPause_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_PlayPause.MouseDown
        btn_PlayPause.Image = My.Resources.btn4_Play_disable
    End Sub

    Private Sub btn_PreviousTrack_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PreviousTrack.MouseUp
        btn_PreviousTrack.Image = My.Resources.previewCtrlBtnRW
    End Sub

    Private Sub btn_PreviousTrack_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_PreviousTrack.MouseDown
        btn_PreviousTrack.Image = My.Resources.btn4_rr_disabled
    End Sub

    Private Sub btn_NextTrack_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_NextTrack.MouseUp
        btn_NextTrack.Image = My.Resources.previewCtrlBtnFF
    End Sub

    Private Sub btn_NextTrack_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_NextTrack.MouseDown
        btn_NextTrack.Image = My.Resources.btn4_ff_disable
    End Sub

    Private Sub btn_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Repeat.Click
        ' The flag is flipped first, so the image chosen below always shows the new state.
        playbackRepeat = Not playbackRepeat
        If playbackRepeat Then
            btn_Repeat.Image = My.Resources.btn4_repeat
        Else
            btn_Repeat.Image = My.Resources.btn4_repeat_disable
        End If
    End Sub

    Private Sub btn_Shuffle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Shuffle.Click
        ' The flag is flipped first, so the image chosen below always shows the new state.
        playbackShuffle = Not playbackShuffle
        If playbackShuffle Then
            btn_Shuffle.Image = My.Resources.btn4_shuffle
        Else
            btn_Shuffle.Image = My.Resources.btn4_shuffle_disable
        End If
    End Sub

    'this property is used by PreviewPanel.vb to see whether "repeat" is on when playback finishes and it should start over
    Public ReadOnly Property RepeatEnabled()
        Get
            Return playbackRepeat
        End Get
    End Property

    'this property is not being checked yet, but probably should be as long as I plan on having both a shuffle and repeat button
    Public ReadOnly Property ShuffleEnabled()
        Get
            Return playbackShuffle
        End Get
    End Property

    Private Sub btn_PreviousTrack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PreviousTrack.Click
        'go to the song that was played before this (not necessarily one that's earlier in the displayed list)
        PreviewPanel.SharedInstance.previewPreviousTrack()
    End Sub

    Private Sub btn_PlayPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PlayPause.Click
        ' All three track buttons rely on PreviewPanel.SharedInstance being set before the user
        ' can click them.
        PreviewPanel.SharedInstance.playPause()
    End Sub

    Private Sub btn_NextTrack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NextTrack.Click
        'go to the following song in the displayed list
        PreviewPanel.SharedInstance.previewNextTrack()
    End Sub

    Private Sub PlaybackControls_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' commonInstance stays Nothing until this control's Load event has fired, so code reading
        ' it earlier gets Nothing.
        commonInstance = Me ' provide a public reference to this instance
    End Sub
End Class
