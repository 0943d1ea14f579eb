Imports System.Drawing.Drawing2D

''' <summary>
''' A PictureBox that draws text across its whole area or, in picture mode, shows an image in a
''' child PictureBox1.
''' </summary>
Public Class usrTextoScroll
    Inherits PictureBox

    Dim _texto As String
    Dim _size As Integer
    Dim _FontColor As Color
    Dim _fontName As String
    Dim _Style As System.Drawing.FontStyle
    Dim _ISPicture As Boolean

    Dim _textoantiguo As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' With isPicture, texto is an image file path rather than text; IsBackColor False keeps the
    ''' current background colour.
    ''' </summary>
    Overloads Sub mostrar(ByVal texto As String, ByVal Tsize As Integer, ByVal fontname As String, ByVal FontColor As Color, ByVal Style As System.Drawing.FontStyle, ByVal IsBackColor As Boolean, ByVal BackColor As Color, Optional ByVal isPicture As Boolean = False)
        If IsBackColor Then
            Me.BackColor = BackColor
        End If

        _FontColor = FontColor
        _fontName = fontname
        _texto = texto
        _Style = Style
        _ISPicture = isPicture

        If _ISPicture Then
            Try
                ' The old image is disposed only after the new one loads; on failure the previous
                ' image and visibility stay, and since _ISPicture is already True no text is drawn
                ' either.
                Dim anterior As Image = PictureBox1.Image
                PictureBox1.Image = Image.FromFile(_texto, True)
                If anterior IsNot Nothing Then anterior.Dispose()
                PictureBox1.Visible = True
                Me.Controls.Add(PictureBox1)
            Catch ex As Exception

            End Try
        Else
            PictureBox1.Visible = False
        End If

        _size = Tsize

        Me.Refresh()
    End Sub

    Private Sub usrTextoScroll_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Text is drawn only outside picture mode and with a size above 0, wrapped within the
        ' control.
        If Not _ISPicture AndAlso _size > 0 Then
            Using myBrush As New SolidBrush(_FontColor), myFont As New System.Drawing.Font(_fontName, _size, _Style, GraphicsUnit.Pixel)
                Dim rect1 As New RectangleF(0, 0, Me.Width, Me.Height)
                e.Graphics.DrawString(_texto, myFont, myBrush, rect1)
            End Using
        End If
    End Sub
End Class
