Partial Public Class usrVisorMultimedia

    ''' <summary>
    ''' Entries from the database keyed 1..n as Byte; the Byte key must match the Byte proximo used
    ''' for lookup, because an Integer key would not find a Byte entry.
    ''' </summary>
    Private mmS As Hashtable
    Private proximo As Byte
    Private _tiempoImagen As Byte
    Private Parada As Boolean
    Private conManejadores As Boolean
    Public _idWindow As Long

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Public Property TiempoImagen() As Byte
        Get
            Return _tiempoImagen
        End Get
        Set(ByVal Value As Byte)
            _tiempoImagen = Value
        End Set
    End Property
    Private Sub loadHandler()
        ' Añade al manejador los distintos eventos que va a controlar
        ' He creado yo este método para poder controlar tanto su inicio como su fin
        ' mediante la propiedad Enabled de esta clase
        ' The handlers are added once, however many times Cargar runs.
        If conManejadores Then Exit Sub
        conManejadores = True

        AddHandler AxMediaPlayer1.ReadyStateChange, AddressOf AxMediaPlayer1_ReadyStateChange
        AddHandler AxMediaPlayer1.PlayStateChange, AddressOf AxMediaPlayer1_PlayStateChange
        AddHandler AxMediaPlayer1.EndOfStream, AddressOf AxMediaPlayer1_EndOfStream

        ' Timer1 has SynchronizingObject = Me, so Elapsed runs on the UI thread and can touch the
        ' controls directly.
        AddHandler Timer1.Elapsed, AddressOf Timer1_Elapsed
        AddHandler AxMediaPlayer1.Disconnect, AddressOf AxMediaPlayer1_Disconnect
        AddHandler AxMediaPlayer1.PositionChange, AddressOf AxMediaPlayer1_PositionChange
    End Sub

    Public Sub Cargar()
        ''' inicia la carga del multimedia
        Me.loadHandler()
        ' Seconds to milliseconds, for example 10 gives 10000. A value of 0 gives an interval of
        ' 0, which System.Timers.Timer rejects with an ArgumentException.
        Me.Timer1.Interval = _tiempoImagen * 1000
        Me.Timer1.Enabled = True
        Me.cargarDatos()
        Me.mostrarMultimedia()
    End Sub

    Public Sub Cargar(ByVal tiempoImagen As Byte)
        ''' inicia la carga del multimedia
        _tiempoImagen = tiempoImagen
        Me.loadHandler()
        Me.Timer1.Interval = tiempoImagen * 1000
        Me.Timer1.Enabled = True
        Me.cargarDatos()
        Me.mostrarMultimedia()

    End Sub
    Public Sub Parar()
        ''' Para la carga de los recursos multimedia
        ' Parada also keeps the end of a playing video from showing the next entry, until Cargar.
        Parada = True
        Me.Timer1.Enabled = False
    End Sub

    Private Sub cargarDatos()
        ' pasa los datos desde la base de datos a una coleccion
        Parada = True
        Me.mmS = New Hashtable
        Dim lista As libsmstv.MultiMedias = New libsmstv.MultiMedias(_idWindow), mm As libsmstv.Multimedia
        Dim i As Byte = 1

        ' i is a Byte: a list of 255 or more items throws OverflowException when i passes 255.
        For Each mm In lista
            Me.mmS.Add(i, mm)
            i += 1
        Next
        ' Keys start at 1, so playback restarts from the first entry.
        Me.proximo = 1
        Parada = False
    End Sub

    Private Sub mostrarMultimedia()
        ' muestra el arhivo multimedia que procede.
        If Parada Then Exit Sub
        If Me.mmS.Count = 0 Then
            AxMediaPlayer1.Visible = False
        Else
            ' dr is late bound. An idtipo other than 1 or 2 shows nothing and only advances.
            Dim r As Object = Me.mmS.Item(proximo)

            Select Case r.dr("idtipo")
                Case 1 'imagen
                    Me.AxMediaPlayer1.Visible = False
                    PictureBox1.Dock = DockStyle.Fill
                    ' A missing or unreadable image file throws here, uncaught. img must be set
                    ' before PictureBox1 becomes visible, because Paint reads it without a check.
                    Dim anterior As System.Drawing.Image = Me.img
                    Me.img = System.Drawing.Image.FromFile(r.dr("ruta"))
                    If anterior IsNot Nothing Then anterior.Dispose()
                    PictureBox1.Visible = True
                    PictureBox1.Refresh()
                    ' Only images restart the timer, so an image stays TiempoImagen seconds.
                    ' Videos advance on EndOfStream instead.
                    Timer1.Enabled = True
                Case 2 'video
                    ' The video advances on EndOfStream, not on the image timer.
                    Timer1.Enabled = False
                    Try
                        AxMediaPlayer1.AnimationAtStart = False

                        ' The player stays hidden until PlayStateChange shows it and hides the
                        ' picture.
                        Me.AxMediaPlayer1.Visible = False
                        AxMediaPlayer1.FileName = r.dr("ruta")
                    Catch
                        ' On a load failure the next entry is tried when the image time has
                        ' passed, so a list of videos that all fail doesn't recurse without end.
                        Me.calcularProximo()
                        Timer1.Enabled = True
                        Exit Sub
                    End Try
            End Select

            r = Nothing
            ' Advancing after showing means the next timer tick or EndOfStream shows the following
            ' entry.
            Me.calcularProximo()
        End If
    End Sub

    ''' <summary>
    ''' Wraps after the last entry: with Count 3 the order is 1, 2, 3, 1.
    ''' </summary>
    Public Sub calcularProximo()
        ''' calcula el indice siguiente a mostrar.
        Me.proximo = CType(IIf(proximo >= mmS.Count, 1, proximo + 1), Byte)
    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs)
        '  cada vez que transcurre el tiempo 
        Me.Timer1.Enabled = False
        ' The timer is off before showing; only the image branch turns it back on.
        Me.mostrarMultimedia()
    End Sub

    Private Sub AxMediaPlayer1_EndOfStream(ByVal sender As Object, ByVal e As AxMediaPlayer._MediaPlayerEvents_EndOfStreamEvent)
        Me.mostrarMultimedia()
    End Sub
    Private Sub AxMediaPlayer1_Disconnect(ByVal sender As Object, ByVal e As AxMediaPlayer._MediaPlayerEvents_DisconnectEvent)
        Me.mostrarMultimedia()
    End Sub

    Private Sub AxMediaPlayer1_ReadyStateChange(ByVal sender As Object, ByVal e As AxMediaPlayer._MediaPlayerEvents_ReadyStateChangeEvent)
        Select Case e.readyState
            Case MediaPlayer.ReadyStateConstants.mpReadyStateComplete     'Is control loading media from the internet? Complete
                AxMediaPlayer1.ShowControls = False
                ' Play starts only once loading is complete.
                AxMediaPlayer1.Play()
        End Select
    End Sub

    Private Sub AxMediaPlayer1_PlayStateChange(ByVal sender As Object, ByVal e As AxMediaPlayer._MediaPlayerEvents_PlayStateChangeEvent)
        Me.AxMediaPlayer1.Visible = True
        PictureBox1.Visible = False
    End Sub

    Private Sub AxMediaPlayer1_PositionChange(ByVal sender As Object, ByVal e As AxMediaPlayer._MediaPlayerEvents_PositionChangeEvent)
        System.Windows.Forms.Application.DoEvents()
    End Sub

#Region " Dibujar IMAGEN "
    Dim img As System.Drawing.Image

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim relPicture As Double, relImagen As Double
        Dim _x, _y, l, w As Long

        relPicture = Me.PictureBox1.Height / Me.PictureBox1.Width
        relImagen = img.Height / img.Width

        If relPicture = relImagen Then
            e.Graphics.DrawImage(img, New Rectangle(0, 0, Me.PictureBox1.Width, Me.PictureBox1.Height), 0, 0, img.Width, img.Height, System.Drawing.GraphicsUnit.Pixel)
        ElseIf relPicture < relImagen Then
            ' The image is proportionally taller, so fit the height and centre it. Box 400x300
            ' with image 100x200 gives l = 150, _x = 125.
            l = img.Width * Me.PictureBox1.Height / img.Height
            _x = (Me.PictureBox1.Width - l) / 2

            e.Graphics.DrawImage(img, New Rectangle(CInt(_x), 0, CInt(l), Me.PictureBox1.Height), 0, 0, img.Width, img.Height, System.Drawing.GraphicsUnit.Pixel)
        Else
            ' The image is proportionally wider, so fit the width; w is the drawn height. Box
            ' 200x400 with image 200x100 gives w = 100, _y = 150.
            w = img.Height * Me.PictureBox1.Width / img.Width
            _y = (Me.PictureBox1.Height - w) / 2

            e.Graphics.DrawImage(img, New Rectangle(0, CInt(_y), Me.PictureBox1.Width, CInt(w)), 0, 0, img.Width, img.Height, System.Drawing.GraphicsUnit.Pixel)
        End If
    End Sub

#End Region
End Class
