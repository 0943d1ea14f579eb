''' <summary>
''' Main administration window: it asks for the database password, then loads settings and the list
''' of display profiles and edits them. Load fills in a default database path and calls
''' ChangePass(""), which either loads everything through cargar or opens password dialogs. When a
''' password dialog is closed, cerrar clears pasarAuth, and Load then closes the window. Profile
''' rows are listed by loadperfiles, and each item's Tag holds the row's idwindow. That id is what
''' the toolbar and activation handlers use to delete, toggle or open a profile in the single
''' usrWindow editor hosted in Panel2. guardar writes the config file, the config table and the open
''' editor.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set once in Load and used in the window title and in the missing-database message caption.
    ''' </summary>
    Public MelbetoName As String

    ''' <summary>
    ''' STAThread gives the UI thread the single-threaded apartment that Windows Forms dialogs and
    ''' controls require.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New frmMain)
    End Sub

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The password dialog shown last; it is kept so that a new dialog can hide it before replacing
    ''' it.
    ''' </summary>
    Dim frmpass As frmSolicitarPassword
    ''' <summary>
    ''' True only after esContraseña accepts a password; Load reads it once the dialogs are gone.
    ''' </summary>
    Dim pasarAuth As Boolean

    ''' <summary>
    ''' Checks a password and either loads the window or asks again. A result of 5 counts as
    ''' rejection, and any other value lets cargar run. The dialog's ChangePass event calls back
    ''' into this method, so each retry opens a new modal dialog on top of the previous one. The
    ''' first call from Load passes "", so no error box is shown for it.
    ''' </summary>
    Private Sub ChangePass(ByVal pass As String)
        Dim u As New libsmstv.UtilAccess
        Dim r As Long = u.esContraseña(pass)
        u = Nothing
        If r = 5 Then
            If pass <> "" Then
                MsgBox("Contraseña incorrecta", MsgBoxStyle.Exclamation, "Error de aautentificación")
            End If
            If Not frmpass Is Nothing Then
                frmpass.Hide()
            End If
            frmpass = New frmSolicitarPassword
            AddHandler frmpass.Cerrar, AddressOf cerrar
            AddHandler frmpass.ChangePass, AddressOf ChangePass
            frmpass.ShowDialog(Me)
        Else
            pasarAuth = True
            cargar()
        End If
    End Sub


    ''' <summary>
    ''' Changes the database password only after the user confirms. The config file is written only
    ''' if ChangePassWord succeeds, and the application then exits. On failure nothing is stored.
    ''' </summary>
    Private Sub btnResetPassBBDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetPassBBDD.Click
        If MsgBox("¿Esta seguro de que desea modificar la contraseña a la Base de Datos?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
            Dim p As New libsmstv.UtilAccess
            If p.ChangePassWord(txtPassAccess.Text) Then
                Dim conf As New libsmstv.clsConfig
                ' An empty password is stored as an empty passbd value without encryption; any
                ' other value is stored TripleDES encrypted.
                If txtPassAccess.Text = "" Then
                    conf.Write("passbd", "")
                Else
                    Dim c As New libsmstv.clsCrypt(libsmstv.clsCrypt.Providers.TripleDES)
                    conf.Write("passbd", c.Encrypt(txtPassAccess.Text, "<clave-passbd>"))
                    c = Nothing
                End If
                conf.save()
                Application.Exit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raised by the password dialog's Cerrar event.
    ''' </summary>
    Private Sub cerrar()
        pasarAuth = False
    End Sub

    ''' <summary>
    ''' Orders the tabs, runs the database check, makes sure pathbd has a value, and then
    ''' authenticates.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MelbetoName = "Melbeto"
        Me.Text = "SMSTv " & MelbetoName & " (v." & Application.ProductVersion.Split(".")(0) & "." & Application.ProductVersion.Split(".")(1) & ") - Administración "
        ' The control stays hidden while its pages are cleared and added again in the new order,
        ' with TabPage4 moved to the end.
        TabControl1.Visible = False
        TabControl1.Controls.Clear()
        TabControl1.Controls.AddRange(New Control() {TabPage1, TabPage2, TabPage3, TabPage5, TabPage6, TabPage4})
        TabControl1.Visible = True

        Dim bbdd As New libsmstv.VerifyBaseDatos
        bbdd.verificar("0")

        Dim sPath As String = Application.StartupPath
        ' Makes sure the path ends with a backslash, so "C:\App" becomes "C:\App\db\bdsmstv.mdb"
        ' and not "C:\Appdb\...".
        If Not sPath.EndsWith("\") Then sPath = sPath & "\"

        Dim conf As New libsmstv.clsConfig
        txtBBDD.Text = conf.Read("pathbd")
        If txtBBDD.Text.Trim = "" Then
            txtBBDD.Text = sPath & "db\bdsmstv.mdb"
            conf.Write("pathbd", txtBBDD.Text)
            conf.save()
        End If
        ChangePass("")
        ' Without the password the administration is not opened. A dialog closed after a wrong
        ' password sets the flag while the earlier one is still open, so it is checked once all
        ' are gone, and the window closes once Load has returned.
        If Not pasarAuth Then BeginInvoke(New MethodInvoker(AddressOf Close))

    End Sub

    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        ' The tabs are owner drawn: each shows its page's caption.
        e.DrawBackground()
        TextRenderer.DrawText(e.Graphics, TabControl1.TabPages(e.Index).Text, e.Font, e.Bounds, e.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    ''' <summary>
    ''' Runs only after a successful password check. It loads the filter flag, the profile list and
    ''' the sender account from the config table.
    ''' </summary>
    Private Sub cargar()
        Dim sPath As String = Application.StartupPath
        If Not sPath.EndsWith("\") Then sPath = sPath & "\"

        Dim conf As New libsmstv.clsConfig
        txtBBDD.Text = conf.Read("pathbd")
        If txtBBDD.Text.Trim = "" Then
            txtBBDD.Text = sPath & "db\bdsmstv.mdb"
            conf.Write("pathbd", txtBBDD.Text)
            conf.save()
        End If

        ' A missing database file only produces a warning; loading continues, and the user can
        ' choose another file on the database tab.
        If Not System.IO.File.Exists(txtBBDD.Text) Then
            MsgBox("Error, no existe la Base de Datos." & vbNewLine & "Selecciones la Base de Datos.", MsgBoxStyle.Critical, "SMS Tv " & MelbetoName)
        End If
        conf = Nothing

        ' If the HayFiltros query fails or returns no row, the assignment is skipped and
        ' usrFiltros1.Activo keeps its current value.
        On Error Resume Next
        Dim db As New libsmstv.clsBBDD
        Dim ds As DataSet = db.Consulta("select valor from  config where clave='HayFiltros'")

        usrFiltros1.Activo = IIf(ds.Tables(0).Rows(0).Item(0) = "1", True, False)
        On Error GoTo 0
        loadperfiles()
        UsrRemitente1.Usuario = getClaveValor("RemitenteUser")
        Dim passr As String = getClaveValor("RemitentePass")
        ' An empty stored password is used as is. Otherwise it is decrypted with the same key that
        ' guardar uses to encrypt it.
        If passr = "" Then
            UsrRemitente1.Password = ""
        Else
            Dim c As New libsmstv.clsCrypt(libsmstv.clsCrypt.Providers.TripleDES)
            UsrRemitente1.Password = c.Decrypt(passr, "<clave-remitente>")
        End If
        UsrRemitente1.Remitente = getClaveValor("RemitenteRem")
        lblInfoRemitente.Text = "Si desea enviar SMS a los móviles que han realizado uso de su servicio, deberá de rellenar estos datos." & vbNewLine & "Especifique la cuenta de la Plataforma con la que desee que se envíen estos mensajes."
    End Sub

    ''' <summary>
    ''' Delete works on any selection. Edit and activate/deactivate need exactly one item, whose
    ''' MostrarTextos value chooses the toggle icon (4 when on, 3 when off) and its tooltip.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ToolBarButton2.Enabled = ListView1.SelectedItems.Count > 0
        ToolBarButton3.Enabled = ListView1.SelectedItems.Count = 1
        ToolBarButton4.Enabled = ListView1.SelectedItems.Count = 1
        If ListView1.SelectedItems.Count = 1 Then
            Dim w As New libsmstv.Ventana(CLng(ListView1.SelectedItems(0).Tag))
            ToolBarButton4.ImageIndex = IIf(w.DR("MostrarTextos"), 4, 3)
            ToolBarButton4.ToolTipText = IIf(w.DR("MostrarTextos"), "Desactivar Servicio", "Activar Servicio")
        End If
    End Sub

    ''' <summary>
    ''' The toolbar dispatches on each button's Tag: "1" new, "2" delete, "3" open in the editor,
    ''' "4" toggle MostrarTextos.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "1"
                ' InputBox returns "" on Cancel, so both Cancel and a blank name stop here.
                Dim nom As String = InputBox("Escriba el nombre del nuevo Perfil.", "Nuevo Perfil", "Nuevo").Trim
                If nom = "" Then
                    Exit Sub
                End If
                Dim db As New libsmstv.clsBBDD
                ' Single quotes are doubled for the SQL literal, so O'Neil is searched as
                ' 'O''Neil'. A Nothing dataset means that the query itself failed.
                Dim ds As DataSet = db.Consulta("Select * from windows where name='" & Replace(nom, "'", "''") & "'")
                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        MsgBox("Ya existe un Perfil con el nombre " & nom, MsgBoxStyle.Exclamation, Text)
                        Exit Sub
                    Else
                        crearPerfil(nom)
                    End If
                Else
                    MsgBox("Error de acceso a la Base de Datos", MsgBoxStyle.Critical, Text)
                    Exit Sub
                End If
            Case "2"
                If MsgBox("¿Esta seguro de eliminar " & ListView1.SelectedItems.Count & " perfiles.", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Text) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor
                Dim item As ListViewItem
                Dim w As libsmstv.Ventana
                Dim db As New libsmstv.clsBBDD
                For Each item In ListView1.SelectedItems
                    w = New libsmstv.Ventana(CLng(item.Tag))
                    ' If the profile row cannot be deleted, its related rows are left untouched
                    ' and the loop moves on to the next item.
                    If Not w.delete() Then MsgBox("Error, no se ha podido eliminar el perfil " & item.Text & ".", MsgBoxStyle.Critical, Text) : Continue For

                    ' Removes the rows in the four child tables that point to the deleted
                    ' profile's idwindow.
                    db.Consulta("delete from ganchos where idwindow=" & item.Tag)
                    db.Consulta("delete from mensajes where idwindow=" & item.Tag)
                    db.Consulta("delete from multimedia where idwindow=" & item.Tag)
                    db.Consulta("delete from publicidad where idwindow=" & item.Tag)
                Next
                db = Nothing

                loadperfiles()
                Me.Cursor = Cursors.Default
            Case "3"
                If ListView1.SelectedItems.Count = 0 Then
                    Exit Sub
                End If
                Dim item As ListViewItem = ListView1.SelectedItems(0)
                ' Panel2 holds at most one usrWindow, always at index 0. Reopening the same
                ' profile does nothing, and any other profile first offers to save the open one.
                If Panel2.Controls.Count > 0 Then
                    If item.Tag = CType(Panel2.Controls(0), usrWindow).idWindow Then
                        Exit Sub
                    Else
                        If MsgBox("Tiene un perfil abierto." & vbNewLine & "¿Desea guardar los cambios realizados?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Información") = MsgBoxResult.Yes Then
                            Me.Cursor = Cursors.WaitCursor
                            CType(Panel2.Controls(0), usrWindow).guardar()
                            Me.Cursor = Cursors.Default
                        End If
                    End If
                End If
                Panel2.Controls.Clear()
                Dim u As New usrWindow
                ' The editor stays hidden while it loads and docks, and it is shown only once it
                ' fills the panel.
                u.Visible = False
                u.cargar(item.Tag)
                Panel2.Controls.Add(u)
                u.BringToFront()
                u.Dock = DockStyle.Fill
                u.Visible = True
                loadperfiles()
            Case "4"
                Me.Cursor = Cursors.WaitCursor
                Dim w As New libsmstv.Ventana(CLng(ListView1.SelectedItems(0).Tag))
                ' Inverts the stored flag and writes it back. The list is then reloaded, which
                ' clears the selection, so the button is disabled as well.
                w.DR("MostrarTextos") = Not w.DR("MostrarTextos")
                w.update()
                Me.Cursor = Cursors.Default
                loadperfiles()
                e.Button.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Closes without calling guardar, so unapplied changes are lost.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    Private Sub btnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicar.Click
        guardar()
        MsgBox("Datos guardados.", , Text)
    End Sub

    ''' <summary>
    ''' Writes pathbd to the config file, HayFiltros and the sender account to the config table, and
    ''' then saves any profile open in the editor.
    ''' </summary>
    Private Sub guardar()
        Dim conf As New libsmstv.clsConfig
        conf.Write("pathbd", txtBBDD.Text)
        conf.save()
        conf = Nothing

        Dim db As New libsmstv.clsBBDD
        ' This only updates an existing HayFiltros row; unlike AlmacenarClaveValor it does not
        ' insert one when it is missing.
        db.Consulta("update config set valor='" & IIf(usrFiltros1.Activo, "1", "0") & "' where clave='HayFiltros'")
        db = Nothing

        AlmacenarClaveValor("RemitenteUser", UsrRemitente1.Usuario)
        ' An empty password is stored as empty; any other value is stored encrypted with the key
        ' that cargar uses to decrypt it.
        If UsrRemitente1.Password = "" Then
            AlmacenarClaveValor("RemitentePass", UsrRemitente1.Password)
        Else
            Dim c As New libsmstv.clsCrypt(libsmstv.clsCrypt.Providers.TripleDES)
            AlmacenarClaveValor("RemitentePass", c.Encrypt(UsrRemitente1.Password, "<clave-remitente>"))
        End If
        AlmacenarClaveValor("RemitenteRem", UsrRemitente1.Remitente)

        If Panel2.Controls.Count > 0 Then
            CType(Panel2.Controls(0), usrWindow).guardar()
        End If
    End Sub

    ''' <summary>
    ''' Returns the valor of the first matching config row, or "" when the query fails or no row
    ''' matches.
    ''' </summary>
    Private Function getClaveValor(ByVal clave As String) As String
        Dim db As New libsmstv.clsBBDD
        Dim ds As DataSet = db.Consulta("select valor from config where clave='" & Replace(clave, "'", "''") & "'")
        If ds Is Nothing Then
            db = Nothing
            Return ""
        End If
        If ds.Tables(0).Rows.Count = 0 Then Return ""
        Return ds.Tables(0).Rows(0).Item(0)
    End Function

    ''' <summary>
    ''' Inserts or updates a config row. A failed lookup writes nothing. The insert is positional,
    ''' so clave goes into the table's first column and valor into the second.
    ''' </summary>
    Private Sub AlmacenarClaveValor(ByVal clave As String, ByVal valor As String)
        Dim db As New libsmstv.clsBBDD
        Dim cuenta As DataSet = db.Consulta("select * from config where clave='" & Replace(clave, "'", "''") & "'")
        If cuenta Is Nothing Then
            db = Nothing
            Exit Sub
        End If
        If cuenta.Tables(0).Rows.Count = 0 Then
            db.Consulta("insert into config values('" & Replace(clave, "'", "''") & "','" & Replace(valor, "'", "''") & "')")
        Else
            db.Consulta("update config set valor='" & Replace(valor, "'", "''") & "' where clave='" & Replace(clave, "'", "''") & "'")
        End If
        db = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the list from every libsmstv.Ventanas entry. Each item is tagged with its idwindow
    ''' for the other handlers.
    ''' </summary>
    Private Sub loadperfiles()
        ListView1.Items.Clear()
        ' Clearing selects nothing, so the buttons that need a selection are turned off.
        ListView1_SelectedIndexChanged(ListView1, EventArgs.Empty)
        Dim colls As New libsmstv.Ventanas
        Dim w As libsmstv.Ventana
        For Each w In colls
            Dim lt, t As Object
            Dim icono As Integer
            lt = ListView1.Items.Add(w.DR("name"))
            t = w.DR("tipo")
            ' Icon pairs by tipo: 0 gives 0/1, 1 gives 2/3, 2 gives 4/5. The odd index of a pair
            ' marks a profile with MostrarTextos off, so tipo 1 switched off shows icon 3.
            Select Case t
                Case 0
                    icono = 0
                Case 1
                    icono = 2
                Case 2
                    icono = 4
            End Select
            If Not w.DR("MostrarTextos") Then
                icono += 1
            End If
            With lt
                .ImageIndex = icono
                .tag = w.DR("idwindow")
            End With
        Next
    End Sub

    ''' <summary>
    ''' Loads the windows table so that NewRow has its schema, then fills in defaults for every
    ''' column. Colours are stored as ARGB integers.
    ''' </summary>
    Private Sub crearPerfil(ByVal name As String)
        Dim db As New libsmstv.clsBBDD
        Dim ds As libsmstv.dataset2
        ds = db.Consulta("select * from windows")
        Dim Dr As DataRow = ds.Tables(0).NewRow
        With Dr
            ![name] = name
            !usersms = ""
            !PassSms = ""
            !TagSms = ""
            !PassSms = ""
            !MostrarTextos = 1
            !TextoDefault = ""
            !TextoLogo = ""
            !TextoPie = ""
            !Font = "Arial"
            !BackImage = ""
            !IniciarMensaje = "Dia"
            !TiempoMultimedia = "10"
            !Tipo = 0
            !FontSize = 23
            !FontSizeLogo = 22
            !FontSizePie = 12
            !FontColor = Color.White.ToArgb
            !FontColorLogo = Color.Green.ToArgb
            !BackColor1 = Color.DarkBlue.ToArgb
            !BackColor2 = Color.DarkBlue.ToArgb
            !AlignColor = 0
            !Height = 70
            !Width = 98
            !WidthText = 0
            !LeftText = 120
            !Delay = 5
            !MinPublicidad = 1
            !TiempoRefresco = 30
            !TiempoInactividad = 0
            !TiempoVueltaActividad = 1
            !VelocidadScroll = 6
            !HeightLogo = 60
            !SegDelayGancho = 90
            !PorcentGancho = 1
            !MinAntiguoMensaje = 20
            !BackColorAlternate = Color.DarkBlue.ToArgb
            !CabeceraBackColor = Color.Black.ToArgb
            !CabeceraAltura = 275
            !TiempoExposicion = 30
            !NumWindows = 5
        End With
        ' The row is added to the loaded table and passed to ds.DB.Actualizar(). The list is then
        ' reloaded so that the new profile appears.
        ds.Tables(0).Rows.Add(Dr)
        ds.DB.Actualizar()
        loadperfiles()
    End Sub


    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Unlike Aplicar, this saves and then closes the window.
        guardar()
        Close()
    End Sub

    ''' <summary>
    ''' Only sets the text box; the new path reaches the config file when guardar runs.
    ''' </summary>
    Private Sub bntBBDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntBBDD.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtBBDD.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Handles ListView1's Activo event with the same open-in-editor steps as toolbar button "3",
    ''' including the offer to save a different profile that is already open.
    ''' </summary>
    Private Sub ListView1_Activo(ByVal lt As System.Windows.Forms.ListViewItem) Handles ListView1.Activo
        If Panel2.Controls.Count > 0 Then
            If lt.Tag = CType(Panel2.Controls(0), usrWindow).idWindow Then
                Exit Sub
            Else
                If MsgBox("Tiene un perfil abierto." & vbNewLine & "¿Desea guardar los cambios realizados?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Información") = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    CType(Panel2.Controls(0), usrWindow).guardar()
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If
        Panel2.Controls.Clear()
        Dim u As New usrWindow
        u.Visible = False
        u.cargar(lt.Tag)
        Panel2.Controls.Add(u)
        u.BringToFront()
        u.Dock = DockStyle.Fill
        u.Visible = True
        loadperfiles()

    End Sub
End Class
