''' <summary>
''' Edits the look of a message window and previews it: font, colors, an optional gradient, a
''' background image, logo and footer text, text indent, width percentage and a delay value. Each
''' public property reads from or writes to a child control, so those controls hold all the state
''' and the class keeps no fields of its own. Nearly every control's change handler calls mostrar,
''' which collects the current control values and passes them to UsrTexto1.mostrar. Load sets the
''' tooltips, fills the font list, picks a default font and draws the preview once. Properties may
''' be set before Load, and FontName fills the font list itself in that case.
''' </summary>
Public Class usrPresentacion
    Inherits System.Windows.Forms.UserControl


    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
    End Sub

#Region "Propiedades"
    Public Property TXTDefault() As String
        Get
            Return Me.txtDefaultText.Text
        End Get
        Set(ByVal Value As String)
            ' Any exception from the assignment is discarded by the empty Catch. The same pattern
            ' in every setter below means a rejected value leaves the control as it was and is
            ' never reported to the caller.
            Try
                Me.txtDefaultText.Text = Value
            Catch

            End Try
        End Set
    End Property

    Public Property TextoLogo() As String
        Get
            Return Me.txtLogo.Text
        End Get
        Set(ByVal Value As String)
            Try
                Me.txtLogo.Text = Value
            Catch

            End Try
        End Set
    End Property

    Public Property TextoPie() As String
        Get
            Return Me.txtPie.Text
        End Get
        Set(ByVal Value As String)
            Try
                Me.txtPie.Text = Value
            Catch

            End Try
        End Set
    End Property

    Public Property SizePie() As Integer
        Get
            ' CInt converts the Decimal held by the NumericUpDown. Every integer getter below
            ' reads its spinner the same way.
            Return CInt(Me.NumericUpDown6.Value)
        End Get
        Set(ByVal Value As Integer)
            ' A NumericUpDown throws when Value falls outside its Minimum..Maximum. The empty
            ' Catch discards that, so an out-of-range size keeps the previous value.
            Try
                Me.NumericUpDown6.Value = CDec(Value)
            Catch

            End Try
        End Set
    End Property

    Public Property SizeLogo() As Integer
        Get
            Return CInt(Me.NumericUpDown5.Value)
        End Get
        Set(ByVal Value As Integer)
            Try
                Me.NumericUpDown5.Value = CDec(Value)
            Catch

            End Try
        End Set
    End Property

    Public Property FontColorLogo() As Color
        Get
            Return Me.PictureBox4.BackColor
        End Get
        Set(ByVal Value As Color)
            Try
                Me.PictureBox4.BackColor = Value
            Catch

            End Try
        End Set
    End Property

    Public Property WidthPercent() As Integer
        Get
            Return CInt(Me.NumericUpDown3.Value)
        End Get
        Set(ByVal Value As Integer)
            Try
                Me.NumericUpDown3.Value = CDec(Value)
                ' The setter repeats the NumericUpDown3_ValueChanged layout because ValueChanged
                ' does not fire when the value is already equal. This way the text area is still
                ' resized, for example after the control itself changed width. Example: with Width
                ' 600 and 80 percent, ancho is 480.
                Dim ancho As Integer = CInt((Me.NumericUpDown3.Value * CDec(Me.Width)) / CDec(100))
                ' This centers the text area horizontally. With Width 600 and ancho 480, Left
                ' becomes (600-480)/2 = 60. An odd difference such as 121/2 = 60.5 is rounded by
                ' CInt to the even value 60.
                Me.UsrTexto1.Left = CInt((Me.Width - ancho) / 2)
                Me.UsrTexto1.Width = ancho
            Catch

            End Try
        End Set
    End Property

    Public Property LeftText() As Integer
        Get
            Return CInt(Me.NumericUpDown4.Value)
        End Get
        Set(ByVal Value As Integer)
            Try
                Me.NumericUpDown4.Value = CDec(Value)
            Catch
            End Try
        End Set
    End Property

    Public Property FontName() As String
        Get
            Return Me.cmbFuentes.Text
        End Get
        Set(ByVal Value As String)
            Try
                ' cmbFuentes is a DropDownList, so a stored name that isn't installed is added to
                ' the list to be kept; the list is filled here when FontName is set before Load.
                If Me.cmbFuentes.Items.Count = 0 Then cargarFuentes()
                ' An empty Value is not added to the list. cmbFuentes.Text then stays empty, which
                ' lets Load choose the first installed family.
                If Value <> "" AndAlso Not Me.cmbFuentes.Items.Contains(Value) Then Me.cmbFuentes.Items.Add(Value)
                ' If the text matches an item, the selection changes and SelectedIndexChanged
                ' redraws the preview.
                Me.cmbFuentes.Text = Value
            Catch

            End Try
        End Set
    End Property

    Public Property FontSize() As Integer
        Get
            Return CInt(Me.NumericUpDown1.Value)
        End Get
        Set(ByVal Value As Integer)
            Try
                Me.NumericUpDown1.Value = CDec(Value)
            Catch

            End Try
        End Set
    End Property

    Public Property FontIsBoldName() As Boolean
        Get
            Return Me.CheckBox1.Checked
        End Get
        Set(ByVal Value As Boolean)
            Try
                Me.CheckBox1.Checked = Value
            Catch

            End Try
        End Set
    End Property

    Public Property FontColor() As System.Drawing.Color
        Get
            Return Me.PictureBox3.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Try
                Me.PictureBox3.BackColor = Value
            Catch

            End Try
        End Set
    End Property

    Public Property BackImage() As String
        Get
            Return Me.txtBackGroundImg.Text
        End Get
        Set(ByVal Value As String)
            Try
                Me.txtBackGroundImg.Text = Value
            Catch

            End Try
        End Set
    End Property

    Public Property BackColor1() As System.Drawing.Color
        Get
            Return Me.PictureBox1.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Try
                Me.PictureBox1.BackColor = Value
            Catch

            End Try
        End Set
    End Property

    Public Property BackColor2() As System.Drawing.Color
        Get
            ' While the gradient box is unchecked, the getter returns the first color. So a caller
            ' reads BackColor2 equal to BackColor1 whenever no gradient is used.
            If Me.CheckBox2.Checked Then
                Return Me.PictureBox2.BackColor
            Else
                Return Me.PictureBox1.BackColor
            End If
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Try
                Me.PictureBox2.BackColor = Value
                ' Colors are compared by ARGB value, not by Color equality, so a named color and
                ' the same ARGB value count as equal. The box is only ever checked here, never
                ' cleared. To restore a saved layout, set BackColor1 before BackColor2 so the
                ' comparison uses the right first color.
                If Me.PictureBox1.BackColor.ToArgb <> Me.PictureBox2.BackColor.ToArgb Then
                    Me.CheckBox2.Checked = True
                End If
            Catch
            End Try
        End Set
    End Property

    Public Property Delay() As Integer
        Get
            ' Delay is not passed to mostrar, and NumericUpDown2_ValueChanged is empty, so
            ' changing it never redraws the preview.
            Return CInt(Me.NumericUpDown2.Value)
        End Get
        Set(ByVal Value As Integer)
            Try
                Me.NumericUpDown2.Value = CDec(Value)
            Catch

            End Try
        End Set
    End Property

#End Region

    Private Sub cmbFuentes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFuentes.SelectedIndexChanged
        Me.mostrar()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Me.mostrar()
    End Sub


    Private Sub mostrar()
        ' The fixed 0 and the indent converted with CLng are passed positionally, so the argument
        ' order must match UsrTexto1.mostrar exactly. The bold IIf yields Nothing when unchecked,
        ' and CType turns that into FontStyle 0, which is FontStyle.Regular.
        Me.UsrTexto1.mostrar(Me.txtDefaultText.Text, CInt(Me.NumericUpDown1.Value), Me.cmbFuentes.Text, Me.PictureBox3.BackColor, _
            CType(IIf(Me.CheckBox1.Checked, FontStyle.Bold, Nothing), System.Drawing.FontStyle), _
            Me.txtBackGroundImg.Text, Me.PictureBox1.BackColor, CType(IIf(Me.CheckBox2.Checked, Me.PictureBox2.BackColor, Me.PictureBox1.BackColor), Drawing.Color), 0, CLng(Me.NumericUpDown4.Value), Me.txtLogo.Text, Me.txtPie.Text, CInt(Me.NumericUpDown5.Value), CInt(Me.NumericUpDown6.Value), Me.PictureBox4.BackColor)
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Me.mostrar()
    End Sub

    Private Sub btnImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImagen.Click
        'Busco directorio
        Dim mDir As String = Application.StartupPath
        ' A trailing separator is added to the startup folder before it is used as the dialog's
        ' starting directory.
        If Not mDir.EndsWith("\") Then mDir &= "\"
        Me.OpenFileDialog1.InitialDirectory = mDir
        'Abro Dialogo
        If Me.OpenFileDialog1.ShowDialog = DialogResult.OK Then
            ' A chosen file redraws right away here. txtBackGroundImg_TextChanged only redraws
            ' when the box becomes blank.
            Me.txtBackGroundImg.Text = Me.OpenFileDialog1.FileName
            'Actualizo el mensaje
            Me.mostrar()
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' The dialog opens on the current swatch color. The preview is redrawn whether or not the
        ' user confirms, and a cancel keeps the old color. PictureBox2, PictureBox3 and
        ' PictureBox4 follow the same steps.
        Me.ColorDialog1.Color = Me.PictureBox1.BackColor
        If Me.ColorDialog1.ShowDialog = DialogResult.OK Then
            Me.PictureBox1.BackColor = Me.ColorDialog1.Color
        End If
        Me.mostrar()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.ColorDialog1.Color = Me.PictureBox2.BackColor
        If Me.ColorDialog1.ShowDialog = DialogResult.OK Then
            Me.PictureBox2.BackColor = Me.ColorDialog1.Color
        End If
        Me.mostrar()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' Panel2 is usable only while the gradient is on. Unchecking does not reset PictureBox2,
        ' so its color returns if the box is checked again.
        Me.Panel2.Enabled = Me.CheckBox2.Checked
        Me.mostrar()
    End Sub

    Private Sub txtBackGroundImg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBackGroundImg.TextChanged
        ' Only clearing the path redraws here. A path typed by hand is not previewed until some
        ' other control triggers mostrar.
        If Me.txtBackGroundImg.Text.Trim = "" Then
            Me.mostrar()
        End If
    End Sub

    Private Sub usrPresentacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Tooltips are set once here, so they exist only after the control has been loaded.
        Me.loadToolTip()
        ' The Count check keeps the list from being filled twice when FontName was already set
        ' before Load.
        If Me.cmbFuentes.Items.Count = 0 Then cargarFuentes()

        ' The first family is the default when no FontName was set before Load. Items(0) throws
        ' if there are no installed families.
        If Me.cmbFuentes.Text = "" Then Me.cmbFuentes.Text = CStr(Me.cmbFuentes.Items.Item(0))
        ' Draws the preview once with every value that was set before Load.
        Me.mostrar()
    End Sub

    Private Sub cargarFuentes()
        'Cargo las fuentes del sistema
        Dim fam As FontFamily

        ' Each installed family name is added in the order FontFamily.Families returns them.
        ' Items(0) in Load therefore depends on that order.
        For Each fam In System.Drawing.FontFamily.Families
            Me.cmbFuentes.Items.Add(fam.Name)

        Next
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Me.ColorDialog1.Color = Me.PictureBox3.BackColor
        If Me.ColorDialog1.ShowDialog = DialogResult.OK Then
            Me.PictureBox3.BackColor = Me.ColorDialog1.Color
        End If
        Me.mostrar()
    End Sub

    Private Sub NumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown3.ValueChanged
        ' Same centering as the WidthPercent setter, but driven by the spinner. The result depends
        ' on the current Width, so a later resize of this control does not move UsrTexto1 until
        ' the percentage is set again.
        Dim ancho As Integer = CInt((Me.NumericUpDown3.Value * CDec(Me.Width)) / CDec(100))
        Me.UsrTexto1.Left = CInt((Me.Width - ancho) / 2)
        Me.UsrTexto1.Width = ancho
        Me.mostrar()
    End Sub

    Private Sub NumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown4.ValueChanged
        Me.mostrar()
    End Sub

    Private Sub txtDefaultText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDefaultText.TextChanged
        Me.mostrar()
    End Sub

    ''' <summary>
    ''' The handler is empty, so the delay spinner neither redraws nor has any other effect here.
    ''' Its value is only read through the Delay property.
    ''' </summary>
    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged

    End Sub

    Private Sub txtLogo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLogo.TextChanged
        Me.mostrar()
    End Sub

    Private Sub txtPie_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPie.TextChanged
        Me.mostrar()
    End Sub

    Private Sub NumericUpDown5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown5.ValueChanged
        Me.mostrar()
    End Sub

    Private Sub NumericUpDown6_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown6.ValueChanged
        Me.mostrar()
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Me.ColorDialog1.Color = Me.PictureBox4.BackColor
        If Me.ColorDialog1.ShowDialog = DialogResult.OK Then
            Me.PictureBox4.BackColor = Me.ColorDialog1.Color
        End If
        Me.mostrar()
    End Sub
    'Carga los distintos mensajes de ayuda que aparecen cuando
    'El usuario pasa el mouse sobre los distintos objetos de
    'la interfaz.
    Private Sub loadToolTip()
        ' These texts appear on mouse hover and do not affect any value or the preview.
        With ToolTip1
            'Fuentes
            .SetToolTip(Me.cmbFuentes, "Seleccione la fuente del texto que deba aparecer en la ventana SMS Tv.")
            'Tamaño de la fuente
            .SetToolTip(Me.NumericUpDown1, "Especifique el tamaño de la fuente para los mensajes.")
            'Negrita
            .SetToolTip(Me.CheckBox1, "Marque si el texto debe aparecer en negrita.")
            'Color de la Fuente
            .SetToolTip(Me.PictureBox3, "Especifique el color del texto del mensaje.")
            'Color de fondo
            .SetToolTip(Me.PictureBox1, "Especifique el color del fondo de la ventana.")
            'Degradado
            .SetToolTip(Me.CheckBox2, "Marque esta casilla si desea que el color de fondo se muestre en un degradado.")
            'Color de fondo 2
            .SetToolTip(Me.PictureBox2, "Segundo color de fondo, para el degradado.")
            'Tiempo en pantalla
            .SetToolTip(Me.NumericUpDown2, "Defina el tiempo en segundo en el cual el mensaje deba aparecer en la ventana.")
            '% ocupado por ventana
            .SetToolTip(Me.NumericUpDown3, "Este campo le permite definir el porcentaje de ancho que ocupara la ventana.")
            'Margen Izquierdo
            .SetToolTip(Me.NumericUpDown4, "Modifique el sangrado del texto del mensaje (en pixeles)." & vbCrLf & _
                                        "De esta forma podrá añadir un logo a la ventana.")
            'Texto logo
            .SetToolTip(Me.txtLogo, "Escriba el texto que ocupara la parte Logo de la ventana.")
            'Tamaño de la fuente del logo
            .SetToolTip(Me.NumericUpDown5, "Tamaño de la fuente del texto Logo.")
            'Color de la fuente del logo
            .SetToolTip(Me.PictureBox4, "Elija el color para la fuente del Logo.")
            'Texto del pie
            .SetToolTip(Me.txtPie, "Escriba el texto que ocupara la parte inferior del Logo." & vbCrLf & _
                                    "Aproveche esta sección para especificar el precio del SMS.")
            'Tamaño de la fuente del pie
            .SetToolTip(Me.NumericUpDown6, "Tamaño de la fuente del texto Logo inferior.")
            'Texto por defecto
            .SetToolTip(Me.txtDefaultText, "Defina el mensaje que deba aparecer en la ventana, " & vbCrLf & _
                                        "cuando no se disponga de ningún mensaje para la ventana.")
        End With
    End Sub
End Class
