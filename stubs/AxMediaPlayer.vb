' Stand-in for the ActiveX media player (AxMediaPlayer, msdxm.ocx), which can't be hosted without
' COM and renders nothing here. It has the members and events usrVisorMultimedia uses: setting
' FileName loads the file at once (ReadyStateChange, complete; a missing file throws), Play starts
' it (PlayStateChange), and after PlaySeconds it ends (EndOfStream), so the viewer goes on to its
' next item. It shows the file's name on black where the video would play.
Namespace Global.MediaPlayer

    Public Enum ReadyStateConstants
        mpReadyStateUninitialized = 0
        mpReadyStateLoading = 1
        mpReadyStateInteractive = 3
        mpReadyStateComplete = 4
    End Enum

End Namespace

Namespace Global.AxMediaPlayer

    Public Class _MediaPlayerEvents_ReadyStateChangeEvent
        Public readyState As MediaPlayer.ReadyStateConstants
    End Class

    Public Class _MediaPlayerEvents_PlayStateChangeEvent
        Public oldState, newState As Integer
    End Class

    Public Class _MediaPlayerEvents_EndOfStreamEvent
        Public result As Integer
    End Class

    Public Class _MediaPlayerEvents_DisconnectEvent
        Public result As Integer
    End Class

    Public Class _MediaPlayerEvents_PositionChangeEvent
        Public oldPosition, newPosition As Double
    End Class

    Public Class AxMediaPlayer
        Inherits System.Windows.Forms.Label
        Implements System.ComponentModel.ISupportInitialize

        Public Const PlaySeconds As Integer = 5

        Public Event ReadyStateChange(ByVal sender As Object, ByVal e As _MediaPlayerEvents_ReadyStateChangeEvent)
        Public Event PlayStateChange(ByVal sender As Object, ByVal e As _MediaPlayerEvents_PlayStateChangeEvent)
        Public Event EndOfStream(ByVal sender As Object, ByVal e As _MediaPlayerEvents_EndOfStreamEvent)
        Public Event Disconnect(ByVal sender As Object, ByVal e As _MediaPlayerEvents_DisconnectEvent)
        Public Event PositionChange(ByVal sender As Object, ByVal e As _MediaPlayerEvents_PositionChangeEvent)

        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public Property ShowControls As Boolean = True
        Public Property AnimationAtStart As Boolean = True

        Private _fileName As String = ""
        Private WithEvents reproduccion As New System.Windows.Forms.Timer With {.Interval = PlaySeconds * 1000}

        Public Sub New()
            BackColor = System.Drawing.Color.Black
            ForeColor = System.Drawing.Color.White
            TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        End Sub

        Public Property FileName() As String
            Get
                Return _fileName
            End Get
            Set(ByVal value As String)
                reproduccion.Stop()
                If Not System.IO.File.Exists(value) Then Throw New System.IO.FileNotFoundException("No se puede abrir el archivo.", value)
                _fileName = value
                Text = System.IO.Path.GetFileName(value.Replace("\"c, "/"c))
                RaiseEvent ReadyStateChange(Me, New _MediaPlayerEvents_ReadyStateChangeEvent With {.readyState = MediaPlayer.ReadyStateConstants.mpReadyStateComplete})
            End Set
        End Property

        Public Sub Play()
            RaiseEvent PlayStateChange(Me, New _MediaPlayerEvents_PlayStateChangeEvent With {.oldState = 0, .newState = 2})
            reproduccion.Start()
        End Sub

        Private Sub reproduccion_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles reproduccion.Tick
            reproduccion.Stop()
            RaiseEvent EndOfStream(Me, New _MediaPlayerEvents_EndOfStreamEvent)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
