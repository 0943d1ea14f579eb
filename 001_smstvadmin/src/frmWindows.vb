' Edits the settings of one display window stored in the database. cargar must run first: it
' records the window id, resets the tabs, lets each child control load its own data, and copies
' the window's row (through Ventana.DR) into this form's controls and into all three presentation
' editors. guardar goes the other way: it writes an encrypted keyword to clsConfig, copies the
' controls back into the same row and calls update. The save and accept buttons both call guardar.
' Other handlers check SMS credentials, insert a direct message into mensajes, and send an SMS to
' a list of numbers, logging the result in respuestas and respuestasmovil.
Imports System.IO
Imports libsmstv
Public Class frmWindows
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Id of the window row being edited. Only cargar sets it, and guardar and the message handlers
    ''' all read it, so before cargar runs it is 0.
    ''' </summary>
    Private _IdWindow As Long

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Set to True at the end of cargar.
    ''' </summary>
    Private CambiarPresentacion As Boolean
    ''' <summary>
    ''' Text suffix added to error-box titles and to the credential tool tips. cargar sets it before
    ''' calling loadToolTips so that the tips include it.
    ''' </summary>
    Public MelbetoName As String

    ''' <summary>
    ''' Loads the window with the given id into the form. Every other handler depends on _IdWindow
    ''' being set here, so call this before showing the form.
    ''' </summary>
    Public Sub cargar(ByVal idWindow As Long)
        _IdWindow = idWindow
        ' Clearing the tab collection and adding the pages back in a fixed order means repeated
        ' calls do not add extra pages. TabPage7 ends up third, between TabPage3 and TabPage4.
        Me.TabControl1.Controls.Clear()
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage7, Me.TabPage4, Me.TabPage5, Me.TabPage6, Me.TabPage8, Me.TabPage9, Me.TabPage10})
        ' The child controls read their own data for the same id. UsrSendSMS1 only receives the id
        ' as a property and loads nothing here.
        Me.Usrpublicidad1.Cargar(idWindow)
        Me.UsrMultimedia1.cargar(idWindow)
        Me.UsrMensajes1.cargar(idWindow)
        Me.UsrGancho1.Cargar(idWindow)
        Me.UsrSendSMS1.idWindow = idWindow
        Me.usrHistorico1.cargar(idWindow)
        ' Period choices for the initial message load. "Dia" stays selected unless the row's
        ' IniciarMensaje value replaces it further down.
        With cmbObtenerMensajes.Items
            .Clear()
            .Add("Dia")
            .Add("Semana")
            .Add("Mes")
            .Add("Todo")
        End With

        Me.cmbObtenerMensajes.Text = "Dia"

        Dim config As New clsConfig

        ' Must be set before loadToolTips, because the tool tips add this value to their text.
        Me.MelbetoName = "Melbeto"
        config = Nothing
        loadToolTips()

        ' The order of these three names matches the Tipo values 0, 1 and 2 used below and in
        ' guardar. Their lower-case forms are the strings compared in guardar and
        ' cmbTipoPresentacion_SelectedIndexChanged.
        Dim componente As ComboBox
        componente = Me.cmbTipoPresentacion
        componente.Items.Clear()
        componente.Items.Add("Televisión")
        componente.Items.Add("Scroll")
        componente.Items.Add("Estático")
        componente.Text = "Televisión"
        componente = Nothing

        Dim path As String
        path = Application.StartupPath
        If Not path.EndsWith("\") Then path &= "\"

        ' Ventana is built from the id. When DR is Nothing the error is shown and every control
        ' keeps its default value, but the rest of the method still runs.
        Dim win As New Ventana(_IdWindow)

        If win.DR Is Nothing Then
            MsgBox("Error, en la Base de Datos." & vbCrLf & _
                  "Es una Base de Datos no valida.", MsgBoxStyle.Critical, "SMS Tv" & Me.MelbetoName)
        Else
            ' Adds " - " and the window name to the title, and does so again on each call to
            ' cargar.
            Me.Text &= " - " & win.DR("name")
            Me.txtUserName.Text = win.DR("UserSMS")

            ' An empty stored password is shown as empty without calling Decrypt. Otherwise it is
            ' decrypted with TripleDES and the same key that guardar uses to encrypt PassSMS.
            If win.DR("PassSMS") = "" Then
                Me.txtPassWord.Text = ""
            Else
                Dim crypt As New clsCrypt(clsCrypt.Providers.TripleDES)
                Me.txtPassWord.Text = crypt.Decrypt(win.DR("PassSMS"), "YOUR_SMS_PASS_KEY")
            End If

            ' The keyword is kept in the row as plain text. guardar also writes an encrypted copy
            ' under "pass" in clsConfig.
            Me.txtWordClave.Text = win.DR("TagSMS")

            Me.UsrGancho1.Activo = win.DR("HayGanchos")
            Me.Usrpublicidad1.Activo = win.DR("HayPublicidad")
            Me.SegDelayGancho.Value = win.DR("SegDelayGancho")
            Me.PorcentGancho.Value = win.DR("PorcentGancho")
            Me.MinAntiguoMensaje.Value = win.DR("MinAntiguoMensaje")
            Me.MinPublicidad.Value = win.DR("MinPublicidad")
            ' Both radio buttons come from the single AleatorioPublicidad flag, one as its
            ' negation. guardar stores only RadioButton1.Checked.
            Me.RadioButton1.Checked = win.DR("AleatorioPublicidad")
            Me.RadioButton2.Checked = Not win.DR("AleatorioPublicidad")
            Me.TiempoRefresco.Value = win.DR("TiempoRefresco")
            Me.TiempoInactividad.Value = win.DR("TiempoInactividad")
            Me.TiempoVueltaActividad.Value = win.DR("TiempoVueltaActividad")
            Me.CheckBox2.Checked = win.DR("NoEnviarPendientes")
            Me.chkVerFecha.Checked = win.DR("VerFecha")
            Me.chkVerMovil.Checked = win.DR("VerMovil")

            Me.UsrMultimedia1.HayMultimedia = win.DR("haymultimedia")
            ' With Resume Next active, a failure to assign tiempomultimedia (for example a value
            ' the control rejects) sets Err.Number. The row is then given 5, saved at once with
            ' update, and the control shows 5.
            On Error Resume Next
            Me.TiempoMultimedia.Value = win.DR("tiempomultimedia")
            If Err.Number > 0 Then
                win.DR("tiempomultimedia") = 5
                win.update()
                Me.TiempoMultimedia.Value = 5
            End If
            ' This assignment still runs under Resume Next, so an error here is ignored and the
            ' combo keeps "Dia".
            Me.cmbObtenerMensajes.Text = win.DR("IniciarMensaje")
            ' Normal error handling returns, so a bad Tipo or font value on the next lines raises
            ' an error in the caller.
            On Error GoTo 0

            ' Only 0, 1 and 2 are mapped. Any other value leaves "Televisión", which was set
            ' earlier.
            Select Case win.DR("Tipo")
                Case 0
                    Me.cmbTipoPresentacion.Text = "Televisión"
                Case 1
                    Me.cmbTipoPresentacion.Text = "Scroll"
                Case 2
                    Me.cmbTipoPresentacion.Text = "Estático"
            End Select

            'TV
            Me.UsrPresentacion1.FontName = win.DR("font")
            ' The font columns are shared by all three editors. Each editor receives the same
            ' values here.
            Me.UsrPresentacion1.FontSize = win.DR("fontsize")
            Me.UsrPresentacion1.FontIsBoldName = win.DR("fontisbold")

            ' Colors are stored as ARGB integers (guardar writes them with ToArgb), and
            ' Color.FromArgb rebuilds them. An empty value is skipped, and a conversion error is
            ' ignored because of the wrapping Resume Next.
            On Error Resume Next
            If win.DR("FontColor") <> "" Then Me.UsrPresentacion1.FontColor = Color.FromArgb(win.DR("FontColor"))
            On Error GoTo 0

            On Error Resume Next
            Me.UsrPresentacion1.BackImage = win.DR("BackImage")
            Me.UsrPresentacion1.Delay = win.DR("delay")
            If win.DR("BackColor1") <> "" Then Me.UsrPresentacion1.BackColor1 = Color.FromArgb(win.DR("BackColor1"))
            If win.DR("BackColor2") <> "" Then Me.UsrPresentacion1.BackColor2 = Color.FromArgb(win.DR("BackColor2"))

            Me.UsrPresentacion1.TXTDefault = win.DR("textodefault")
            Me.UsrPresentacion1.TextoLogo = win.DR("textologo")
            ' Width is kept as a percentage and given to all three editors as WidthPercent.
            Me.UsrPresentacion1.WidthPercent = win.DR("Width")
            Me.UsrPresentacion1.LeftText = win.DR("lefttext")

            Me.UsrPresentacion1.FontColorLogo = Color.FromArgb(win.DR("FontColorLogo"))
            Me.UsrPresentacion1.TextoPie = win.DR("TextoPie")
            Me.UsrPresentacion1.SizeLogo = win.DR("FontSizeLogo")
            Me.UsrPresentacion1.SizePie = win.DR("FontSizePie")

            ' The scroll editor gets the same font, color, text and logo columns as the television
            ' editor. guardar writes back only from the editor that matches the chosen type.
            Me.UsrPresentacionScroll1.FontName = win.DR("font")
            Me.UsrPresentacionScroll1.FontSize = win.DR("fontsize")
            Me.UsrPresentacionScroll1.FontIsBoldName = win.DR("fontisbold")

            On Error Resume Next
            If win.DR("FontColor") <> "" Then Me.UsrPresentacionScroll1.FontColor = Color.FromArgb(win.DR("FontColor"))
            On Error GoTo 0

            ' Resume Next stays on from here through the rest of the Else branch, including the
            ' whole static block, where no column is checked for empty. Any field that fails keeps
            ' the editor's default.
            On Error Resume Next
            Me.UsrPresentacionScroll1.BackImage = win.DR("BackImage")
            If win.DR("BackColor1") <> "" Then Me.UsrPresentacionScroll1.BackColor1 = Color.FromArgb(win.DR("BackColor1"))
            If win.DR("BackColor2") <> "" Then Me.UsrPresentacionScroll1.BackColor2 = Color.FromArgb(win.DR("BackColor2"))

            Me.UsrPresentacionScroll1.TXTDefault = win.DR("textodefault")
            Me.UsrPresentacionScroll1.WidthPercent = win.DR("Width")
            ' height and velocidadscroll are loaded only into the scroll editor, and guardar
            ' writes them back only for type 1.
            Me.UsrPresentacionScroll1.HeightWin = win.DR("height")
            Me.UsrPresentacionScroll1.Velocity = win.DR("velocidadscroll")

            If win.DR("FontColorLogo") <> "" Then Me.UsrPresentacionScroll1.FontColorLogo = Color.FromArgb(win.DR("FontColorLogo"))
            Me.UsrPresentacionScroll1.IsAlternate = win.DR("IsAlternate")
            If win.DR("BackColorAlternate") <> "" Then Me.UsrPresentacionScroll1.BackColorAlternate = Color.FromArgb(win.DR("BackColorAlternate"))
            Me.UsrPresentacionScroll1.FontSizeLogo = win.DR("FontSizeLogo")
            Me.UsrPresentacionScroll1.TXTLogo = win.DR("textologo")
            Me.UsrPresentacionScroll1.HeightLogo = win.DR("Heightlogo")
            If win.DR("CabeceraBackColor") <> "" Then Me.UsrPresentacionScroll1.CabeceraBackColor = Color.FromArgb(win.DR("CabeceraBackColor"))
            Me.UsrPresentacionScroll1.CabeceraAltura = win.DR("CabeceraAltura")
            If win.DR("fontcolorlogo") <> "" Then Me.UsrPresentacionScroll1.FontColorLogo = Color.FromArgb(win.DR("fontcolorlogo"))
            ' The footer columns TextoPie and FontSizePie go to this editor's TextoLogoPie and
            ' HeightLogoPie, so the footer size column is used as a height here.
            Me.UsrPresentacionScroll1.TextoLogoPie = win.DR("TextoPie")
            Me.UsrPresentacionScroll1.HeightLogoPie = win.DR("FontSizePie")

            ' The static editor reads the same shared columns plus TiempoExposicion and
            ' NumWindows, which only this editor uses.
            Me.UsrPresentacionEstatico1.TXTDefault = win.DR("textodefault")
            Me.UsrPresentacionEstatico1.WidthPercent = win.DR("Width")
            Me.UsrPresentacionEstatico1.BackColor1 = Color.FromArgb(win.DR("BackColor1"))
            Me.UsrPresentacionEstatico1.BackColor2 = Color.FromArgb(win.DR("BackColor2"))
            Me.UsrPresentacionEstatico1.IsAlternate = win.DR("IsAlternate")
            Me.UsrPresentacionEstatico1.BackColorAlternate = Color.FromArgb(win.DR("BackColorAlternate"))
            Me.UsrPresentacionEstatico1.FontName = win.DR("font")
            Me.UsrPresentacionEstatico1.FontSize = win.DR("fontsize")
            Me.UsrPresentacionEstatico1.FontIsBoldName = win.DR("fontisbold")
            Me.UsrPresentacionEstatico1.FontColor = Color.FromArgb(win.DR("fontcolor"))
            Me.UsrPresentacionEstatico1.BackImage = win.DR("BackImage")
            Me.UsrPresentacionEstatico1.HeightLogo = win.DR("Heightlogo")
            Me.UsrPresentacionEstatico1.FontColorLogo = Color.FromArgb(win.DR("FontColorLogo"))
            Me.UsrPresentacionEstatico1.FontSizeLogo = win.DR("FontSizeLogo")
            Me.UsrPresentacionEstatico1.TXTLogo = win.DR("textologo")
            Me.UsrPresentacionEstatico1.CabeceraBackColor = Color.FromArgb(win.DR("CabeceraBackColor"))
            Me.UsrPresentacionEstatico1.CabeceraAltura = win.DR("CabeceraAltura")
            Me.UsrPresentacionEstatico1.FontColorLogo = Color.FromArgb(win.DR("fontcolorlogo"))
            Me.UsrPresentacionEstatico1.TextoLogoPie = win.DR("TextoPie")
            Me.UsrPresentacionEstatico1.HeightLogoPie = win.DR("FontSizePie")
            Me.UsrPresentacionEstatico1.TiempoExposicion = win.DR("TiempoExposicion")
            Me.UsrPresentacionEstatico1.NumWindows = win.DR("NumWindows")
        End If
        ' Turns error handling back on for both branches, including the path where DR was Nothing.
        On Error GoTo 0

        win = Nothing
        CambiarPresentacion = True
    End Sub


    ''' <summary>
    ''' Saves the form in two stores. The keyword goes to clsConfig first and is saved even if the
    ''' window row is missing later, and then the controls go to the window row.
    ''' </summary>
    Private Sub guardar()
        Dim config As New clsConfig


        ' An empty keyword is stored as empty. Otherwise it is encrypted with TripleDES under the
        ' config key, which differs from the key used for PassSMS.
        If Me.txtWordClave.Text = "" Then
            config.Write("pass", "")
        Else
            Dim crypt As New clsCrypt(clsCrypt.Providers.TripleDES)
            config.Write("pass", crypt.Encrypt(Me.txtWordClave.Text, "YOUR_CONFIG_KEY"))
            crypt = Nothing
        End If

        ' Writes the clsConfig values out before the database row is touched.
        config.save()
        config = Nothing


        Dim win As New Ventana(_IdWindow)

        ' Without a row nothing more is written. Only the clsConfig change from above persists.
        If win.DR Is Nothing Then
            MsgBox("Error, en la Base de Datos." & vbCrLf & _
                  "Es una Base de Datos no valida.", MsgBoxStyle.Critical, "SMS Tv " & Me.MelbetoName)
            Exit Sub
        End If

        win.DR("UserSMS") = Me.txtUserName.Text
        ' Trim is used only for the emptiness test: a password of only spaces is stored as empty,
        ' and any other password is encrypted exactly as typed.
        If Me.txtPassWord.Text.Trim = "" Then
            win.DR("PassSMS") = ""
        Else
            Dim crypt As New clsCrypt(clsCrypt.Providers.TripleDES)
            win.DR("PassSMS") = crypt.Encrypt(Me.txtPassWord.Text, "YOUR_SMS_PASS_KEY")
        End If
        win.DR("TagSMS") = Me.txtWordClave.Text
        win.DR("HayGanchos") = Me.UsrGancho1.Activo
        win.DR("HayPublicidad") = Me.Usrpublicidad1.Activo
        win.DR("SegDelayGancho") = Me.SegDelayGancho.Value
        win.DR("PorcentGancho") = Me.PorcentGancho.Value
        win.DR("MinAntiguoMensaje") = Me.MinAntiguoMensaje.Value
        win.DR("MinPublicidad") = Me.MinPublicidad.Value
        ' Only RadioButton1 is stored. cargar sets RadioButton2 as its opposite.
        win.DR("AleatorioPublicidad") = Me.RadioButton1.Checked
        win.DR("NoEnviarPendientes") = Me.CheckBox2.Checked

        win.DR("VerMovil") = Me.chkVerMovil.Checked
        win.DR("VerFecha") = Me.chkVerFecha.Checked

        win.DR("TiempoRefresco") = Me.TiempoRefresco.Value
        win.DR("TiempoInactividad") = Me.TiempoInactividad.Value
        win.DR("TiempoVueltaActividad") = Me.TiempoVueltaActividad.Value
        ' The combo text is lower-cased and compared with the three names. Text matching none of
        ' them leaves Tipo as it was loaded, and the block below then saves from that type's
        ' editor.
        Select Case Me.cmbTipoPresentacion.Text.ToLower
            Case "televisión"
                win.DR("Tipo") = 0
            Case "scroll"
                win.DR("Tipo") = 1
            Case "estático"
                win.DR("Tipo") = 2
        End Select

        win.DR("haymultimedia") = Me.UsrMultimedia1.HayMultimedia
        ' Saves the value that cargar may have reset to 5 when the stored one could not be shown.
        win.DR("tiempomultimedia") = Me.TiempoMultimedia.Value
        win.DR("IniciarMensaje") = Me.cmbObtenerMensajes.Text

        'Presentación
        If win.DR("Tipo") = 0 Then 'television
            ' Only the editor matching Tipo is read. Shared columns such as font, fontsize,
            ' BackColor1 and textodefault take that editor's values and overwrite whatever the
            ' other editors showed.
            win.DR("FontColorLogo") = Me.UsrPresentacion1.FontColorLogo.ToArgb
            win.DR("TextoPie") = Me.UsrPresentacion1.TextoPie
            win.DR("FontSizeLogo") = Me.UsrPresentacion1.SizeLogo
            win.DR("FontSizePie") = Me.UsrPresentacion1.SizePie

            win.DR("textodefault") = Me.UsrPresentacion1.TXTDefault
            win.DR("textologo") = Me.UsrPresentacion1.TextoLogo
            win.DR("Width") = Me.UsrPresentacion1.WidthPercent
            win.DR("lefttext") = Me.UsrPresentacion1.LeftText


            win.DR("BackColor1") = Me.UsrPresentacion1.BackColor1.ToArgb
            win.DR("BackColor2") = Me.UsrPresentacion1.BackColor2.ToArgb
            win.DR("font") = Me.UsrPresentacion1.FontName
            win.DR("fontsize") = Me.UsrPresentacion1.FontSize
            win.DR("fontisbold") = Me.UsrPresentacion1.FontIsBoldName
            win.DR("fontcolor") = Me.UsrPresentacion1.FontColor.ToArgb
            win.DR("BackImage") = Me.UsrPresentacion1.BackImage
            ' delay and lefttext are written only for the television type.
            win.DR("delay") = Me.UsrPresentacion1.Delay



            win.DR("FontColorLogo") = Me.UsrPresentacion1.FontColorLogo.ToArgb
            win.DR("TextoPie") = Me.UsrPresentacion1.TextoPie
            win.DR("FontSizeLogo") = Me.UsrPresentacion1.SizeLogo
            win.DR("FontSizePie") = Me.UsrPresentacion1.SizePie

            win.DR("textodefault") = Me.UsrPresentacion1.TXTDefault
            win.DR("textologo") = Me.UsrPresentacion1.TextoLogo
            win.DR("Width") = Me.UsrPresentacion1.WidthPercent
            win.DR("lefttext") = Me.UsrPresentacion1.LeftText

            win.DR("BackColor1") = Me.UsrPresentacion1.BackColor1.ToArgb
            win.DR("BackColor2") = Me.UsrPresentacion1.BackColor2.ToArgb
            win.DR("font") = Me.UsrPresentacion1.FontName
            win.DR("fontsize") = Me.UsrPresentacion1.FontSize
            win.DR("fontisbold") = Me.UsrPresentacion1.FontIsBoldName
            win.DR("fontcolor") = Me.UsrPresentacion1.FontColor.ToArgb
            win.DR("BackImage") = Me.UsrPresentacion1.BackImage
            win.DR("delay") = Me.UsrPresentacion1.Delay

        ElseIf win.DR("Tipo") = 1 Then 'scroll
            ' The scroll type also writes Height, VelocidadScroll and the header columns
            ' (Heightlogo, CabeceraBackColor, CabeceraAltura). Footer text and size come from
            ' TextoLogoPie and HeightLogoPie.
            win.DR("textodefault") = Me.UsrPresentacionScroll1.TXTDefault
            win.DR("Width") = Me.UsrPresentacionScroll1.WidthPercent
            win.DR("BackColor1") = Me.UsrPresentacionScroll1.BackColor1.ToArgb
            win.DR("BackColor2") = Me.UsrPresentacionScroll1.BackColor2.ToArgb
            win.DR("IsAlternate") = Me.UsrPresentacionScroll1.IsAlternate
            win.DR("BackColorAlternate") = Me.UsrPresentacionScroll1.BackColorAlternate.ToArgb
            win.DR("font") = Me.UsrPresentacionScroll1.FontName
            win.DR("fontsize") = Me.UsrPresentacionScroll1.FontSize
            win.DR("fontisbold") = Me.UsrPresentacionScroll1.FontIsBoldName
            win.DR("fontcolor") = Me.UsrPresentacionScroll1.FontColor.ToArgb
            win.DR("BackImage") = Me.UsrPresentacionScroll1.BackImage
            win.DR("Height") = Me.UsrPresentacionScroll1.HeightWin
            win.DR("VelocidadScroll") = Me.UsrPresentacionScroll1.Velocity

            win.DR("Heightlogo") = Me.UsrPresentacionScroll1.HeightLogo
            win.DR("FontColorLogo") = Me.UsrPresentacionScroll1.FontColorLogo.ToArgb
            win.DR("FontSizeLogo") = Me.UsrPresentacionScroll1.FontSizeLogo
            win.DR("textologo") = Me.UsrPresentacionScroll1.TXTLogo
            win.DR("CabeceraBackColor") = Me.UsrPresentacionScroll1.CabeceraBackColor.ToArgb
            win.DR("CabeceraAltura") = Me.UsrPresentacionScroll1.CabeceraAltura
            win.DR("fontcolorlogo") = Me.UsrPresentacionScroll1.FontColorLogo.ToArgb
            win.DR("TextoPie") = Me.UsrPresentacionScroll1.TextoLogoPie
            win.DR("FontSizePie") = Me.UsrPresentacionScroll1.HeightLogoPie


        ElseIf win.DR("Tipo") = 2 Then 'estático
            ' The static type writes the same layout columns as scroll except Height and
            ' VelocidadScroll, and adds TiempoExposicion and NumWindows.
            win.DR("textodefault") = Me.UsrPresentacionEstatico1.TXTDefault
            win.DR("Width") = Me.UsrPresentacionEstatico1.WidthPercent
            win.DR("BackColor1") = Me.UsrPresentacionEstatico1.BackColor1.ToArgb
            win.DR("BackColor2") = Me.UsrPresentacionEstatico1.BackColor2.ToArgb
            win.DR("IsAlternate") = Me.UsrPresentacionEstatico1.IsAlternate
            win.DR("BackColorAlternate") = Me.UsrPresentacionEstatico1.BackColorAlternate.ToArgb
            win.DR("font") = Me.UsrPresentacionEstatico1.FontName
            win.DR("fontsize") = Me.UsrPresentacionEstatico1.FontSize
            win.DR("fontisbold") = Me.UsrPresentacionEstatico1.FontIsBoldName
            win.DR("fontcolor") = Me.UsrPresentacionEstatico1.FontColor.ToArgb
            win.DR("BackImage") = Me.UsrPresentacionEstatico1.BackImage

            win.DR("Heightlogo") = Me.UsrPresentacionEstatico1.HeightLogo
            win.DR("FontColorLogo") = Me.UsrPresentacionEstatico1.FontColorLogo.ToArgb
            win.DR("FontSizeLogo") = Me.UsrPresentacionEstatico1.FontSizeLogo
            win.DR("textologo") = Me.UsrPresentacionEstatico1.TXTLogo
            win.DR("CabeceraBackColor") = Me.UsrPresentacionEstatico1.CabeceraBackColor.ToArgb
            win.DR("CabeceraAltura") = Me.UsrPresentacionEstatico1.CabeceraAltura
            win.DR("fontcolorlogo") = Me.UsrPresentacionEstatico1.FontColorLogo.ToArgb
            win.DR("TextoPie") = Me.UsrPresentacionEstatico1.TextoLogoPie
            win.DR("FontSizePie") = Me.UsrPresentacionEstatico1.HeightLogoPie
            win.DR("TiempoExposicion") = Me.UsrPresentacionEstatico1.TiempoExposicion
            win.DR("NumWindows") = Me.UsrPresentacionEstatico1.NumWindows
        End If

        ' One update call writes every change made to the row above.
        win.update()
        win = Nothing

    End Sub

    ''' <summary>
    ''' Checks the user name, password and keyword exactly as typed in the form, not the saved
    ''' values, passing the fixed arguments 0 and 1. Each TError result gets its own message, and a
    ''' result not listed shows nothing.
    ''' </summary>
    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        Me.Cursor = Cursors.WaitCursor

        Dim obj As New clsGetSMS
        Select Case obj.VerifyCredential(Me.txtUserName.Text, Me.txtPassWord.Text, Me.txtWordClave.Text, 0, 1)
            Case clsGetSMS.TError.OK
                MsgBox("Conexion a la plataforma SMS correcta.", MsgBoxStyle.Information, "Verificacion correcta")
            Case clsGetSMS.TError.Auth
                MsgBox("Error, nombre de usuario o contraseña incorrecta.", MsgBoxStyle.Critical, "Verificacion incorrecta")
            Case clsGetSMS.TError.Connect
                MsgBox("Error, producido en la conexion.", MsgBoxStyle.Critical, "Verificacion incorrecta")
            Case clsGetSMS.TError.Tag
                MsgBox("Error, palabra clave no encontrada.", MsgBoxStyle.Critical, "Verificacion incorrecta")
        End Select
        obj = Nothing

        ' The wait cursor is reset here only after VerifyCredential has returned.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Makes the PorcentGancho control visible when the form loads.
    ''' </summary>
    Private Sub frmWindows_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PorcentGancho.Visible = True
        Me.PorcentGancho.Show()
    End Sub

    ''' <summary>
    ''' Sets the help text for the main controls. Because the credential tips include MelbetoName,
    ''' this must run after that field is set.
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
            .SetToolTip(Me.TiempoVueltaActividad, "Especifique el número de mensajes nuevos que deban llegar para que la ventana de texto aparezca" & vbCrLf & _
                                                  "en caso de que no sea visible.")
            .SetToolTip(Me.CheckBox2, "Marque esta opción, si al arrancar la aplicación SMS Tv, no deba" & vbCrLf & _
                                      "cargar los mensajes anteriores pendientes de salir.")
            .SetToolTip(Me.txtUserName, "Anote el nombre de usuario en la plataforma SMS " & Me.MelbetoName & ".")
            .SetToolTip(Me.txtPassWord, "Introduzca la contraseña en la plataforma SMS " & Me.MelbetoName & ".")
            .SetToolTip(Me.txtWordClave, "Introduzca la palabra clave del servicio (Categoría, Concurso, Sorteo, SMS-TV en la plataforma SMS " & Me.MelbetoName & ".")
            .SetToolTip(Me.txtMensajeDirecto, "Especifique un texto de mensaje para que aparezca en la ventana de SMS Tv." & vbCrLf & _
                                              "Acontinuación pulse 'Enviar'")
        End With
    End Sub

    ''' <summary>
    ''' Hides all three editors, then shows the one whose name matches the lower-cased combo text.
    ''' Text that matches none leaves all three hidden.
    ''' </summary>
    Private Sub cmbTipoPresentacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTipoPresentacion.SelectedIndexChanged
        Me.UsrPresentacion1.Visible = False
        Me.UsrPresentacionScroll1.Visible = False
        Me.UsrPresentacionEstatico1.Visible = False

        Select Case Me.cmbTipoPresentacion.Text.ToLower
            Case "televisión"
                Me.UsrPresentacion1.Visible = True
            Case "scroll"
                Me.UsrPresentacionScroll1.Visible = True
            Case "estático"
                Me.UsrPresentacionEstatico1.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Saves and keeps the form open. btnAccept saves and closes, and btnCancel closes without
    ''' saving, so unsaved edits are lost.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        guardar()
        MsgBox("Configuración Guardada.", MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        guardar()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds the typed text straight to the window's message list. Blank or whitespace-only text is
    ''' rejected and focus returns to the box.
    ''' </summary>
    Private Sub btnEnviarMensajeDirecto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviarMensajeDirecto.Click
        If Me.txtMensajeDirecto.Text.Trim = "" Then
            MsgBox("Especifiique un texto.", MsgBoxStyle.Exclamation)
            Me.txtMensajeDirecto.Focus()
            Exit Sub
        End If

        Dim bbdd As New clsBBDD
        ' The row uses codsms and movil "0" and directo = 1, and the date is formatted as
        ' month/day/year with a 24-hour time. Double quotes in the text are doubled so they stay
        ' inside the quoted literal: He said "hi" becomes He said ""hi"".
        bbdd.Consulta("insert into mensajes (idwindow,codsms,movil,mensaje,fecha,directo) values (" & Me._IdWindow & ",""0"",""0"",""" & Me.txtMensajeDirecto.Text.Replace("""", """""") & """,""" & Format(Now, "M/d/yyyy HH:mm") & """,1)")
        bbdd = Nothing
        Me.txtMensajeDirecto.Text = ""
    End Sub

    ''' <summary>
    ''' The send button is enabled only when the number list (trimmed) and the message text are both
    ''' non-empty. TextBox1_TextChanged repeats the same test.
    ''' </summary>
    Private Sub txtListamoviles_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtListamoviles.TextChanged
        Me.btnEnviarSMS.Enabled = (Me.txtListamoviles.Text.Trim <> "" And TextBox1.Text <> "")
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Me.btnEnviarSMS.Enabled = (Me.txtListamoviles.Text.Trim <> "" And TextBox1.Text <> "")

        ' Shows how many characters are left. With a MaxLength of 160 and 150 typed, the label
        ' reads 10. When the text is exactly at MaxLength, the label is blank instead of showing
        ' 0.
        If Me.TextBox1.MaxLength <> Me.TextBox1.Text.Length Then
            Me.lblCaracteres.Text = Me.TextBox1.MaxLength - Me.TextBox1.Text.Length
        Else
            Me.lblCaracteres.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns the valor of the first config row whose clave matches, with single quotes doubled
    ''' inside the literal. A query that returns Nothing or finds no rows gives "".
    ''' </summary>
    Private Function getClaveValor(ByVal clave As String) As String
        Dim db As New clsBBDD
        Dim ds As DataSet

        ds = db.Consulta("select valor from config where clave='" & clave.Replace("'", "''") & "'")
        If ds Is Nothing Then
            db = Nothing
            Return ""
        End If

        If ds.Tables(0).Rows.Count = 0 Then Return ""

        Return ds.Tables(0).Rows(0).Item(0)
    End Function

    ''' <summary>
    ''' Any runtime error below jumps to ErrorEnvio, which resets the cursor and shows
    ''' Err.Description.
    ''' </summary>
    Private Sub btnEnviarSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviarSMS.Click
        On Error GoTo ErrorEnvio

        ' The sender account comes from the config table through getClaveValor, not from this
        ' form's user name and password boxes.
        Dim userNameSMS As String = getClaveValor("RemitenteUser")

        Dim PassSMSCrypt As String = getClaveValor("RemitentePass")
        Dim PassSMS As String
        ' A stored empty password skips decryption and stays empty. The credential check below
        ' then stops the send.
        If PassSMSCrypt = "" Then
            PassSMS = ""
        Else
            Dim t As New clsCrypt(clsCrypt.Providers.TripleDES)
            PassSMS = t.Decrypt(PassSMSCrypt, "YOUR_SENDER_PASS_KEY")
        End If

        ' Holds a code, and for some codes a number, separated by "|". The Select further down
        ' reads it.
        Dim RemitenteRem As String = getClaveValor("RemitenteRem")


        Dim movil As String
        Dim listaMovil As New Collection
        ' The list is split on ";" and each entry trimmed. Empty entries are kept: "A;B;" gives
        ' three entries, the last one empty, and all three are counted and passed to Send.
        Dim listadestinos As Object() = Split(Me.txtListamoviles.Text, ";")

        For Each movil In listadestinos
            listaMovil.Add(movil.Trim)
        Next

        ' Either value being empty stops the send before any confirmation is asked.
        If userNameSMS = "" Or PassSMS = "" Then
            MsgBox("Debe rellenar el nombre de usuario y contraseña de acceso a la plataforma SMS.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The user must confirm the number of messages; any answer other than Yes ends the send.
        If MsgBox("<<< ATENCION >>>" & vbCrLf & _
                  vbTab & "Se procederá a enviar " & listaMovil.Count & " mensajes." & vbCrLf & _
                  vbTab & "¿Desea enviarlos?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then Exit Sub

        Dim send As New clsSendSMS(userNameSMS, PassSMS)

        ' A failed login shows the platform message and stops. After a good login, if LastSaldo is
        ' less than the number of messages, the user is asked again before continuing.
        If Not send.Autenticado().EstaAutenticado Then
            MsgBox("Error de acceso a la plataforma." & vbCrLf & "Err:" & send.Autenticado().Mensaje, MsgBoxStyle.Critical)
            Exit Sub
        Else
            If send.LastSaldo < listaMovil.Count Then
                If MsgBox("Su saldo actual es de " & send.LastSaldo & " creditos, y desea enviar " & listaMovil.Count & " mensajes." & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then Exit Sub
            End If
        End If

        Dim movilRemitente As String = ""
        ' The first field chooses the sender number: "2" uses the number registered with the
        ' account, "3" uses the second field (for "3|X" that is X), and any other code leaves it
        ' empty. A "3" with no "|" raises an index error that ErrorEnvio catches.
        Select Case RemitenteRem.Split("|")(0)
            Case "2"
                movilRemitente = send.MovilRegistrado
            Case "3"
                movilRemitente = RemitenteRem.Split("|")(1)
        End Select

        Me.Cursor = Cursors.WaitCursor
        ' Send returns a collection of numbers. The counts, the contestado updates and the
        ' respuestasmovil rows below all use this collection, not the typed list.
        Dim ListaOUT As Collection = send.Send(movilRemitente, listaMovil, Me.TextBox1.Text)

        Dim bbdd As New clsBBDD
        ' For each returned number, this window's messages from that number are marked contestado,
        ' with single quotes in the number doubled.
        For Each M As String In ListaOUT
            bbdd.Consulta("update mensajes set contestado=true where movil='" & M.Replace("'", "''") & "' and idwindow=" & _IdWindow)
        Next

        Dim db As New clsBBDD
        Dim ds As dataset2
        Dim newrow As DataRow

        ' respuestas is loaded so a new row can be appended with the date, the text and a log of
        ' the count and balance. DB.Actualizar writes it.
        ds = db.Consulta("Select * from respuestas")
        newrow = ds.Tables(0).NewRow()
        newrow("idwindow") = Me._IdWindow
        newrow("fecha") = Now()
        newrow("texto") = Me.TextBox1.Text
        newrow("log") = "Mensaje enviado de una lista" & vbCrLf & _
                        "Mensaje: Se han enviado " & ListaOUT.Count & " mensajes." & vbCrLf & _
                        "Saldo actual " & send.LastSaldo & " credito/s."
        ds.Tables(0).Rows.Add(newrow)
        ds.DB.Actualizar()

        ' max(idrespuesta) is read after the insert, so it is taken as the id of the row just
        ' added. Each returned number then gets a respuestasmovil row holding that id in column 0
        ' and the number in column 1.
        Dim dsLastSMSId As DataSet = db.Consulta("select max(idrespuesta) as lastid from respuestas")
        Dim dsMovilSMS As dataset2 = db.Consulta("select * from respuestasmovil")

        For Each M As String In ListaOUT
            newrow = dsMovilSMS.Tables(0).NewRow
            newrow(0) = dsLastSMSId.Tables(0).Rows(0).Item(0)
            newrow(1) = M

            dsMovilSMS.Tables(0).Rows.Add(newrow)
        Next
        ' A single Actualizar call writes all the new respuestasmovil rows.
        dsMovilSMS.DB.Actualizar()

        Me.Cursor = Cursors.Default
        MsgBox("Se han enviado " & ListaOUT.Count & " mensajes." & vbCrLf & _
               "Saldo actual " & send.LastSaldo & " credito/s.", MsgBoxStyle.Information)
        ' Stops the success path from running on into the ErrorEnvio handler below.
        Exit Sub
ErrorEnvio:
        Me.Cursor = Cursors.Default
        MsgBox("Error en el envío de mensajes." & vbCrLf & "Err:" & Err.Description, MsgBoxStyle.Critical)
    End Sub

    Private Sub TabPage6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage6.Enter
    End Sub
End Class
