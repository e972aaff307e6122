Imports System.IO
Imports System.Reflection
Imports CYVILIX.My.MyProject
Imports Xunit

' The forms are shared default instances, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets fresh default instances of both forms and its own media folder, and drives the
''' forms by invoking their protected On… methods instead of real input.
''' </summary>
Public Class PlayerTests
    Implements IDisposable

    ''' <summary>
    ''' A random name under the temp path keeps each test's generated files apart; Dispose deletes
    ''' the folder with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        ' Assigning Nothing to a My.Forms default instance disposes it, so the next read of
        ' Forms.Form1 or Forms.Form2 builds a new form.
        Forms.Form2 = Nothing
        Forms.Form1 = Nothing
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Forms.Form2 = Nothing
        Forms.Form1 = Nothing
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Makes a 7.4 s file with ffmpeg: sound for .wav, a picture for any other name.
    ''' </summary>
    Private Function Media(ByVal name As String) As String
        Dim file As String = Path.Combine(folder, name)
        ' lavfi makes the input: anullsrc gives silent 8 kHz mono sound, color gives 32x32 frames
        ' at 25 fps, -t 7.4 sets the length and -f picks the container.
        Dim input As String = If(name.EndsWith(".wav"), "anullsrc=r=8000:cl=mono -t 7.4 -f wav", "color=s=32x32:r=25 -t 7.4 -f avi")
        Dim info As New ProcessStartInfo("ffmpeg", "-v error -f lavfi -i " & input & " """ & file & """")
        info.UseShellExecute = False
        Using ffmpeg As Process = Process.Start(info)
            ' Waiting for the exit means the file is fully written before it is dropped and
            ' probed.
            ffmpeg.WaitForExit()
        End Using
        Return file
    End Function

    ''' <summary>
    ''' Calls a control's own On… method, so that the form's Handles clauses run.
    ''' </summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        ' The On… methods are protected, hence NonPublic; they are found on the control's base
        ' classes, and invoking one raises the event the form handles.
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    Private Shared Sub Drop(ByVal ParamArray files As String())
        ' The data holds a FileDrop string array; position and key state are zero and both effects
        ' are Copy.
        Raise(Forms.Form2.Panel1, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Private Shared Sub Key(ByVal keyCode As Keys)
        Raise(Forms.Form2.TrackBar1, "OnKeyDown", New KeyEventArgs(keyCode))
    End Sub

    Private Shared Sub Mouse(ByVal method As String, ByVal clicks As Integer, ByVal x As Integer, ByVal y As Integer)
        Raise(Forms.Form2.Panel1, method, New MouseEventArgs(MouseButtons.Left, clicks, x, y, 0))
    End Sub

    <Fact>
    Public Sub StartShowsTheVideoWindow()
        ' Maximum is set on Form1 before Show, and Form2's bar is expected to copy it once
        ' Form1_Load shows Form2.
        Forms.Form1.TrackBar1.Maximum = 30
        Forms.Form1.Show()
        Assert.True(Forms.Form2.Visible)
        Assert.False(Forms.Form1.closed)
        Assert.Equal(30, Forms.Form2.TrackBar1.Maximum)
    End Sub

    <Fact>
    Public Sub DroppedAudioPlaysInTheMainWindow()
        Forms.Form1.Show()
        ' Set before any player exists, so the test checks that the new audio player takes the
        ' bar's value.
        Forms.Form1.hsVolume.Value = -1500
        Dim wav As String = Media("a.wav")
        ' b.txt is never created; the whole drop is expected in the list while only the .wav
        ' plays.
        Drop(wav, Path.Combine(folder, "b.txt"))
        Assert.Equal(New Object() {wav, Path.Combine(folder, "b.txt")}, Forms.Form1.ListBox1.Items.Cast(Of Object)())
        Assert.True(Forms.Form1.closed)
        Assert.Equal("audio", Forms.Form1.playtype)
        Assert.True(Forms.Form1.theaudio.Playing)
        ' From the 7.4 s length the bar is expected to get 7, the whole seconds.
        Assert.Equal(7, Forms.Form1.TrackBar1.Maximum)
        Assert.Equal(-1500, Forms.Form1.theaudio.Volume)
        Assert.True(Forms.Form1.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub DroppedVideoIsAppendedAndPlaysInTheVideoWindow()
        Forms.Form1.Show()
        ' old.txt stays first in the list, so drops are expected to append rather than replace.
        Drop("old.txt")
        Dim avi As String = Media("x.avi")
        Dim mpeg As String = Path.Combine(folder, "x.mpeg")
        ' The same AVI bytes under a .mpeg name check that this extension also takes the video
        ' route.
        File.Copy(avi, mpeg)
        Drop(mpeg)
        Assert.Equal(New Object() {"old.txt", mpeg}, Forms.Form1.ListBox1.Items.Cast(Of Object)())
        Assert.Equal("video", Forms.Form1.playtype)
        Assert.Same(Forms.Form2.Panel1, Forms.Form1.thevideo.Owner)
        Assert.Equal(mpeg, Forms.Form2.Text)
        Assert.True(Forms.Form1.Timer1.Enabled)

        ' An upper-case extension checks that matching ignores case.
        Dim upper As String = Path.Combine(folder, "y.AVI")
        File.Copy(avi, upper)
        Drop(upper)
        Assert.Same(Forms.Form2.Panel1, Forms.Form1.thevideo.Owner)

        ' The timer is turned off so that the next drop must turn it back on.
        Forms.Form1.Timer1.Enabled = False
        Drop(avi)
        Assert.True(Forms.Form1.thevideo.Playing)
        Assert.True(Forms.Form1.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub DropsOfUnknownTypesPlayNothing()
        Forms.Form1.Show()
        Drop("x.Mp3")
        Drop("notes.txt")
        Assert.Equal(New Object() {"x.Mp3", "notes.txt"}, Forms.Form1.ListBox1.Items.Cast(Of Object)())
        Assert.Null(Forms.Form1.playtype)
        Assert.False(Forms.Form1.closed)

        ' Only data holding FileDrop is expected to get Copy; text naming a file gets None.
        Dim files As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {"a.wav"}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        Dim text As New DragEventArgs(New DataObject(DataFormats.Text, "a.wav"), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        Raise(Forms.Form2.Panel1, "OnDragEnter", files)
        Raise(Forms.Form2.Panel1, "OnDragEnter", text)
        Assert.Equal(DragDropEffects.Copy, files.Effect)
        Assert.Equal(DragDropEffects.None, text.Effect)
    End Sub

    <Fact>
    Public Sub MainWindowBarsFollowAndDriveThePlayer()
        Forms.Form1.Show()
        Drop(Media("a.wav"))
        Dim main As CYVILIX.Form1 = Forms.Form1
        ' Scroll writes 5 to CurrentPosition and the clock restarts there, so the reading lands
        ' between 5 and 5.4 seconds.
        main.TrackBar1.Value = 5
        Raise(main.TrackBar1, "OnScroll", EventArgs.Empty)
        Assert.InRange(main.theaudio.CurrentPosition, 5, 5.4)
        main.TrackBar1.Value = 0
        ' The tick reads about 5.0x back; converting that Double to Integer rounds it to 5.
        Raise(main.Timer1, "OnTick", EventArgs.Empty)
        Assert.Equal(5, main.TrackBar1.Value)
        main.hsVolume.Value = -2000
        Assert.Equal(-2000, main.theaudio.Volume)

        ' A video window that has closed disposed its video: a tick reads nothing.
        Drop(Media("x.avi"))
        ' A tick that read the video would give 4; expecting 0 shows it skipped the video because
        ' closing set closed.
        main.thevideo.CurrentPosition = 4
        Forms.Form2.Close()
        Raise(main.Timer1, "OnTick", EventArgs.Empty)
        Assert.Equal(0, main.TrackBar1.Value)
    End Sub

    <Fact>
    Public Sub DoubleClickAndMenuToggleFullScreen()
        ' Not shown: Mono reads WindowState as Normal once a window has a handle.
        Forms.Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Media("x.avi"))
        Dim video As CYVILIX.Form2 = Forms.Form2
        ' Each way of toggling, a double-click on the panel and the menu item, runs twice: once
        ' into full screen and once back.
        For Each toggle As Action In New Action() {Sub() Mouse("OnMouseDown", 2, 10, 10), Sub() video.fsc.PerformClick()}
            toggle()
            Assert.Equal(FormBorderStyle.None, video.FormBorderStyle)
            Assert.Equal(FormWindowState.Maximized, video.WindowState)
            Assert.Equal("NormalScreen", video.fsc.Text)
            toggle()
            Assert.Equal(FormBorderStyle.Sizable, video.FormBorderStyle)
            Assert.Equal(FormWindowState.Normal, video.WindowState)
            Assert.Equal("FullScreen", video.fsc.Text)
        Next
    End Sub

    <Fact>
    Public Sub KeysOnTheSeekBarSetVolumePauseAndClose()
        Forms.Form1.Show()
        Drop(Media("x.avi"))
        Dim main As CYVILIX.Form1 = Forms.Form1
        ' Subtract and Add step the volume by 500; two Adds from -500 stop at 0, and -4800 minus
        ' 500 is held at -5000.
        Key(Keys.Subtract)
        Assert.Equal(-500, main.hsVolume.Value)
        Key(Keys.Add)
        Key(Keys.Add)
        Assert.Equal(0, main.hsVolume.Value)
        main.hsVolume.Value = -4800
        Key(Keys.Subtract)
        Assert.Equal(-5000, main.hsVolume.Value)
        Assert.Equal(-5000, main.thevideo.Audio.Volume)

        ' Space is expected to switch between paused and playing.
        Key(Keys.Space)
        Assert.True(main.thevideo.Paused)
        Key(Keys.Space)
        Assert.True(main.thevideo.Playing)

        ' The bar is set to 3 so the 0 after Escape shows that closing resets it.
        main.TrackBar1.Value = 3
        Key(Keys.Escape)
        Assert.True(main.closed)
        Assert.False(main.thevideo.Playing)
        Assert.Equal(0, main.TrackBar1.Value)
    End Sub

    <Fact>
    Public Sub VideoWindowSeekBarAndDragging()
        Forms.Form1.Show()
        Drop(Media("x.avi"))
        Dim video As CYVILIX.Form2 = Forms.Form2
        Assert.Equal(7, video.TrackBar1.Maximum)
        ' A move 10 pixels above the panel's bottom edge is expected to show the seek bar; one
        ' near the top hides it.
        Mouse("OnMouseMove", 0, 10, video.Panel1.Height - 10)
        Assert.True(video.TrackBar1.Visible)
        Mouse("OnMouseMove", 0, 10, 10)
        Assert.False(video.TrackBar1.Visible)

        video.TrackBar1.Value = 4
        Raise(video.TrackBar1, "OnScroll", EventArgs.Empty)
        ' Seeking from the video window also sets Form1's bar to the same second.
        Assert.InRange(Forms.Form1.thevideo.CurrentPosition, 4, 4.4)
        Assert.Equal(4, Forms.Form1.TrackBar1.Value)

        Dim start As Drawing.Point = video.Location
        ' A single press and then a move by (10, 5) is expected to shift the window by that
        ' offset.
        Mouse("OnMouseDown", 1, 100, 80)
        Mouse("OnMouseMove", 0, 110, 85)
        Assert.Equal(New Drawing.Point(start.X + 10, start.Y + 5), video.Location)
    End Sub
End Class
