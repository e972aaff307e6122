''' <summary>
''' Main window: the playlist, the seek bar in seconds and the volume bar. The players and the
''' playlist live here; Form2, the video window, fills them when files are dropped on it.
''' </summary>
Public Class Form1
    Public thevideo As Microsoft.DirectX.AudioVideoPlayback.Video
    Public theaudio As Microsoft.DirectX.AudioVideoPlayback.Audio
    Public filenames() As String
    Public filename As String
    ''' <summary>
    ''' "audio" or "video": which player is playing.
    ''' </summary>
    Public playtype As String
    ''' <summary>
    ''' Set by Form2 when the video window closes, which disposes the video.
    ''' </summary>
    Public Shadows closed As Boolean

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Form2.Show()
    End Sub

    ''' <summary>
    ''' Runs once Form2 has started a player, and moves the seek bar to its position.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If playtype = "audio" Then
            TrackBar1.Value = theaudio.CurrentPosition
        ElseIf playtype = "video" And Not closed Then
            TrackBar1.Value = thevideo.CurrentPosition
        End If
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        If playtype = "audio" Then
            theaudio.CurrentPosition = TrackBar1.Value
        ElseIf playtype = "video" And Not closed Then
            thevideo.CurrentPosition = TrackBar1.Value
        End If
    End Sub

    ''' <summary>
    ''' The bar holds the DirectX volume scale: 0 is full volume, -5000 the quietest.
    ''' Its LargeChange is 1, so that the bar can reach 0.
    ''' </summary>
    Private Sub hsVolume_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hsVolume.ValueChanged
        If playtype = "audio" Then
            theaudio.Volume = hsVolume.Value
        ElseIf playtype = "video" And Not closed Then
            thevideo.Audio.Volume = hsVolume.Value
        End If
    End Sub
End Class
