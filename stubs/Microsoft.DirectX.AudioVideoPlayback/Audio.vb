' Stand-in for Managed DirectX's AudioVideoPlayback.Audio: it makes no sound. The length is read
' from the file by ffprobe, and the position runs on a clock while playing.
Imports System.Globalization

Public Class Audio
    Implements IDisposable

    Private ReadOnly clock As New Stopwatch()
    Private start As Double
    Private isPaused As Boolean

    Public Property Volume As Integer
    Public ReadOnly Property Duration As Double

    ''' <summary>
    ''' Throws when ffprobe can't read the file, as the real player does with a file it can't render.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        Dim info As New ProcessStartInfo("ffprobe", "-v error -show_entries format=duration -of csv=p=0 """ & fileName & """")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using probe As Process = Process.Start(info)
            Dim text As String = probe.StandardOutput.ReadToEnd().Trim()
            probe.WaitForExit()
            If probe.ExitCode <> 0 OrElse Not Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, _Duration) Then
                Throw New IO.InvalidDataException("Cannot render " & fileName)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Seconds from the start; it holds on Pause and never passes Duration.
    ''' </summary>
    Public Property CurrentPosition As Double
        Get
            Return Math.Min(start + clock.Elapsed.TotalSeconds, Duration)
        End Get
        Set(ByVal value As Double)
            start = value
            If clock.IsRunning Then clock.Restart() Else clock.Reset()
        End Set
    End Property

    Public ReadOnly Property Playing As Boolean
        Get
            Return clock.IsRunning
        End Get
    End Property

    Public ReadOnly Property Paused As Boolean
        Get
            Return isPaused
        End Get
    End Property

    Public Sub Play()
        clock.Start()
        isPaused = False
    End Sub

    Public Sub Pause()
        clock.Stop()
        isPaused = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        clock.Stop()
    End Sub
End Class
