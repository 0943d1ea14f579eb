' Edits the settings of one display window stored in the database, and sends messages from the
' administration screen. cargar must run first: it stores the window id that every other member
' uses, hands the id to the child editors, and copies a Ventana row into the controls, including
' all three presentation editors. guardar copies the controls back into a fresh Ventana row,
' writing only the presentation fields for the type saved in the row, and saves the keyword to
' clsConfig. The button handlers verify SMS credentials, insert a direct message into mensajes,
' and send an SMS to a list of numbers, logging the send in respuestas and respuestasmovil.
Imports libsmstv
Public Class usrWindow

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Window id, set only by cargar. It stays 0 until then, and guardar, the direct-message insert
    ''' and the SMS log all use it, so cargar has to run before any of them.
    ''' </summary>
    Private _IdWindow As Long
    Public ReadOnly Property idWindow() As Long
        Get
            Return _IdWindow
        End Get
    End Property

    ''' <summary>
    ''' Set to True as the last step of cargar, so it stays False if loading stops on an error
    ''' raised outside the On Error Resume Next blocks.
    ''' </summary>
    Dim CambiarPresentacion As Boolean
    ''' <summary>
    ''' Name appended to message box titles and embedded in three tooltips. cargar assigns it before
    ''' loadToolTips so that the tooltips include it.
    ''' </summary>
    Public MelbetoName As String

    ''' <summary>
    ''' Loads window idWindow into the form. Order matters: the id is stored first, the child
    ''' controls then load their own data for the same id, the combo lists are filled before the row
    ''' sets their text, and MelbetoName is set before loadToolTips. A row value that cannot be
    ''' assigned while no error handler is active ends the method early, and the remaining controls
    ''' keep what they held.
    ''' </summary>
    Public Sub cargar(ByVal idWindow As Long)
        _IdWindow = idWindow
        ' Clearing and re-adding the pages fixes their order on each load, with TabPage7 shown
        ' between TabPage3 and TabPage4.
        Me.TabControl1.Controls.Clear()
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage7, Me.TabPage4, Me.TabPage5, Me.TabPage6, Me.TabPage8, Me.TabPage9, Me.TabPage10})

        Usrpublicidad1.Cargar(idWindow)
        UsrMultimedia1.cargar(idWindow)

        UsrMensajes1.cargar(idWindow)
        UsrGancho1.Cargar(idWindow)
        ' UsrSendSMS1 only receives the id through a property, whereas the other child editors
        ' load their data through their own load method.
        UsrSendSMS1.idWindow = idWindow
        usrHistorico1.cargar(idWindow)

        ' Default period list. Dia is only a placeholder here, because the row's IniciarMensaje
        ' replaces it further down.
        With Me.cmbObtenerMensajes.Items
            .Clear()
            .Add("Dia")
            .Add("Semana")
            .Add("Mes")
            .Add("Todo")
        End With
        Me.cmbObtenerMensajes.Text = "Dia"


        Dim conf As New clsConfig

        MelbetoName = "Melbeto"

        conf = Nothing

        loadToolTips()
        ' After lowercasing, the three entries must match the cases in
        ' cmbTipoPresentacion_SelectedIndexChanged and guardar, which map them to Tipo 0, 1 and 2.
        With Me.cmbTipoPresentacion
            .Items.Clear()
            .Items.Add("Televisión")
            .Items.Add("Scroll")
            .Items.Add("Estático")
            .Text = "Televisión"

        End With

        Dim Path As String = Application.StartupPath
        If Not Path.EndsWith("\") Then Path += "\"



        ' A Ventana built for the current id exposes its row as DR. A Nothing DR means there is no
        ' usable row, and the form then keeps the values set above.
        With New Ventana(_IdWindow)
            If .DR Is Nothing Then
                MsgBox("Error, en la Base de Datos." & vbCrLf & "Es una Base de Datos no valida.", vbCritical, "SMS Tv" + MelbetoName)
            Else
                Me.Text = Me.Text & " - " & .DR("name")

                Me.txtUserName.Text = .DR("UserSMS")
                ' An empty stored password is shown empty. Any other value is decrypted with
                ' Rijndael and the same fixed key that guardar encrypts with, so the two keys must
                ' stay in step.
                If .DR("PassSMS") = "" Then
                    Me.txtPassWord.Text = ""
                Else
                    Dim crypt As New clsCrypt(clsCrypt.Providers.RijndaelProvider)
                    Me.txtPassWord.Text = crypt.Decrypt(.DR("PassSMS"), "<PASS_SMS_KEY>")
                End If
                Me.txtWordClave.Text = .DR("TagSMS")
                Me.UsrGancho1.Activo = .DR("HayGanchos")
                Me.Usrpublicidad1.Activo = .DR("HayPublicidad")

                Me.SegDelayGancho.Value = .DR("SegDelayGancho")
                Me.PorcentGancho.Value = .DR("PorcentGancho")
                Me.MinAntiguoMensaje.Value = .DR("MinAntiguoMensaje")
                Me.MinPublicidad.Value = .DR("MinPublicidad")
                ' One column sets both radio buttons: RadioButton1 when AleatorioPublicidad is
                ' true, RadioButton2 otherwise. guardar saves only RadioButton1.
                Me.RadioButton1.Checked = .DR("AleatorioPublicidad")


                Me.RadioButton2.Checked = Not .DR("AleatorioPublicidad")

                Me.TiempoRefresco.Value = .DR("TiempoRefresco")
                Me.TiempoInactividad.Value = .DR("TiempoInactividad")
                Me.TiempoVueltaActividad.Value = .DR("TiempoVueltaActividad")
                Me.CheckBox2.Checked = .DR("NoEnviarPendientes")

                Me.chkVerFecha.Checked = .DR("VerFecha")
                Me.chkVerMovil.Checked = .DR("VerMovil")

                Me.UsrMultimedia1.HayMultimedia = .DR("haymultimedia")
                ' Resume Next stays on through IniciarMensaje. If tiempomultimedia cannot be
                ' assigned, for example a null column or a value outside the control's range,
                ' Err.Number is positive, so the row is repaired to 5 and saved before the control
                ' is set to 5.
                On Error Resume Next
                Me.TiempoMultimedia.Value = .DR("tiempomultimedia")
                If Err.Number > 0 Then
                    .DR("tiempomultimedia") = 5
                    .update()
                    Me.TiempoMultimedia.Value = 5
                    Err.Clear()
                End If
                ' The stored period is set as text after the list was filled. An error here is
                ' skipped by the handler that is still active.
                Me.cmbObtenerMensajes.Text = .DR("IniciarMensaje")
                On Error GoTo 0

                ' For Tipo 0, 1 and 2 the matching entry becomes selected, and the combo's change
                ' handler shows that editor. Any other value leaves Televisión from the list
                ' setup.
                Select Case .DR("Tipo")
                    Case 0
                        Me.cmbTipoPresentacion.Text = "Televisión"
                    Case 1
                        Me.cmbTipoPresentacion.Text = "Scroll"
                    Case 2
                        Me.cmbTipoPresentacion.Text = "Estático"
                End Select

                ' The television editor's font fields are read with no error handler, so a null or
                ' unconvertible value here stops cargar.
                UsrPresentacion1.FontName = .DR("font")
                UsrPresentacion1.FontSize = .DR("fontsize")
                UsrPresentacion1.FontIsBoldName = .DR("fontisbold")
                ' Colours are stored as the integer from Color.ToArgb, and FromArgb turns them
                ' back; for example -1 gives opaque white. An empty column keeps the editor's
                ' current colour.
                On Error Resume Next
                If .DR("FontColor") <> "" Then
                    UsrPresentacion1.FontColor = System.Drawing.Color.FromArgb(.DR("FontColor"))
                End If
                On Error GoTo 0

                ' Each failing assignment in this block is skipped, up to the scroll editor's font
                ' colour, so one bad column does not stop the remaining television settings.
                On Error Resume Next
                UsrPresentacion1.BackImage = .DR("BackImage")
                UsrPresentacion1.Delay = .DR("delay")
                If .DR("BackColor1") <> "" Then UsrPresentacion1.BackColor1 = System.Drawing.Color.FromArgb(.DR("BackColor1"))
                If .DR("BackColor2") <> "" Then UsrPresentacion1.BackColor2 = System.Drawing.Color.FromArgb(.DR("BackColor2"))
                UsrPresentacion1.TXTDefault = .DR("textodefault")
                UsrPresentacion1.TextoLogo = .DR("textologo")
                UsrPresentacion1.WidthPercent = .DR("Width")
                UsrPresentacion1.LeftText = .DR("lefttext")

                ' This colour has no empty check. An empty FontColorLogo cannot be converted, so
                ' the assignment is then skipped by the active Resume Next.
                UsrPresentacion1.FontColorLogo = System.Drawing.Color.FromArgb(.DR("FontColorLogo"))
                UsrPresentacion1.TextoPie = .DR("TextoPie")
                UsrPresentacion1.SizeLogo = .DR("FontSizeLogo")
                UsrPresentacion1.SizePie = .DR("FontSizePie")

                'UsrPresentacionScroll1
                UsrPresentacionScroll1.FontName = .DR("font")
                ' The scroll editor reads the same shared columns as the television editor for
                ' font, colours, texts and width, so both editors start from one stored look.
                UsrPresentacionScroll1.FontSize = .DR("fontsize")
                UsrPresentacionScroll1.FontIsBoldName = .DR("fontisbold")
                On Error Resume Next
                If .DR("FontColor") <> "" Then
                    UsrPresentacionScroll1.FontColor = System.Drawing.Color.FromArgb(.DR("FontColor"))
                End If
                On Error GoTo 0

                ' Errors are skipped again for the rest of the scroll settings, which include
                ' columns the television editor does not use, such as height, velocidadscroll, the
                ' alternate colour and the header fields.
                On Error Resume Next
                UsrPresentacionScroll1.BackImage = .DR("BackImage")
                If .DR("BackColor1") <> "" Then UsrPresentacionScroll1.BackColor1 = System.Drawing.Color.FromArgb(.DR("BackColor1"))
                If .DR("BackColor2") <> "" Then UsrPresentacionScroll1.BackColor2 = System.Drawing.Color.FromArgb(.DR("BackColor2"))
                UsrPresentacionScroll1.TXTDefault = .DR("textodefault")
                UsrPresentacionScroll1.WidthPercent = .DR("Width")
                UsrPresentacionScroll1.HeightWin = .DR("height")
                UsrPresentacionScroll1.Velocity = .DR("velocidadscroll")

                If .DR("FontColorLogo") <> "" Then UsrPresentacionScroll1.FontColorLogo = System.Drawing.Color.FromArgb(.DR("FontColorLogo"))

                UsrPresentacionScroll1.IsAlternate = .DR("IsAlternate")
                If .DR("BackColorAlternate") <> "" Then UsrPresentacionScroll1.BackColorAlternate = System.Drawing.Color.FromArgb(.DR("BackColorAlternate"))
                UsrPresentacionScroll1.FontSizeLogo = .DR("FontSizeLogo")
                UsrPresentacionScroll1.TXTLogo = .DR("textologo")
                UsrPresentacionScroll1.HeightLogo = .DR("Heightlogo")
                If .DR("CabeceraBackColor") <> "" Then UsrPresentacionScroll1.CabeceraBackColor = System.Drawing.Color.FromArgb(.DR("CabeceraBackColor"))
                UsrPresentacionScroll1.CabeceraAltura = .DR("CabeceraAltura")
                On Error GoTo 0
                ' With no handler active, the logo colour is set once more and the footer fields
                ' are read, so a bad TextoPie or FontSizePie stops cargar here.
                If .DR("fontcolorlogo") <> "" Then UsrPresentacionScroll1.FontColorLogo = System.Drawing.Color.FromArgb(.DR("fontcolorlogo"))
                ' The scroll editor keeps FontSizePie in HeightLogoPie, and guardar writes it back
                ' from the same property.
                UsrPresentacionScroll1.TextoLogoPie = .DR("TextoPie")
                UsrPresentacionScroll1.HeightLogoPie = .DR("FontSizePie")

                'UsrPresentacionEstatico1
                UsrPresentacionEstatico1.TXTDefault = .DR("textodefault")
                ' The static presentation fields are read with no error handler: an empty colour
                ' column keeps the editor's colour, and an unconvertible column stops cargar, so
                ' CambiarPresentacion is then not set.
                UsrPresentacionEstatico1.WidthPercent = .DR("Width")


                If .DR("BackColor1") <> "" Then UsrPresentacionEstatico1.BackColor1 = System.Drawing.Color.FromArgb(.DR("BackColor1"))
                If .DR("BackColor2") <> "" Then UsrPresentacionEstatico1.BackColor2 = System.Drawing.Color.FromArgb(.DR("BackColor2"))
                UsrPresentacionEstatico1.IsAlternate = .DR("IsAlternate")
                If .DR("BackColorAlternate") <> "" Then UsrPresentacionEstatico1.BackColorAlternate = System.Drawing.Color.FromArgb(.DR("BackColorAlternate"))

                UsrPresentacionEstatico1.FontName = .DR("font")
                UsrPresentacionEstatico1.FontSize = .DR("fontsize")
                UsrPresentacionEstatico1.FontIsBoldName = .DR("fontisbold")
                If .DR("fontcolor") <> "" Then UsrPresentacionEstatico1.FontColor = System.Drawing.Color.FromArgb(.DR("fontcolor"))
                UsrPresentacionEstatico1.BackImage = .DR("BackImage")

                UsrPresentacionEstatico1.HeightLogo = .DR("Heightlogo")

                If .DR("FontColorLogo") <> "" Then UsrPresentacionEstatico1.FontColorLogo = System.Drawing.Color.FromArgb(.DR("FontColorLogo"))

                UsrPresentacionEstatico1.FontSizeLogo = .DR("FontSizeLogo")
                UsrPresentacionEstatico1.TXTLogo = .DR("textologo")


                If .DR("CabeceraBackColor") <> "" Then UsrPresentacionEstatico1.CabeceraBackColor = System.Drawing.Color.FromArgb(.DR("CabeceraBackColor"))
                UsrPresentacionEstatico1.CabeceraAltura = .DR("CabeceraAltura")
                If .DR("fontcolorlogo") <> "" Then UsrPresentacionEstatico1.FontColorLogo = System.Drawing.Color.FromArgb(.DR("fontcolorlogo"))
                UsrPresentacionEstatico1.TextoLogoPie = .DR("TextoPie")
                UsrPresentacionEstatico1.HeightLogoPie = .DR("FontSizePie")
                ' Only the static editor reads TiempoExposicion and NumWindows, and they are
                ' written back only when Tipo is 2.
                UsrPresentacionEstatico1.TiempoExposicion = .DR("TiempoExposicion")
                UsrPresentacionEstatico1.NumWindows = .DR("NumWindows")
            End If

        End With
        CambiarPresentacion = True
    End Sub
    ''' <summary>
    ''' Saves the form back. The keyword text goes to clsConfig under pass, encrypted with Rijndael
    ''' and a fixed key that differs from the SMS password key, and is saved before the window row.
    ''' A new Ventana for the same id then receives the control values and is written with update.
    ''' Edits made in the presentation editors that are not chosen are not written.
    ''' </summary>
    Public Sub guardar()
        With New clsConfig
            ' An empty keyword is written as an empty string, so nothing is encrypted for it.
            If txtWordClave.Text = "" Then
                .Write("pass", "")
            Else
                Dim cryptConfig As New clsCrypt(clsCrypt.Providers.RijndaelProvider)
                .Write("pass", cryptConfig.Encrypt(txtWordClave.Text, "<CONFIG_PASS_KEY>"))
            End If
            .save()
        End With

        With New Ventana(_IdWindow)
            If .DR Is Nothing Then
                MsgBox("Error, en la Base de Datos." & vbCrLf & "Es una Base de Datos no valida.", vbCritical, "SMS Tv " + MelbetoName)
            Else
                .DR("UserSMS") = Me.txtUserName.Text.ToString
                ' The emptiness test trims, so a password made only of spaces is stored as empty.
                ' Any other password is encrypted untrimmed, with the key that cargar uses to
                ' decrypt it.
                If txtPassWord.Text.Trim = "" Then
                    .DR("PassSMS") = ""
                Else
                    Dim crypt As New clsCrypt(clsCrypt.Providers.RijndaelProvider)
                    .DR("PassSMS") = crypt.Encrypt(txtPassWord.Text, "<PASS_SMS_KEY>")
                End If
                .DR("TagSMS") = Me.txtWordClave.Text
                .DR("HayGanchos") = Me.UsrGancho1.Activo
                .DR("HayPublicidad") = Me.Usrpublicidad1.Activo

                .DR("SegDelayGancho") = Me.SegDelayGancho.Value
                .DR("PorcentGancho") = Me.PorcentGancho.Value
                .DR("MinAntiguoMensaje") = Me.MinAntiguoMensaje.Value
                .DR("MinPublicidad") = Me.MinPublicidad.Value
                .DR("AleatorioPublicidad") = Me.RadioButton1.Checked


                .DR("NoEnviarPendientes") = Me.CheckBox2.Checked
                .DR("VerMovil") = Me.chkVerMovil.Checked
                .DR("VerFecha") = Me.chkVerFecha.Checked

                .DR("TiempoRefresco") = Me.TiempoRefresco.Value
                .DR("TiempoInactividad") = Me.TiempoInactividad.Value
                .DR("TiempoVueltaActividad") = Me.TiempoVueltaActividad.Value


                ' The lowercased text is matched against the list entries, accents included. Text
                ' that matches none leaves Tipo at its stored value, and the branch below then
                ' follows that stored value.
                Select Case Me.cmbTipoPresentacion.Text.ToLower
                    Case "televisión"
                        .DR("Tipo") = 0
                    Case "scroll"
                        .DR("Tipo") = 1
                    Case "estático"
                        .DR("Tipo") = 2
                End Select

                .DR("haymultimedia") = Me.UsrMultimedia1.HayMultimedia
                .DR("tiempomultimedia") = Me.TiempoMultimedia.Value
                .DR("IniciarMensaje") = Me.cmbObtenerMensajes.Text


                ' Only the editor for the saved Tipo writes its fields. For Tipo 0, the columns
                ' used only by scroll or static, such as IsAlternate, Height and NumWindows, keep
                ' their stored values.
                If .DR("Tipo") = 0 Then
                    .DR("FontColorLogo") = Me.UsrPresentacion1.FontColorLogo.ToArgb
                    .DR("TextoPie") = Me.UsrPresentacion1.TextoPie
                    .DR("FontSizeLogo") = Me.UsrPresentacion1.SizeLogo
                    .DR("FontSizePie") = Me.UsrPresentacion1.SizePie
                    .DR("textodefault") = Me.UsrPresentacion1.TXTDefault
                    .DR("textologo") = Me.UsrPresentacion1.TextoLogo
                    .DR("Width") = Me.UsrPresentacion1.WidthPercent
                    .DR("lefttext") = Me.UsrPresentacion1.LeftText
                    .DR("BackColor1") = Me.UsrPresentacion1.BackColor1.ToArgb
                    .DR("BackColor2") = Me.UsrPresentacion1.BackColor2.ToArgb
                    .DR("font") = Me.UsrPresentacion1.FontName
                    .DR("fontsize") = Me.UsrPresentacion1.FontSize
                    .DR("fontisbold") = Me.UsrPresentacion1.FontIsBoldName
                    .DR("fontcolor") = Me.UsrPresentacion1.FontColor.ToArgb
                    .DR("BackImage") = Me.UsrPresentacion1.BackImage
                    .DR("delay") = Me.UsrPresentacion1.Delay


                    .DR("FontColorLogo") = Me.UsrPresentacion1.FontColorLogo.ToArgb
                    .DR("TextoPie") = Me.UsrPresentacion1.TextoPie
                    .DR("FontSizeLogo") = Me.UsrPresentacion1.SizeLogo
                    .DR("FontSizePie") = Me.UsrPresentacion1.SizePie
                    .DR("textodefault") = Me.UsrPresentacion1.TXTDefault
                    .DR("textologo") = Me.UsrPresentacion1.TextoLogo
                    .DR("Width") = Me.UsrPresentacion1.WidthPercent
                    .DR("lefttext") = Me.UsrPresentacion1.LeftText
                    .DR("BackColor1") = Me.UsrPresentacion1.BackColor1.ToArgb
                    .DR("BackColor2") = Me.UsrPresentacion1.BackColor2.ToArgb
                    .DR("font") = Me.UsrPresentacion1.FontName
                    .DR("fontsize") = Me.UsrPresentacion1.FontSize
                    .DR("fontisbold") = Me.UsrPresentacion1.FontIsBoldName
                    .DR("fontcolor") = Me.UsrPresentacion1.FontColor.ToArgb
                    .DR("BackImage") = Me.UsrPresentacion1.BackImage
                    .DR("delay") = Me.UsrPresentacion1.Delay

                ' The scroll editor writes its window height and scroll speed, plus the alternate
                ' and header colours that the television editor lacks.
                ElseIf .DR("Tipo") = 1 Then
                    'UsrPresentacionScroll1
                    .DR("textodefault") = Me.UsrPresentacionScroll1.TXTDefault
                    .DR("Width") = Me.UsrPresentacionScroll1.WidthPercent
                    .DR("BackColor1") = Me.UsrPresentacionScroll1.BackColor1.ToArgb
                    .DR("BackColor2") = Me.UsrPresentacionScroll1.BackColor2.ToArgb
                    .DR("IsAlternate") = Me.UsrPresentacionScroll1.IsAlternate
                    .DR("BackColorAlternate") = Me.UsrPresentacionScroll1.BackColorAlternate.ToArgb
                    .DR("font") = Me.UsrPresentacionScroll1.FontName
                    .DR("fontsize") = Me.UsrPresentacionScroll1.FontSize
                    .DR("fontisbold") = Me.UsrPresentacionScroll1.FontIsBoldName
                    .DR("fontcolor") = Me.UsrPresentacionScroll1.FontColor.ToArgb
                    .DR("BackImage") = Me.UsrPresentacionScroll1.BackImage
                    .DR("Height") = Me.UsrPresentacionScroll1.HeightWin()
                    .DR("VelocidadScroll") = Me.UsrPresentacionScroll1.Velocity
                    .DR("Heightlogo") = Me.UsrPresentacionScroll1.HeightLogo
                    .DR("FontColorLogo") = Me.UsrPresentacionScroll1.FontColorLogo.ToArgb
                    .DR("FontSizeLogo") = Me.UsrPresentacionScroll1.FontSizeLogo
                    .DR("textologo") = Me.UsrPresentacionScroll1.TXTLogo
                    .DR("CabeceraBackColor") = Me.UsrPresentacionScroll1.CabeceraBackColor.ToArgb
                    .DR("CabeceraAltura") = Me.UsrPresentacionScroll1.CabeceraAltura
                    .DR("fontcolorlogo") = Me.UsrPresentacionScroll1.FontColorLogo.ToArgb
                    .DR("TextoPie") = Me.UsrPresentacionScroll1.TextoLogoPie

                    ' FontSizePie receives HeightLogoPie, the inverse of the mapping in cargar.
                    .DR("FontSizePie") = Me.UsrPresentacionScroll1.HeightLogoPie
                ' The static editor writes the same set as scroll apart from height and speed, and
                ' adds the exposure time and the window count.
                ElseIf .DR("Tipo") = 2 Then
                    'UsrPresentacionEstatico1
                    .DR("textodefault") = Me.UsrPresentacionEstatico1.TXTDefault
                    .DR("Width") = Me.UsrPresentacionEstatico1.WidthPercent
                    .DR("BackColor1") = Me.UsrPresentacionEstatico1.BackColor1.ToArgb
                    .DR("BackColor2") = Me.UsrPresentacionEstatico1.BackColor2.ToArgb
                    .DR("IsAlternate") = Me.UsrPresentacionEstatico1.IsAlternate
                    .DR("BackColorAlternate") = Me.UsrPresentacionEstatico1.BackColorAlternate.ToArgb
                    .DR("font") = Me.UsrPresentacionEstatico1.FontName
                    .DR("fontsize") = Me.UsrPresentacionEstatico1.FontSize
                    .DR("fontisbold") = Me.UsrPresentacionEstatico1.FontIsBoldName
                    .DR("fontcolor") = Me.UsrPresentacionEstatico1.FontColor.ToArgb
                    .DR("BackImage") = Me.UsrPresentacionEstatico1.BackImage

                    .DR("Heightlogo") = Me.UsrPresentacionEstatico1.HeightLogo
                    .DR("FontColorLogo") = Me.UsrPresentacionEstatico1.FontColorLogo.ToArgb
                    .DR("FontSizeLogo") = Me.UsrPresentacionEstatico1.FontSizeLogo
                    .DR("textologo") = Me.UsrPresentacionEstatico1.TXTLogo


                    .DR("CabeceraBackColor") = Me.UsrPresentacionEstatico1.CabeceraBackColor.ToArgb
                    .DR("CabeceraAltura") = Me.UsrPresentacionEstatico1.CabeceraAltura
                    .DR("fontcolorlogo") = Me.UsrPresentacionEstatico1.FontColorLogo.ToArgb
                    .DR("TextoPie") = Me.UsrPresentacionEstatico1.TextoLogoPie
                    .DR("FontSizePie") = Me.UsrPresentacionEstatico1.HeightLogoPie
                    .DR("TiempoExposicion") = Me.UsrPresentacionEstatico1.TiempoExposicion
                    .DR("NumWindows") = Me.UsrPresentacionEstatico1.NumWindows
                End If

                ' update returns False when the row could not be stored. The user is told, and the
                ' form keeps its values, so guardar can be called again.
                If Not .update() Then MsgBox("Error, no se han podido guardar los cambios del perfil.", vbCritical, "SMS Tv " + MelbetoName)
            End If


        End With

    End Sub
    ''' <summary>
    ''' Checks the typed user, password and keyword against the SMS platform through
    ''' clsGetSMS.VerifyCredential, with a wait cursor while it runs. Each of the four known results
    ''' gets its own message, and any other result shows nothing. Nothing is saved here, so a
    ''' verified value still needs guardar.
    ''' </summary>
    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        Me.Cursor = Cursors.WaitCursor
        With New clsGetSMS
            Select Case .VerifyCredential(Me.txtUserName.Text, Me.txtPassWord.Text, Me.txtWordClave.Text, 0, 1)
                Case clsGetSMS.TError.Ok
                    MsgBox("Conexion a la plataforma SMS correcta.", MsgBoxStyle.Information, "Verificacion correcta")
                Case clsGetSMS.TError.Auth
                    MsgBox("Error, nombre de usuario o contraseña incorrecta.", vbCritical, "Verificacion incorrecta")
                Case clsGetSMS.TError.Connect
                    MsgBox("Error, producido en la conexion.", vbCritical, "Verificacion incorrecta")
                Case clsGetSMS.TError.Tag
                    MsgBox("Error, palabra clave no encontrada.", vbCritical, "Verificacion incorrecta")
            End Select
        End With
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sets help texts for the gancho, timing, credential and direct-message controls. The texts
    ''' are built once, so a later change of MelbetoName does not reach them.
    ''' </summary>
    Private Sub loadToolTips()
        With Me.ToolTip1
            .SetToolTip(Me.PorcentGancho, "Determina que mensajes debe aparecer cuando no hay mensajes nuevos." & vbCrLf & _
            "Podemos elejir entre Mensajes Fijos y/o Mensajes Antiguos." & vbCrLf & _
            "Para ello mueva el puntero del desplazador según sus necesidades.")
            .SetToolTip(Me.MinAntiguoMensaje, "Selecciones el número de mensajes antiguos (ya aparecidos) que desea que aparezca" & vbCrLf & _
            "cunado no tenga mensajes nuevos.")
            .SetToolTip(Me.MinPublicidad, "Determine los minutos que deben transcurrir entre apariciones de publicidad.")

            .SetToolTip(Me.TiempoRefresco, "Determine el tiempo que debe transcurrir para que la herramienta SMS tv" & vbCrLf & _
            "lea nuevamente la configuración." & vbCrLf & _
            "Los mensajes nuevos se refrescan independientemente a este tiempo.")
            .SetToolTip(Me.TiempoInactividad, "Anote los segundos que deban trancurrir para que, no llegando mensajes," & vbCrLf & _
            "la ventana de texto deba desaparecer." & vbCrLf & _
            "Si no desea que esto ocurra, defina este campo como Cero.")
            .SetToolTip(Me.TiempoVueltaActividad, "Especifique el número de mensajes nuevos que deban llegar para que la ventana de texto aparezca" & vbCrLf & "en caso de que no sea visible.")
            .SetToolTip(Me.CheckBox2, "Marque esta opción, si al arrancar la aplicación SMS Tv, no deba" & vbCrLf & _
                "cargar los mensajes anteriores pendientes de salir.")
            .SetToolTip(Me.txtUserName, "Anote el nombre de usuario en la plataforma SMS " + MelbetoName + ".")
            .SetToolTip(Me.txtPassWord, "Introduzca la contraseña en la plataforma SMS " + MelbetoName + ".")
            .SetToolTip(Me.txtWordClave, "Introduzca la palabra clave del servicio (Categoría, Concurso, Sorteo, SMS-TV en la plataforma SMS " + MelbetoName + ".")
            .SetToolTip(Me.txtMensajeDirecto, "Especifique un texto de mensaje para que aparezca en la ventana de SMS Tv." & vbCrLf & _
                        "Acontinuación pulse 'Enviar'")
        End With
    End Sub

    ''' <summary>
    ''' Shows one presentation editor. All three are hidden first, then the one whose entry matches
    ''' the lowercased text is shown, and text matching no entry leaves all three hidden. cargar
    ''' relies on this handler when it sets the combo text from the stored Tipo.
    ''' </summary>
    Private Sub cmbTipoPresentacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTipoPresentacion.SelectedIndexChanged

        UsrPresentacion1.Visible = False
        UsrPresentacionScroll1.Visible = False
        UsrPresentacionEstatico1.Visible = False
        Select Case Me.cmbTipoPresentacion.Text.ToLower
            Case "televisión"
                UsrPresentacion1.Visible = True
            Case "scroll"
                UsrPresentacionScroll1.Visible = True
            Case "estático"
                UsrPresentacionEstatico1.Visible = True

        End Select
    End Sub

    ''' <summary>
    ''' Queues the typed text as a direct message for this window. Blank or whitespace-only text is
    ''' refused and focus returns to the box. Otherwise one row is inserted into mensajes with
    ''' codsms and movil both 0 and directo 1, and the box is cleared.
    ''' </summary>
    Private Sub btnEnviarMensajeDirecto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviarMensajeDirecto.Click
        If txtMensajeDirecto.Text.Trim = "" Then
            MsgBox("Especifiique un texto.", MsgBoxStyle.Exclamation)
            txtMensajeDirecto.Focus()
            Exit Sub
        End If
        With New clsBBDD
            ' Values are quoted with double quotes, so each double quote in the text is doubled.
            ' The date is written as month/day/year with a 24-hour time; for example, nine in the
            ' evening becomes 21:00.
            .Consulta("insert into mensajes (idwindow,codsms,movil,mensaje,fecha,directo) values (" + _
            Me._IdWindow.ToString + "," + _
            """" + "0" + """" + "," + _
            """" + "0" + """" + "," + _
            """" + txtMensajeDirecto.Text.Replace("""", """""") + """" + ",""" + _
            Format(Now, "M/d/yyyy HH:mm") + """,1)")

        End With
        txtMensajeDirecto.Text = ""
    End Sub

    ''' <summary>
    ''' The send button needs both a non-blank number list and non-empty message text.
    ''' TextBox1_TextChanged applies the same rule, so either box can enable the button.
    ''' </summary>
    Private Sub txtListamoviles_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtListamoviles.TextChanged
        btnEnviarSMS.Enabled = txtListamoviles.Text.Trim <> "" And (TextBox1.Text <> "")
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        btnEnviarSMS.Enabled = txtListamoviles.Text.Trim <> "" And (TextBox1.Text <> "")
        ' The label shows how many characters are left; for example, with a MaxLength of 160 and
        ' 150 typed, it reads 10. At exactly MaxLength it is blank rather than 0.
        If Me.TextBox1.MaxLength <> Me.TextBox1.Text.Length Then
            Me.lblCaracteres.Text = Me.TextBox1.MaxLength - Me.TextBox1.Text.Length
        Else
            Me.lblCaracteres.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads one value from the config table by key. Single quotes in the key are doubled for the
    ''' SQL literal. A Nothing result or no matching row gives an empty string; otherwise the first
    ''' column of the first row is returned as a string.
    ''' </summary>
    Friend Shared Function getClaveValor(ByVal clave As String) As String
        With New clsBBDD
            Dim ds As DataSet = .Consulta("select valor from config where clave='" & clave.Replace("'", "''") & "'")
            If ds Is Nothing Then
                Return ""
            End If
            If ds.Tables(0).Rows.Count = 0 Then Return ""

            Return ds.Tables(0).Rows(0).Item(0)
        End With
    End Function

    ''' <summary>
    ''' Sends TextBox1 as an SMS to each number in the semicolon-separated list, using the sender
    ''' account stored in config rather than the window's own credentials. After a confirmation and
    ''' a balance check, the numbers that the send reports back are marked answered in mensajes for
    ''' this window. One respuestas row, plus one respuestasmovil row per number, then record the
    ''' send.
    ''' </summary>
    Private Sub btnEnviarSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviarSMS.Click
        ' An error anywhere in the handler ends the send and is shown at ErrorEnvio.
        On Error GoTo ErrorEnvio
        Dim newrow As System.Data.DataRow
        Dim ds As DataSet2
        Dim m, movil As String

        Dim userRem As String = getClaveValor("RemitenteUser")
        Dim passRemCrypt As String = getClaveValor("RemitentePass")
        Dim passRem As String

        ' An empty stored password skips decryption. Otherwise it is decrypted with TripleDES
        ' under a fixed key, a different provider from the one used for the window password.
        If passRemCrypt = "" Then
            passRem = ""
        Else
            With New clsCrypt(clsCrypt.Providers.TripleDES)
                passRem = .Decrypt(passRemCrypt, "<clave-remitente>")
            End With
        End If
        Dim ValorRemitente As String = getClaveValor("RemitenteRem")

        Dim lista As New Collection
        ' Each entry is trimmed but empty entries are kept, so a trailing semicolon as in a;b;
        ' gives three entries, and the count shown in the confirmation includes them.
        For Each m In Split(Me.txtListamoviles.Text, ";")
            lista.Add(m.Trim)
        Next
        ' Both sender credentials must be present, and the password is checked after decryption.
        If userRem = "" Or passRem = "" Then
            MsgBox("Debe rellenar el nombre de usuario y contraseña de acceso a la plataforma SMS.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("<<< ATENCION >>>" & vbCrLf & _
                 vbTab + "Se procederá a enviar " & lista.Count & " mensajes." & vbCrLf & _
                 vbTab + "¿Desea enviarlos?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then Exit Sub
        Dim sms As New clsSendSMS(userRem, passRem)
        With sms
            Dim auth As clsSendSMS.TAuth = .Autenticado()
            If auth.EstaAutenticado Then
                ' LastSaldo is read after Autenticado. When it is below the number of entries, for
                ' example 3 credits against 5 numbers, the user must confirm a second time.
                If .LastSaldo < lista.Count Then
                    If MsgBox("Su saldo actual es de " & .LastSaldo & " creditos, y desea enviar " & lista.Count & " mensajes." & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then Exit Sub
                End If
            Else
                ' On failure, Autenticado is called a second time and its Mensaje is appended to
                ' the error text.
                Dim mensaje As String = "Error de acceso a la plataforma." & vbCrLf & "Err:"
                auth = .Autenticado()
                MsgBox(mensaje + auth.Mensaje, MsgBoxStyle.Critical)
                Exit Sub
            End If


            Dim correoRemitente As String = ""

            ' The first field of RemitenteRem picks the sender: 2 uses the registered mobile, 3
            ' uses the second field after the bar, and any other value, an empty setting included,
            ' leaves the sender empty. A 3 with no bar raises an error that goes to ErrorEnvio.
            Select Case ValorRemitente.Split("|")(0)
                Case "2"
                    correoRemitente = .MovilRegistrado
                    ' Mid is 1-based, so starting at Length - 8 keeps the last nine characters; a
                    ' 12-character number starts at 4 and keeps characters 4 to 12. A number
                    ' shorter than nine characters gives a start of 0 or less, which Mid rejects
                    ' with an error.
                    correoRemitente = Mid(correoRemitente, correoRemitente.Length - 8)
                Case "3"
                    correoRemitente = ValorRemitente.Split("|")(1)
            End Select


            Me.Cursor = Cursors.WaitCursor
            ' Send returns the numbers it reports as sent. Only those are marked and logged, so
            ' the counts below come from this collection, not from the typed list.
            Dim lista_env As Microsoft.VisualBasic.Collection = .Send(correoRemitente, lista, Me.TextBox1.Text)
            With New clsBBDD
                Dim n As String
                For Each n In lista_env
                    ' Marking is limited to this window, so the same number in another window's
                    ' messages is left unchanged.
                    .Consulta("update mensajes set contestado=true where movil='" + n.Replace("'", "''") + "' and idwindow=" & Me._IdWindow)
                Next

            End With

            With New clsBBDD()
                ' A full select supplies the respuestas schema; the new row is added to it and
                ' written through the dataset's DB.Actualizar.
                ds = .Consulta("Select * from respuestas")
                newrow = ds.Tables(0).NewRow
                newrow.Item("idwindow") = Me._IdWindow
                newrow.Item("fecha") = Now
                newrow.Item("texto") = Me.TextBox1.Text
                newrow.Item("log") = "Mensaje enviado de una lista" + vbCrLf + _
                "Mensaje: Se han enviado " + lista_env.Count.ToString + " mensajes." + vbCrLf + _
                "Saldo actual " & sms.LastSaldo & " credito/s."

                ds.Tables(0).Rows.Add(newrow)
                ds.DB.Actualizar()

                ' The new respuestas id is read back as the largest idrespuesta after the row is
                ' saved, so this query must follow Actualizar. Each respuestasmovil row gets that
                ' id in its first column and a number in its second.
                Dim dsLastSMSId As DataSet = .Consulta("select max(idrespuesta) as lastid from respuestas")
                Dim dsMovilSMS As DataSet2 = .Consulta("select * from respuestasmovil")
                For Each movil In lista_env
                    Dim r2 As DataRow = dsMovilSMS.Tables(0).NewRow
                    r2.Item(0) = dsLastSMSId.Tables(0).Rows(0).Item(0)
                    r2.Item(1) = movil
                    dsMovilSMS.Tables(0).Rows.Add(r2)
                Next
                dsMovilSMS.DB.Actualizar()

            End With


            Me.Cursor = Cursors.Default
            ' The final message repeats the sent count and the balance reported by clsSendSMS.
            MsgBox("Se han enviado " & lista_env.Count.ToString & " mensajes." & vbCrLf & _
                "Saldo actual " & .LastSaldo & " credito/s.", MsgBoxStyle.Information)
        End With

        Exit Sub
ErrorEnvio:
        ' The cursor is reset here because the error may arrive after the wait cursor was set.
        Me.Cursor = Cursors.Default
        MsgBox("Error en el envío de mensajes." & vbCrLf & "Err:" & Err.Description, MsgBoxStyle.Critical)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Each repaint of GroupBox1 moves focus to the PorcentGancho control.
    ''' </summary>
    Private Sub GroupBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox1.Paint
        PorcentGancho.Select()
    End Sub

End Class
