''' <summary>
''' Shows video inside Panel1 and takes files dropped onto that panel, adding them to the main
''' form's playlist and playing the first one dropped. All player state belongs to Form1: the Audio
''' or Video object, the filenames array bound to ListBox1, the playtype string, the volume bar
''' hsVolume, Timer1 and the main seek bar. A drop disposes any existing player and picks Audio or
''' Video from the file extension. It then sets Form1.TrackBar1.Maximum to the duration and copies
''' that maximum to this form's TrackBar1, so a value means the same position on both bars. Closing
''' disposes both players and sets Form1.closed to True, and loading sets it back to False. Keys on
''' the local seek bar change volume and pause, dragging on the panel moves the window, and
''' double-clicks or the fsc button switch between full screen and normal.
''' </summary>
Public Class Form2
    Public i As Integer = 0
    ''' <summary>
    ''' Cursor position inside Panel1 at the last left-button press, in panel coordinates.
    ''' Panel1_MouseMove measures how far the cursor has moved from this point and moves the window
    ''' by that distance.
    ''' </summary>
    Dim ex As Integer = 0
    Dim ey As Integer = 0

    ''' <summary>
    ''' Runs on every path that closes the window: the close box, Escape on the form or on
    ''' TrackBar1, and the audio branches of a drop, which call Me.Close(). Setting Form1.closed to
    ''' True here is the only assignment of True in this class.
    ''' </summary>
    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Form1.closed = True
        If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
        If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
        Me.Dispose()
        GC.Collect()
        ' The main seek bar goes back to its start, but its Maximum keeps the last duration. A
        ' later drop overwrites that Maximum, and so does Form2_Load when it copies the range
        ' again.
        Form1.TrackBar1.Value = 0
    End Sub

    ''' <summary>
    ''' This handler sees Escape only when the form itself receives the key. While TrackBar1 has
    ''' focus, TrackBar1_KeyDown handles Escape by calling Me.Close() alone and leaves the disposal
    ''' to FormClosed.
    ''' </summary>
    Private Sub Form2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
            GC.Collect()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Copies the main seek bar's range so a value on this bar means the same position on both
    ''' bars. Each drop copies the maximum again, as it changes Form1.TrackBar1.Maximum.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Focus goes to the bar so that Add, Subtract, Space and Escape reach TrackBar1_KeyDown.
        ' The arrow keys move the bar and raise its Scroll event.
        TrackBar1.Select()
        TrackBar1.Value = 0
        TrackBar1.Minimum = Form1.TrackBar1.Minimum
        TrackBar1.Maximum = Form1.TrackBar1.Maximum
        ' This marks the video window as open again. FormClosed sets the flag back to True.
        Form1.closed = False
    End Sub

    ''' <summary>
    ''' Adds the dropped paths to Form1's playlist but plays only the first of them. Every matching
    ''' branch disposes both existing players and calls GC.Collect before it creates a new one, so
    ''' exactly one new Audio or Video object results per matched drop. The whole flow runs only
    ''' because Panel1_DragEnter set the Copy effect.
    ''' </summary>
    Private Sub Panel1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel1.DragDrop
        Dim index As Integer
        Dim files() As String

        ' Assign the files to an array.
        files = e.Data.GetData(DataFormats.FileDrop)

        ' The choice depends on how many items the list box shows, not on the state of filenames.
        ' When items are shown, the new paths are appended after them.
        If Form1.ListBox1.Items.Count <> 0 Then
            ' Worked example: filenames holds 3 paths and 2 files are dropped. index starts at 3,
            ' the array grows to 5, and the loop writes slots 3 and 4.
            index = Form1.filenames.Length
            Array.Resize(Form1.filenames, Form1.filenames.Length + files.Length)
            For i As Integer = 0 To files.Length - 1
                Form1.filenames(index) = files(i)
                index = index + 1
            Next

            ' DataSource is assigned again because Array.Resize replaced filenames with a new
            ' array, and the list box was bound to the old one.
            Form1.ListBox1.DataSource = Form1.filenames
            Form1.ListBox1.Refresh()
        Else
            ' With an empty list, the dropped array itself becomes the playlist without being
            ' copied.
            Form1.filenames = files
            Form1.ListBox1.DataSource = Form1.filenames
            Form1.ListBox1.Refresh()
        End If

        ' Only files(0) plays, even when several files are dropped at once. Every branch below
        ' reads this path from Form1.filename.
        Form1.filename = files(0)
        ' The player type comes from the last three characters (four for mpeg), and the comparisons
        ' are case-sensitive. A name like "x.Mp3" matches no branch, so it is listed but nothing
        ' plays.
        Dim extension As String = Microsoft.VisualBasic.Right(Form1.filename, 3)
        ' An audio file has no picture, so this window closes first. FormClosed therefore runs its
        ' disposal and seek-bar reset before the new Audio object exists and cannot touch it. The
        ' statements after Close still run and store the new player in Form1's fields.
        If extension = "mp3" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
            GC.Collect()
            Me.Close()
            Form1.theaudio = New Microsoft.DirectX.AudioVideoPlayback.Audio(Form1.filename)
            Form1.playtype = "audio"
            Form1.theaudio.Play()
            Form1.Refresh()
            ' Volume is applied after Play. The keys in TrackBar1_KeyDown keep hsVolume between
            ' -5000 and 0.
            Form1.theaudio.Volume = Form1.hsVolume.Value
            ' Duration is a Double in seconds, and storing it in the Integer Maximum rounds it. A
            ' 215.6 second file, for example, gives a maximum of 216, so one bar step is one
            ' second. TrackBar1_Scroll relies on these units when it sets CurrentPosition.
            Form1.TrackBar1.Maximum = Form1.theaudio.Duration
            Form1.Timer1.Enabled = True

        ElseIf extension = "MP3" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
            GC.Collect()
            Me.Close()
            Form1.theaudio = New Microsoft.DirectX.AudioVideoPlayback.Audio(Form1.filename)
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            GC.Collect()
            Me.Close()
            Form1.playtype = "audio"
            Form1.theaudio.Play()
            Form1.Refresh()
            Form1.theaudio.Volume = Form1.hsVolume.Value
            Form1.TrackBar1.Maximum = Form1.theaudio.Duration
            Form1.Timer1.Enabled = True
            'audio wav
        ElseIf extension = "wav" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
            GC.Collect()
            Me.Close()
            Form1.theaudio = New Microsoft.DirectX.AudioVideoPlayback.Audio(Form1.filename)
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            GC.Collect()
            Me.Close()
            Form1.playtype = "audio"
            Form1.theaudio.Play()
            Form1.Refresh()
            Form1.theaudio.Volume = Form1.hsVolume.Value
            Form1.TrackBar1.Maximum = Form1.theaudio.Duration
            Form1.Timer1.Enabled = True
        ElseIf extension = "WAV" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
            GC.Collect()
            Me.Close()
            Form1.theaudio = New Microsoft.DirectX.AudioVideoPlayback.Audio(Form1.filename)
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            GC.Collect()
            Me.Close()
            Form1.playtype = "audio"
            Form1.theaudio.Play()
            Form1.Refresh()
            Form1.theaudio.Volume = Form1.hsVolume.Value
            Form1.TrackBar1.Maximum = Form1.theaudio.Duration
            Form1.Timer1.Enabled = True

            'video
        ElseIf extension = "AVI" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()
            Form1.Refresh()

            ' The volume goes to the video's sound track through thevideo.Audio rather than to
            ' theaudio, which was disposed above.
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "avi" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value

            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.Timer1.Enabled = True
        ElseIf extension = "mpg" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()
            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "MPG" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
            'mpeg
        ElseIf Microsoft.VisualBasic.Right(Form1.filename, 4) = "mpeg" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf Microsoft.VisualBasic.Right(Form1.filename, 4) = "MPEG" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
            'wmv
        ElseIf extension = "WMV" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "wmv" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
            'end wmv
        ElseIf extension = "DAT" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "dat" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
            'end dat
        ElseIf extension = "MP4" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "mp4" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "FLV" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "flv" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "MKV" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "mkv" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"
            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "3GP" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"

            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True
        ElseIf extension = "3gp" Then
            If Not Form1.thevideo Is Nothing Then Form1.thevideo.Dispose()
            If Not Form1.theaudio Is Nothing Then Form1.theaudio.Dispose()

            GC.Collect()
            Form1.thevideo = New Microsoft.DirectX.AudioVideoPlayback.Video(Form1.filename)
            Form1.thevideo.Owner = Panel1
            Form1.TrackBar1.Maximum = Form1.thevideo.Duration
            Form1.playtype = "video"

            Me.Show()
            Me.Text = Form1.filename
            Form1.thevideo.Play()

            Form1.Refresh()
            Form1.thevideo.Audio.Volume = Form1.hsVolume.Value
            Form1.Timer1.Enabled = True


        End If
        ' This runs after every branch. For an extension that matched nothing, Form1's maximum is
        ' unchanged and the old value is copied again.
        TrackBar1.Maximum = Form1.TrackBar1.Maximum
    End Sub

    ''' <summary>
    ''' Unless Copy is set here, Panel1_DragDrop is not raised. Text or any other non-file data
    ''' dragged over the panel is therefore ignored.
    ''' </summary>
    Private Sub Panel1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel1.DragEnter
        'Check the DragEventArgs Effect property to check 
        'this DragEnter event has allowed an item to be dragged(rather than text,colors etc.)
        '-Check whether the data associated with this is of the correct type.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'As long as we have Files in the collection
            '-Set the Effect property to Copy.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub


    ''' <summary>
    ''' A left press records the grab point for dragging and hides the seek bar. A double-click
    ''' toggles full screen in the same way as fsc_Click. Both toggle branches use Form1.thevideo,
    ''' so they need a video to be loaded.
    ''' </summary>
    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ex = e.X
            ey = e.Y
            TrackBar1.Visible = False
            If e.Clicks = 2 Then
                ' fsc.Text always names the mode the next toggle will switch to. It reads
                ' "FullScreen" while the window is normal and "NormalScreen" while it is
                ' maximized.
                If Me.WindowState = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Normal
                    Me.fsc.Text = "FullScreen"
                    Me.FormBorderStyle = FormBorderStyle.Sizable
                    Form1.thevideo.Owner = Panel1
                    Panel1.Refresh()
                    TrackBar1.Select()
                ElseIf Me.WindowState = FormWindowState.Normal Then
                    ' The border is removed before the window is maximized, so the maximized
                    ' window has no caption or frame around the panel.
                    Me.FormBorderStyle = FormBorderStyle.None
                    Me.WindowState = FormWindowState.Maximized
                    Me.TopLevel = True
                    Me.fsc.Text = "NormalScreen"
                    Form1.thevideo.Owner = Panel1
                    Panel1.Refresh()

                    TrackBar1.Select()
                End If


            End If

        End If
    End Sub

    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The move is the cursor's offset from the grab point. With a press at (100, 80) and
            ' the cursor now at (130, 70), the window moves 30 right and 10 up. Because the panel
            ' moves with the window, the grab point stays under the cursor.
            Me.Location = New System.Drawing.Point(e.X + Me.Location.X - ex, e.Y + Me.Location.Y - ey)

        End If

        ' The seek bar shows only while the cursor is within 50 pixels of the panel's bottom edge.
        ' On a 400 pixel panel, y = 360 leaves 40 and shows the bar, while y = 350 leaves 50 and
        ' hides it.
        If Panel1.Height - e.Y < 50 Then

            Me.TrackBar1.Visible = True
        Else
            TrackBar1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Add and Subtract, the numeric-keypad keys, change the volume in steps of 500, capped at 0
    ''' and floored at -5000. For example, -300 + 500 would be 200, so the value becomes 0, and
    ''' -4800 - 500 would be -5300, so it becomes -5000. This method only sets Form1.hsVolume.Value
    ''' and sets no player volume itself.
    ''' </summary>
    Private Sub TrackBar1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TrackBar1.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.Add Then
            If Form1.hsVolume.Value + 500 > 0 Then
                Form1.hsVolume.Value = 0
            Else
                Form1.hsVolume.Value += 500
            End If
        ElseIf e.KeyCode = Keys.Subtract Then

            If Form1.hsVolume.Value - 500 < -5000 Then
                Form1.hsVolume.Value = -5000
            Else
                Form1.hsVolume.Value -= 500
            End If
        ElseIf e.KeyCode = Keys.Space Then
            ' Space uses thevideo, so it needs a loaded video. When the video is neither playing
            ' nor paused, for instance stopped, Space does nothing.
            If Form1.thevideo.Playing = True Then
                Form1.thevideo.Pause()
            ElseIf Form1.thevideo.Paused = True Then
                Form1.thevideo.Play()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Performs the same toggle as a double-click on the panel and then puts focus back on
    ''' TrackBar1, so the keyboard controls keep working after the button is pressed.
    ''' </summary>
    Private Sub fsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fsc.Click
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
            Me.fsc.Text = "FullScreen"
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Form1.thevideo.Owner = Panel1
            TrackBar1.Select()
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Me.FormBorderStyle = FormBorderStyle.None
            Me.WindowState = FormWindowState.Maximized
            Me.fsc.Text = "NormalScreen"
            Form1.thevideo.Owner = Panel1
            Panel1.Refresh()
            Me.TopLevel = True
            TrackBar1.Select()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the button label in line when the window is maximized without fsc, for example through
    ''' the caption's maximize button.
    ''' </summary>
    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Maximized Then
            fsc.Text = "NormalScreen"
        End If
    End Sub

    ''' <summary>
    ''' The bar value is in seconds, because Maximum came from the rounded Duration. Dragging to 90
    ''' seeks the video to 90 s and moves the main bar to 90 as well. Only thevideo is sought, since
    ''' an audio drop closes this window.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Form1.thevideo.CurrentPosition = TrackBar1.Value
        Form1.TrackBar1.Value = TrackBar1.Value

    End Sub

End Class
