' Stand-in for Managed DirectX's AudioVideoPlayback.Video: it draws no picture into Owner. Its
' sound, an Audio of the same file, keeps the length and the position.
Public Class Video
    Implements IDisposable

    Public Property Owner As System.Windows.Forms.Control
    Public ReadOnly Property Audio As Audio

    Public Sub New(ByVal fileName As String)
        _Audio = New Audio(fileName)
    End Sub

    Public ReadOnly Property Duration As Double
        Get
            Return Audio.Duration
        End Get
    End Property

    Public Property CurrentPosition As Double
        Get
            Return Audio.CurrentPosition
        End Get
        Set(ByVal value As Double)
            Audio.CurrentPosition = value
        End Set
    End Property

    Public ReadOnly Property Playing As Boolean
        Get
            Return Audio.Playing
        End Get
    End Property

    Public ReadOnly Property Paused As Boolean
        Get
            Return Audio.Paused
        End Get
    End Property

    Public Sub Play()
        Audio.Play()
    End Sub

    Public Sub Pause()
        Audio.Pause()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Audio.Dispose()
    End Sub
End Class
