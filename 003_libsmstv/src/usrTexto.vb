Imports System.Drawing.Drawing2D

Public Class usrTexto
    Inherits UserControl

    ''' <summary>
    ''' Drawing state set by mostrar or mostrarPicture and read back by the three Paint handlers.
    ''' </summary>
    Dim _texto As String
    Dim _size As Integer
    Dim _Fcolor1 As Color
    Dim _Fcolor2 As Color
    Dim _FontColor As Color
    Dim _FontColorLogo As Color
    Dim _fontName As String
    ''' <summary>
    ''' These start empty rather than Nothing because Label1_Paint calls Trim on them, which would
    ''' throw before the first mostrar.
    ''' </summary>
    Dim _txtLogo As String = ""
    Dim _txtPie As String = ""
    Dim _FImage As String
    Dim _Style As System.Drawing.FontStyle
    ''' <summary>
    ''' Pixel font sizes for the logo and footer; _tSizetxtLogo also sets how far above Label1's
    ''' bottom the footer starts.
    ''' </summary>
    Dim _tSizetxtPie As Integer
    Dim _tSizetxtLogo As Integer

    Dim _textoantiguo As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Lays out a left-hand Label1 strip for logo and footer text and Panel1 for the main text,
    ''' loads an optional image into PictureBox1 and starts the timer. With the control 400 wide and
    ''' _LeftTexto 100, Label1 is 100 wide and Panel1 spans x 100 to 395, leaving a 5-pixel margin.
    ''' </summary>
    Overloads Sub mostrar(ByVal texto As String, ByVal Tsize As Integer, ByVal fontname As String, ByVal FontColor As Color, ByVal Style As System.Drawing.FontStyle, ByVal FImage As String, ByVal Fcolor1 As Color, ByVal Fcolor2 As Color, ByVal delay As Integer, ByVal _LeftTexto As Long, ByVal txtLogo As String, ByVal txtPie As String, ByVal TSizetxtLogo As Integer, ByVal tSizetxtPie As Integer, ByVal FontColorLogo As Color)

        _txtLogo = txtLogo
        _txtPie = txtPie
        _tSizetxtPie = tSizetxtPie
        _tSizetxtLogo = TSizetxtLogo
        _FontColorLogo = FontColorLogo

        Label1.Visible = True
        Panel1.Visible = True

        Panel1.Left = _LeftTexto
        Panel1.Width = Me.Width - Panel1.Left - 5

        ' Stopping first restarts the countdown on each call; delay is in seconds, so 3 gives 3000
        ' ms, and 0 or less leaves the timer off with its old interval.
        Timer1.Enabled = False
        If delay > 0 Then
            Timer1.Interval = delay * 1000
        End If

        Label1.Left = 0
        Label1.Top = 0
        Label1.Height = Me.Height
        Label1.Width = Panel1.Left

        _FontColor = FontColor
        _fontName = fontname
        _texto = texto
        _Style = Style
        _size = Tsize
        _Fcolor1 = Fcolor1
        _Fcolor2 = Fcolor2
        _FImage = FImage

        If _FImage <> "" Then
            Try
                ' The previous image is disposed only once the new one has loaded, releasing the
                ' file lock Image.FromFile keeps.
                Dim anterior As Image = PictureBox1.Image
                PictureBox1.Image = Image.FromFile(_FImage, True)
                If anterior IsNot Nothing Then anterior.Dispose()
            Catch ex As Exception
                ' An image that can't be read leaves no picture, not the previous one.
                PictureBox1.Image = Nothing
            End Try
        Else
            PictureBox1.Image = Nothing
        End If

        ' Refresh repaints at once, so the gradient, text and image show before the method
        ' returns.
        Me.Refresh()
        Panel1.Refresh()
        PictureBox1.Refresh()

        If delay > 0 Then
            Timer1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Same steps as mostrar, except a readable image hides Label1 and Panel1 so only the picture
    ''' shows; nothing here makes them visible again, so an empty or unreadable image keeps whatever
    ''' an earlier call left, and mostrar restores them.
    ''' </summary>
    Overloads Sub mostrarPicture(ByVal texto As String, ByVal Tsize As Integer, ByVal fontname As String, ByVal FontColor As Color, ByVal Style As System.Drawing.FontStyle, ByVal FImage As String, ByVal Fcolor1 As Color, ByVal Fcolor2 As Color, ByVal delay As Integer, ByVal _LeftTexto As Long, ByVal txtLogo As String, ByVal txtPie As String, ByVal TSizetxtLogo As Integer, ByVal tSizetxtPie As Integer, ByVal FontColorLogo As Color)
        _txtLogo = txtLogo
        _txtPie = txtPie
        _tSizetxtPie = tSizetxtPie
        _tSizetxtLogo = TSizetxtLogo
        _FontColorLogo = FontColorLogo
        Panel1.Left = _LeftTexto
        Panel1.Width = Me.Width - Panel1.Left - 5

        Timer1.Enabled = False
        If delay > 0 Then
            Timer1.Interval = delay * 1000
        End If

        Label1.Left = 0
        Label1.Top = 0
        Label1.Height = Me.Height
        Label1.Width = Panel1.Left

        _FontColor = FontColor
        _fontName = fontname
        _texto = texto
        _Style = Style
        _size = Tsize
        _Fcolor1 = Fcolor1
        _Fcolor2 = Fcolor2
        _FImage = FImage

        If _FImage <> "" Then
            Try
                Dim anterior As Image = PictureBox1.Image
                PictureBox1.Image = Image.FromFile(_FImage, True)
                If anterior IsNot Nothing Then anterior.Dispose()

                Label1.Visible = False
                Panel1.Visible = False
            Catch ex As Exception
                ' An image that can't be read leaves no picture, not the previous one.
                PictureBox1.Image = Nothing
            End Try
        Else
            PictureBox1.Image = Nothing
        End If

        Me.Refresh()
        Panel1.Refresh()
        PictureBox1.Refresh()

        If delay > 0 Then
            Timer1.Enabled = True
        End If

    End Sub

    Private Sub usrTexto_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim rect1 As New RectangleF(0, 0, 10, Me.Height)
        ' The brush rectangle only needs the control's height, since a vertical gradient ignores
        ' its width; _Fcolor1 is the top colour and _Fcolor2 the bottom.
        Using lmode As New LinearGradientBrush(rect1, _Fcolor1, _Fcolor2, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(lmode, 0, 0, Me.Width, Me.Height)
        End Using
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Nothing to draw before mostrar has given a font size.
        If _size = 0 Then Exit Sub

        ' _size is the font's em height in pixels; DrawString wraps the text within Panel1's
        ' bounds.
        Using myBrush As New SolidBrush(_FontColor), myFont As New System.Drawing.Font(_fontName, _size, _Style, GraphicsUnit.Pixel)
            Dim rect1 As New RectangleF(0, 0, Panel1.Width, Panel1.Height)
            e.Graphics.DrawString(_texto, myFont, myBrush, rect1)
        End Using

    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' Each tick only stops the timer, so it fires at most once per mostrar call.
        Timer1.Enabled = False
    End Sub

    Private Sub Label1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label1.Paint
        ' When a footer is shown, the logo gets Label1's height less _tSizetxtLogo and the footer
        ' starts that far above the bottom, whatever _tSizetxtPie is. Example: Label1 300 high and
        ' logo size 20 put the logo in 0 to 280 and the footer from y 280.
        If _txtLogo.Trim <> "" Then
            Using myBrush As New SolidBrush(_FontColorLogo), myFont As New System.Drawing.Font(_fontName, _tSizetxtLogo, _Style, GraphicsUnit.Pixel)
                Dim rect1 As RectangleF
                If _txtPie.Trim <> "" Then
                    rect1 = New RectangleF(0, 0, Label1.Width, Label1.Height - _tSizetxtLogo)
                Else
                    rect1 = New RectangleF(0, 0, Label1.Width, Label1.Height)
                End If

                e.Graphics.DrawString(_txtLogo, myFont, myBrush, rect1)
            End Using
        End If

        If _txtPie.Trim <> "" Then
            Using myBrush1 As New SolidBrush(_FontColorLogo), myFont1 As New System.Drawing.Font(_fontName, _tSizetxtPie, _Style, GraphicsUnit.Pixel)
                Dim rect2 As New RectangleF(0, Label1.Height - _tSizetxtLogo, Label1.Width, Label1.Height)
                e.Graphics.DrawString(_txtPie, myFont1, myBrush1, rect2)
            End Using
        End If
    End Sub
End Class
