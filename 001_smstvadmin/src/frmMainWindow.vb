Imports libsmstv

''' <summary>
''' Settings form for the SMS display. It opens only after a password check, reads its settings from
''' the config store and from the row loaded by Ventana(1), lets the user edit them across the tab
''' pages, and writes them back in guardar.
''' </summary>
Public Class frmMainWindow
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' All tab pages are removed here, so nothing can be seen or edited until cargar adds them back
    ''' after the password check passes.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        'limpiar los controles (solo se a podido hacer en modo ejecucion)
        TabControl1.Controls.Clear()
    End Sub
#End Region

    ''' <summary>
    ''' Set to True only by ChangePass when the password is accepted, and reset by cerrar. The Load
    ''' handler reads it after ChangePass returns to decide whether to close the form.
    ''' </summary>
    Private pasarAuth As Boolean
    ''' <summary>
    ''' Set to True once cargar has finished filling the controls from the database row.
    ''' </summary>
    Private CambiarPresentacion As Boolean
    ''' <summary>
    ''' Assigned in cargar before loadToolTips runs, because three tooltips and several message box
    ''' captions append this value.
    ''' </summary>
    Public MelbetoName As String

    ''' <summary>
    ''' Only the text box changes here. The new path reaches the config store when guardar runs, and
    ''' a cancelled dialog keeps the current path.
    ''' </summary>
    Private Sub bntBBDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntBBDD.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtBBDD.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Handler for the prompt's Cerrar event. Clearing the flag makes the Load handler close the
    ''' main form once the prompt stack unwinds.
    ''' </summary>
    Private Sub cerrar()
        Me.pasarAuth = False
    End Sub

    ''' <summary>
    ''' Holds the password prompt currently on screen. A new instance replaces it after each
    ''' rejected attempt.
    ''' </summary>
    Private frmpass As frmSolicitarPassword
    ''' <summary>
    ''' Works as a retry loop driven by events. A result of 5 from UtilAccess.esContraseña opens a
    ''' modal prompt, whose ChangePass event calls this method again with the typed text, so each
    ''' failed try nests one more dialog. Any other result marks the user as authenticated and loads
    ''' the form.
    ''' </summary>
    Private Sub ChangePass(ByVal pass As String)
        Dim res As Long
        Dim u As New UtilAccess
        res = u.esContraseña(pass)
        u = Nothing
        If res = 5 Then
            ' Load makes the first call with an empty string, so no error is shown for that probe.
            ' Only text typed by the user can produce the message.
            If Not pass = "" Then MsgBox("Contraseña incorrecta", MsgBoxStyle.Exclamation, "Error de aautentificación")
            ' The previous prompt is hidden before the next one opens, so only the latest prompt
            ' stays visible.
            If Not (Me.frmpass Is Nothing) Then Me.frmpass.Hide()
            Me.frmpass = New frmSolicitarPassword()
            AddHandler frmpass.Cerrar, AddressOf cerrar
            AddHandler frmpass.ChangePass, AddressOf ChangePass
            ' ShowDialog blocks until this prompt closes. Nested calls therefore return one by
            ' one, innermost first.
            Me.frmpass.ShowDialog(Me)
        Else
            ' The flag is set before cargar so that the Load handler sees it once every nested
            ' dialog has returned.
            Me.pasarAuth = True
            cargar()
        End If
    End Sub

    ''' <summary>
    ''' Runs in this order: database verification, then making sure a database path is configured,
    ''' then authentication. The form only stays open if ChangePass set pasarAuth.
    ''' </summary>
    Private Sub frmMainWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bd As New libsmstv.VerifyBaseDatos()
        bd.verificar("0")
        Dim RutaDB As String = Application.StartupPath
        ' Adds a trailing backslash so the relative part can be appended. For example, C:\App
        ' becomes C:\App\ and the default path becomes C:\App\db\bdsmstv.mdb.
        If Not RutaDB.EndsWith("\") Then RutaDB &= "\"
        Dim c As New libsmstv.clsConfig
        txtBBDD.Text = c.Read("pathbd")
        ' A blank or whitespace-only stored path is replaced by the default, and the default is
        ' saved so later reads of pathbd find it.
        If txtBBDD.Text.Trim = "" Then
            txtBBDD.Text = RutaDB & "db\bdsmstv.mdb"
            c.Write("pathbd", txtBBDD.Text)
            c.save()
        End If
        ChangePass("")
        ' BeginInvoke queues Close on the message loop, so the form closes after Load returns
        ' rather than from inside it.
        If Not pasarAuth Then BeginInvoke(New MethodInvoker(AddressOf Close))


    End Sub

    ''' <summary>
    ''' Runs only after a successful password check. It fills the combos, adds the tab pages back,
    ''' makes sure a database path exists, and then copies each column of the Ventana(1) row into
    ''' its control.
    ''' </summary>
    Private Sub cargar()
        With cmbObtenerMensajes.Items
            .Clear()
            .Add("Dia")
            .Add("Semana")
            .Add("Mes")
            .Add("Todo")
        End With
        ' This is only a default. It is overwritten below by the IniciarMensaje column when the
        ' row loads.
        cmbObtenerMensajes.Text = "Dia"
        Dim cfg As New libsmstv.clsConfig
        ' The order of this array is the order of the tabs on screen, so TabPage2 becomes the
        ' first tab.
        TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {TabPage2, TabPage1, TabPage7, TabPage3, TabPage4, TabPage5, TabPage8, TabPage11, TabPage10, TabPage6, TabPage9})
        MelbetoName = "Melbeto"
        cfg = Nothing
        loadToolTips()
        ' The item order matters. guardar stores Tipo as the index of the selected text, so
        ' Televisión is 0, Scroll is 1 and Estático is 2, which matches the Select Case further
        ' down.
        With cmbTipoPresentacion
            .Items.Clear()
            .Items.Add("Televisión")
            .Items.Add("Scroll")
            .Items.Add("Estático")
            .Text = "Televisión"
        End With
        Dim RutaDB As String = Application.StartupPath
        If Not RutaDB.EndsWith("\") Then RutaDB &= "\"
        Dim c As New libsmstv.clsConfig
        txtBBDD.Text = c.Read("pathbd")
        If txtBBDD.Text.Trim = "" Then
            txtBBDD.Text = RutaDB & "db\bdsmstv.mdb"
            c.Write("pathbd", txtBBDD.Text)
            c.save()
        End If
        ' A missing file only produces a warning. Loading continues, and the DR check below
        ' reports the database as invalid if the row cannot be read.
        If Not IO.File.Exists(txtBBDD.Text) Then
            MsgBox("Error, no existe la Base de Datos." & vbCrLf & "Selecciones la Base de Datos.", MsgBoxStyle.Critical, "SMS Tv " & MelbetoName)
        End If
        c = Nothing
        ' Loads the settings row with the same argument that guardar uses. A Nothing DR is treated
        ' as an unusable database, and no control is filled in that case.
        Dim s As New libsmstv.Ventana(1)
        If s.DR Is Nothing Then
            MsgBox("Error, en la Base de Datos." & vbCrLf & "Es una Base de Datos no valida.", MsgBoxStyle.Critical, "SMS Tv" & MelbetoName)
        Else
            Me.Text &= " - " & MelbetoName
            txtUserName.Text = s.DR("UserSMS")
            ' An empty stored password stays empty. Otherwise it is decrypted with DES using the
            ' same key string that guardar passes when it encrypts PassSMS.
            If (s.DR("PassSMS") = "") Then
                txtPassWord.Text = ""
            Else

                Dim cr As New libsmstv.clsCrypt(clsCrypt.Providers.DES)
                txtPassWord.Text = cr.Decrypt((s.DR("PassSMS")), "5W5tV")
            End If
            txtWordClave.Text = s.DR("TagSMS")
            CheckBox1.Checked = s.DR("MostrarTextos")
            UsrFiltros1.Activo = s.DR("HayFiltros")
            UsrGancho1.Activo = s.DR("HayGanchos")
            Usrpublicidad1.Activo = s.DR("HayPublicidad")

            SegDelayGancho.Value = s.DR("SegDelayGancho")
            PorcentGancho.Value = s.DR("PorcentGancho")
            MinAntiguoMensaje.Value = s.DR("MinAntiguoMensaje")
            MinPublicidad.Value = s.DR("MinPublicidad")
            ' Both radio buttons come from one column, so exactly one of them is checked. guardar
            ' saves only RadioButton1.
            RadioButton1.Checked = s.DR("AleatorioPublicidad")
            RadioButton2.Checked = Not s.DR("AleatorioPublicidad")

            TiempoRefresco.Value = s.DR("TiempoRefresco")
            TiempoInactividad.Value = s.DR("TiempoInactividad")
            TiempoVueltaActividad.Value = s.DR("TiempoVueltaActividad")
            CheckBox2.Checked = s.DR("NoEnviarPendientes")
            chkVerFecha.Checked = s.DR("VerFecha")
            chkVerMovil.Checked = s.DR("VerMovil")
            UsrMultimedia1.HayMultimedia = s.DR("haymultimedia")
            ' If tiempomultimedia cannot be read or assigned, the error is caught here. The row is
            ' repaired with 5, saved at once, and the control shows 5.
            On Error Resume Next
            TiempoMultimedia.Value = s.DR("tiempomultimedia")
            If Err.Number > 0 Then
                s.DR("tiempomultimedia") = 5
                s.update()
                TiempoMultimedia.Value = 5
            End If
            ' Resume Next is still active at this point, so a bad IniciarMensaje value is skipped
            ' silently and leaves "Dia" selected.
            cmbObtenerMensajes.Text = s.DR("IniciarMensaje")
            On Error GoTo 0
            ' Tipo decides which presentation control is filled. Case 2 only selects Estático in
            ' the combo, and any other value leaves the combo on Televisión.
            Select Case s.DR("Tipo")
                Case 0 ' Imagen normal
                    cmbTipoPresentacion.Text = "Televisión"
                    UsrPresentacion1.FontName = s.DR("font")
                    UsrPresentacion1.FontSize = s.DR("fontsize")
                    UsrPresentacion1.FontIsBoldName = s.DR("fontisbold")
                    On Error Resume Next
                    ' Colours are stored as ARGB integers, the form produced by ToArgb in guardar,
                    ' and FromArgb rebuilds them. An empty value leaves the control's current
                    ' colour.
                    If s.DR("FontColor") <> "" Then UsrPresentacion1.FontColor = Drawing.Color.FromArgb(s.DR("FontColor"))
                    On Error GoTo 0
                    On Error Resume Next
                    UsrPresentacion1.BackImage = s.DR("BackImage")
                    UsrPresentacion1.Delay = s.DR("delay")
                    If s.DR("BackColor1") <> "" Then UsrPresentacion1.BackColor1 = Drawing.Color.FromArgb(s.DR("BackColor1"))
                    If s.DR("BackColor2") <> "" Then UsrPresentacion1.BackColor2 = Drawing.Color.FromArgb(s.DR("BackColor2"))
                    UsrPresentacion1.TXTDefault = s.DR("textodefault")
                    UsrPresentacion1.TextoLogo = s.DR("textologo")

                    UsrPresentacion1.WidthPercent = s.DR("Width")

                    UsrPresentacion1.LeftText = s.DR("lefttext")
                    ' This colour has no empty check. Under Resume Next, a failed conversion
                    ' simply leaves FontColorLogo unchanged.
                    UsrPresentacion1.FontColorLogo = Drawing.Color.FromArgb(s.DR("FontColorLogo"))
                    UsrPresentacion1.TextoPie = s.DR("TextoPie")
                    UsrPresentacion1.SizeLogo = s.DR("FontSizeLogo")
                    UsrPresentacion1.SizePie = s.DR("FontSizePie")
                Case 1 ' Scroll
                    cmbTipoPresentacion.Text = "Scroll"
                    UsrPresentacionScroll1.FontName = s.DR("font")
                    UsrPresentacionScroll1.FontSize = s.DR("fontsize")
                    UsrPresentacionScroll1.FontIsBoldName = s.DR("fontisbold")
                    ' The scroll case follows the same pattern. Errors stay suppressed from the
                    ' next statement until the handler is reset after the Select.
                    On Error Resume Next
                    If s.DR("FontColor") <> "" Then UsrPresentacionScroll1.FontColor = Drawing.Color.FromArgb(s.DR("FontColor"))
                    On Error GoTo 0
                    On Error Resume Next
                    UsrPresentacionScroll1.BackImage = s.DR("BackImage")

                    If s.DR("BackColor1") <> "" Then UsrPresentacionScroll1.BackColor1 = Drawing.Color.FromArgb(s.DR("BackColor1"))
                    If s.DR("BackColor2") <> "" Then UsrPresentacionScroll1.BackColor2 = Drawing.Color.FromArgb(s.DR("BackColor2"))
                    UsrPresentacionScroll1.TXTDefault = s.DR("textodefault")

                    UsrPresentacionScroll1.WidthPercent = s.DR("Width")
                    UsrPresentacionScroll1.HeightWin = s.DR("height")
                    UsrPresentacionScroll1.Velocity = s.DR("velocidadscroll")

                    If s.DR("FontColorLogo") <> "" Then UsrPresentacionScroll1.FontColorLogo = Drawing.Color.FromArgb(s.DR("FontColorLogo"))
                    UsrPresentacionScroll1.IsAlternate = s.DR("IsAlternate")
                    If s.DR("BackColorAlternate") <> "" Then UsrPresentacionScroll1.BackColorAlternate = Drawing.Color.FromArgb(s.DR("BackColorAlternate"))
                    UsrPresentacionScroll1.FontSizeLogo = s.DR("FontSizeLogo")
                    UsrPresentacionScroll1.TXTLogo = s.DR("textologo")
                    UsrPresentacionScroll1.HeightLogo = s.DR("Heightlogo")
                    If s.DR("CabeceraBackColor") <> "" Then UsrPresentacionScroll1.CabeceraBackColor = Drawing.Color.FromArgb(s.DR("CabeceraBackColor"))
                    UsrPresentacionScroll1.CabeceraAltura = s.DR("CabeceraAltura")
                    If s.DR("fontcolorlogo") <> "" Then UsrPresentacionScroll1.FontColorLogo = Drawing.Color.FromArgb(s.DR("fontcolorlogo"))
                    UsrPresentacionScroll1.TextoLogoPie = s.DR("TextoPie")
                    ' HeightLogoPie is loaded from the FontSizePie column, and guardar writes it
                    ' back to that same column.
                    UsrPresentacionScroll1.HeightLogoPie = s.DR("FontSizePie")
                Case 2
                    cmbTipoPresentacion.Text = "Estático"
            End Select
        End If
        ' Turns off the Resume Next that the chosen case left active.
        On Error GoTo 0
        s = Nothing
        CambiarPresentacion = True
    End Sub

    ''' <summary>
    ''' Closes without saving. Edits made in the controls are discarded.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves first and then closes. If guardar finds no row, it shows its error, but the form still
    ''' closes.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        guardar()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the config values first (the database path and the encrypted keyword under "pass"),
    ''' then copies the controls into the Ventana(1) row. Which presentation control is saved
    ''' depends on the Tipo value computed below, and s.update persists the row.
    ''' </summary>
    Private Sub guardar()
        Dim c As New clsConfig
        c.Write("pathbd", txtBBDD.Text)
        ' An empty keyword is stored as empty text. Encryption is used only when there is
        ' something to encrypt.
        If txtWordClave.Text = "" Then
            c.Write("pass", "")
        Else
            Dim cr As New libsmstv.clsCrypt(clsCrypt.Providers.DES)
            c.Write("pass", cr.Encrypt(txtWordClave.Text, "5W5tV6"))
            cr = Nothing
        End If
        c.save()
        c = Nothing
        Dim s As New Ventana(1)

        If s.DR Is Nothing Then
            MsgBox("Error, en la Base de Datos." & vbCrLf & "Es una Base de Datos no valida.", MsgBoxStyle.Critical, "SMS Tv " & MelbetoName)
        Else
            s.DR("UserSMS") = txtUserName.Text
            ' A blank or whitespace-only password is cleared. Anything else is encrypted with the
            ' same key string that cargar uses to decrypt it.
            If txtPassWord.Text.Trim = "" Then
                s.DR("PassSMS") = ""
            Else
                Dim cr As New libsmstv.clsCrypt(clsCrypt.Providers.DES)
                s.DR("PassSMS") = cr.Encrypt((txtPassWord.Text), "5W5tV")
            End If
            s.DR("MostrarTextos") = CheckBox1.Checked
            s.DR("TagSMS") = txtWordClave.Text
            s.DR("HayFiltros") = UsrFiltros1.Activo
            s.DR("HayGanchos") = UsrGancho1.Activo
            s.DR("HayPublicidad") = Usrpublicidad1.Activo

            s.DR("SegDelayGancho") = SegDelayGancho.Value
            s.DR("PorcentGancho") = PorcentGancho.Value
            s.DR("MinAntiguoMensaje") = MinAntiguoMensaje.Value
            s.DR("MinPublicidad") = MinPublicidad.Value
            ' Only RadioButton1 is stored. cargar derives RadioButton2 as its opposite.
            s.DR("AleatorioPublicidad") = RadioButton1.Checked

            s.DR("NoEnviarPendientes") = CheckBox2.Checked
            s.DR("VerMovil") = chkVerMovil.Checked
            s.DR("VerFecha") = chkVerFecha.Checked
            s.DR("TiempoRefresco") = TiempoRefresco.Value
            s.DR("TiempoInactividad") = TiempoInactividad.Value
            s.DR("TiempoVueltaActividad") = TiempoVueltaActividad.Value
            ' Tipo is the position of the text in the combo list, so for example "Scroll" gives 1.
            ' Text that is not in the list gives -1.
            s.DR("Tipo") = cmbTipoPresentacion.Items.IndexOf(cmbTipoPresentacion.Text)
            s.DR("haymultimedia") = UsrMultimedia1.HayMultimedia
            s.DR("tiempomultimedia") = TiempoMultimedia.Value
            s.DR("IniciarMensaje") = cmbObtenerMensajes.Text

            ' Branches on the value that was just stored. 0 saves the Televisión control and every
            ' other value saves the scroll control.
            Select Case s.DR("Tipo")
                Case 0 ' Imagen normal

                    s.DR("FontColorLogo") = UsrPresentacion1.FontColorLogo.ToArgb
                    s.DR("TextoPie") = UsrPresentacion1.TextoPie
                    s.DR("FontSizeLogo") = UsrPresentacion1.SizeLogo
                    s.DR("FontSizePie") = UsrPresentacion1.SizePie

                    s.DR("textodefault") = UsrPresentacion1.TXTDefault
                    s.DR("textologo") = UsrPresentacion1.TextoLogo

                    s.DR("Width") = UsrPresentacion1.WidthPercent
                    s.DR("lefttext") = UsrPresentacion1.LeftText
                    s.DR("BackColor1") = UsrPresentacion1.BackColor1.ToArgb
                    s.DR("BackColor2") = UsrPresentacion1.BackColor2.ToArgb
                    s.DR("font") = UsrPresentacion1.FontName
                    s.DR("fontsize") = UsrPresentacion1.FontSize
                    s.DR("fontisbold") = UsrPresentacion1.FontIsBoldName
                    s.DR("fontcolor") = UsrPresentacion1.FontColor.ToArgb
                    s.DR("BackImage") = UsrPresentacion1.BackImage
                    s.DR("delay") = UsrPresentacion1.Delay

                    s.DR("FontColorLogo") = UsrPresentacion1.FontColorLogo.ToArgb
                    s.DR("TextoPie") = UsrPresentacion1.TextoPie
                    s.DR("FontSizeLogo") = UsrPresentacion1.SizeLogo
                    s.DR("FontSizePie") = UsrPresentacion1.SizePie

                    s.DR("textodefault") = UsrPresentacion1.TXTDefault
                    s.DR("textologo") = UsrPresentacion1.TextoLogo

                    s.DR("Width") = UsrPresentacion1.WidthPercent
                    s.DR("lefttext") = UsrPresentacion1.LeftText
                    s.DR("BackColor1") = UsrPresentacion1.BackColor1.ToArgb
                    s.DR("BackColor2") = UsrPresentacion1.BackColor2.ToArgb
                    s.DR("font") = UsrPresentacion1.FontName
                    s.DR("fontsize") = UsrPresentacion1.FontSize
                    s.DR("fontisbold") = UsrPresentacion1.FontIsBoldName
                    s.DR("fontcolor") = UsrPresentacion1.FontColor.ToArgb
                    s.DR("BackImage") = UsrPresentacion1.BackImage
                    s.DR("delay") = UsrPresentacion1.Delay
                ' Covers Scroll (1), Estático (2) and -1, so Estático also saves the scroll
                ' control's values.
                Case Else ' Scroll, Generico
                    s.DR("textodefault") = UsrPresentacionScroll1.TXTDefault

                    s.DR("Width") = UsrPresentacionScroll1.WidthPercent
                    s.DR("BackColor1") = UsrPresentacionScroll1.BackColor1.ToArgb
                    s.DR("BackColor2") = UsrPresentacionScroll1.BackColor2.ToArgb
                    s.DR("IsAlternate") = UsrPresentacionScroll1.IsAlternate
                    s.DR("BackColorAlternate") = UsrPresentacionScroll1.BackColorAlternate.ToArgb
                    s.DR("font") = UsrPresentacionScroll1.FontName
                    s.DR("fontsize") = UsrPresentacionScroll1.FontSize
                    s.DR("fontisbold") = UsrPresentacionScroll1.FontIsBoldName
                    s.DR("fontcolor") = UsrPresentacionScroll1.FontColor.ToArgb

                    s.DR("BackImage") = UsrPresentacionScroll1.BackImage
                    s.DR("Height") = UsrPresentacionScroll1.HeightWin
                    s.DR("VelocidadScroll") = UsrPresentacionScroll1.Velocity
                    s.DR("Heightlogo") = UsrPresentacionScroll1.HeightLogo
                    s.DR("FontColorLogo") = UsrPresentacionScroll1.FontColorLogo.ToArgb
                    s.DR("FontSizeLogo") = UsrPresentacionScroll1.FontSizeLogo
                    s.DR("textologo") = UsrPresentacionScroll1.TXTLogo
                    s.DR("CabeceraBackColor") = UsrPresentacionScroll1.CabeceraBackColor.ToArgb
                    s.DR("CabeceraAltura") = UsrPresentacionScroll1.CabeceraAltura
                    s.DR("fontcolorlogo") = UsrPresentacionScroll1.FontColorLogo.ToArgb
                    s.DR("TextoPie") = UsrPresentacionScroll1.TextoLogoPie
                    s.DR("FontSizePie") = UsrPresentacionScroll1.HeightLogoPie
            End Select

            ' All assignments above take effect in the database only through this call.
            s.update()
        End If
        s = Nothing
    End Sub

    ''' <summary>
    ''' Puts a message straight into the mensajes table for the display, with idwindow 1, codsms and
    ''' movil set to "0", and directo set to 1.
    ''' </summary>
    Private Sub btnEnviarMensajeDirecto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnviarMensajeDirecto.Click
        ' Empty or whitespace-only text is rejected before any database access, and focus goes
        ' back to the box.
        If txtMensajeDirecto.Text.Trim = "" Then
            MsgBox("Especifiique un texto.", MsgBoxStyle.Exclamation)
            txtMensajeDirecto.Focus()
            Exit Sub
        End If
        Dim b As New clsBBDD
        ' Each double quote in the text is doubled so the text stays inside its quoted literal,
        ' for example say "hi" becomes say ""hi"". The timestamp uses month/day/year with a
        ' 24-hour time.
        b.Consulta("insert into mensajes (idwindow,codsms,movil,mensaje,fecha,directo) values (1,""0"",""0"",""" & Replace(txtMensajeDirecto.Text, """", """""") & """,""" & Format(Now, "M/d/yyyy HH:mm") & """,1)")
        b = Nothing
        ' The box is cleared only after Consulta returns.
        txtMensajeDirecto.Text = ""
    End Sub

    ''' <summary>
    ''' Saves without closing the form, so the user can keep editing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        guardar()
        MsgBox("Configuración Guardada.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Must run after MelbetoName is assigned, because the user, password and keyword tooltips
    ''' include it.
    ''' </summary>
    Private Sub loadToolTips()
        With Me.ToolTip1
            .SetToolTip(Me.txtBBDD, "Seleccione la Base de Datos para acceder a los datos de SMS Tv")
            .SetToolTip(Me.CheckBox1, "Establece si debe mostrarse la ventana de texto.")
            .SetToolTip(Me.PorcentGancho, "Determina que mensajes debe aparecer cuando no hay mensajes nuevos." & vbCrLf & "Podemos elejir entre Mensajes Fijos y/o Mensajes Antiguos." & vbCrLf & "Para ello mueva el puntero del desplazador según sus necesidades.")
            .SetToolTip(Me.MinAntiguoMensaje, "Selecciones el número de mensajes antiguos (ya aparecidos) que desea que aparezca" & vbCrLf & "cunado no tenga mensajes nuevos.")
            .SetToolTip(Me.MinPublicidad, "Determine los minutos que deben transcurrir entre apariciones de publicidad.")
            .SetToolTip(Me.TiempoRefresco, "Determine el tiempo que debe transcurrir para que la herramienta SMS tv" & vbCrLf & "lea nuevamente la configuración." & vbCrLf & "Los mensajes nuevos se refrescan independientemente a este tiempo.")
            .SetToolTip(Me.TiempoInactividad, "Anote los segundos que deban trancurrir para que, no llegando mensajes," & vbCrLf & "la ventana de texto deba desaparecer." & vbCrLf & "Si no desea que esto ocurra, defina este campo como Cero.")
            .SetToolTip(Me.TiempoVueltaActividad, "Especifique el número de mensajes nuevos que deban llegar para que la ventana de texto aparezca" & vbCrLf & "en caso de que no sea visible.")
            .SetToolTip(Me.CheckBox2, "Marque esta opción, si al arrancar la aplicación SMS Tv, no deba" & vbCrLf & "cargar los mensajes anteriores pendientes de salir.")

            .SetToolTip(Me.txtUserName, "Anote el nombre de usuario en la plataforma SMS " & Me.MelbetoName & ".")
            .SetToolTip(Me.txtPassWord, "Introduzca la contraseña en la plataforma SMS " & Me.MelbetoName & ".")
            .SetToolTip(Me.txtWordClave, "Introduzca la palabra clave del servicio (Categoría, Concurso, Sorteo, SMS-TV en la plataforma SMS " & Me.MelbetoName & ".")

            .SetToolTip(Me.txtMensajeDirecto, "Especifique un texto de mensaje para que aparezca en la ventana de SMS Tv." & vbCrLf & "Acontinuación pulse 'Enviar'")

            .SetToolTip(Me.bntBBDD, "Pulse, si desea abrir un cuadro de dialogo para buscar la Base de Datos.")
            .SetToolTip(Me.txtPassAccess, "Active una contraseña para acceder a esta aplicacion.")
        End With
    End Sub

    ''' <summary>
    ''' Checks the credentials that are currently typed in the boxes, even if they have not been
    ''' saved. A TError value other than the four handled here shows no message.
    ''' </summary>
    Private Sub btnVerify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        Me.Cursor = Cursors.WaitCursor
        Dim sms As New clsGetSMS
        ' The last two arguments are passed as the fixed values 0 and 1.
        Dim auth As clsGetSMS.TError = sms.VerifyCredential(Me.txtUserName.Text, Me.txtPassWord.Text, Me.txtWordClave.Text, 0, 1)
        Select Case auth
            Case clsGetSMS.TError.Ok
                MsgBox("Conexion a la plataforma SMS correcta.", MsgBoxStyle.Information, "Verificacion correcta")
            Case clsGetSMS.TError.Auth
                MsgBox("Error, nombre de usuario o contraseña incorrecta.", MsgBoxStyle.Critical, "Verificacion incorrecta")
            Case clsGetSMS.TError.Connect
                MsgBox("Error, producido en la conexion.", MsgBoxStyle.Critical, "Verificacion incorrecta")
            Case clsGetSMS.TError.Tag
                MsgBox("Error, palabra clave no encontrada.", MsgBoxStyle.Critical, "Verificacion incorrecta")
        End Select
        sms = Nothing
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' After confirmation, asks UtilAccess to change the database password. On success it stores
    ''' the new password (encrypted, or empty) under passbd and exits the whole application. If the
    ''' change fails, nothing is written.
    ''' </summary>
    Private Sub btnResetPassBBDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetPassBBDD.Click
        If MsgBox("¿Esta seguro de que desea modificar la contraseña a la Base de Datos?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then Exit Sub
        Dim util As New UtilAccess()
        If util.ChangePassWord(Me.txtPassAccess.Text) = True Then
            Dim c As New clsConfig
            If Me.txtPassAccess.Text = "" Then
                c.Write("passbd", "")
            Else
                Dim cr As New libsmstv.clsCrypt(clsCrypt.Providers.DES)
                c.Write("passbd", cr.Encrypt(Me.txtPassAccess.Text, "5W5tV6"))
                cr = Nothing
            End If
            c.save()
            ' Exits the whole application instead of just closing this form, so the next start
            ' opens the database with the new password.
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Hides both controls and then shows one. Estático matches neither case, so it leaves both
    ''' hidden. The text is lowered to match the lowercase case labels.
    ''' </summary>
    Private Sub cmbTipoPresentacion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipoPresentacion.SelectedIndexChanged
        Me.UsrPresentacion1.Visible = False
        Me.UsrPresentacionScroll1.Visible = False
        Select Case Me.cmbTipoPresentacion.Text.ToLower
            Case "televisión"
                Me.UsrPresentacion1.Visible = True
            Case "scroll"
                Me.UsrPresentacionScroll1.Visible = True
        End Select
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
    End Sub
End Class
