Imports System.Text.RegularExpressions
Imports libsmstv

''' <summary>
''' Each queue and setting on this form belongs to the window numbered idWindow, and every query and
''' loader below filters its rows by it.
''' </summary>
Public Class frmMain
    Public idWindow As Long = 1
    ''' <summary>
    ''' Set when the last gateway fetch returned Nothing and cleared by the next fetch that returns
    ''' a list. The paint handler of UsrTexto1 reads it to draw the red dot.
    ''' </summary>
    Private errorConexion As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Refrescar copies these settings from the window's row on every refresh. Delay,
    ''' TiempoRefresco and TiempoInactividad are read as seconds and MinPublicidad as minutes.
    ''' MinAntiguoMensaje is the number of already shown messages to reload.
    ''' </summary>
    Private Structure TConfiguracion
        Public UserSMS As String
        Public PassSMS As String
        Public TagSMS As String
        Public FontName As String
        Public FontSize As Integer
        Public FontIsBold As Boolean
        Public FontColor As System.Drawing.Color
        Public BackImage As String
        Public BackColor1 As System.Drawing.Color
        Public BackColor2 As System.Drawing.Color
        Public hayGanchos As Boolean
        Public hayFiltros As Boolean
        Public hayPublicidad As Boolean
        Public Delay As Long
        Public SegDelayGancho As Long
        Public porcentGancho As Integer
        Public MinAntiguoMensaje As Integer
        Public MinPublicidad As Integer
        Public AleatorioPublicidad As Boolean
        Public width As Integer
        Public leftText As Long
        Public textDefault As String
        Public textLogo As String
        Public TiempoRefresco As Integer
        Public TextPie As String
        Public FontColorLogo As Color
        Public FontSizePie As Integer
        Public FontSizeLogo As Integer
        Public TiempoInactividad As Integer
        Public TiempoVueltaActividad As Integer
        Public NoEnviarPendientes As Boolean
        Public verMovil, verFecha, HayMultimedia As Boolean
        Public TiempoMultimedia As Byte
        Public iniciarMensaje As String
    End Structure
    Private Configuracion As TConfiguracion
    ''' <summary>
    ''' Win32 ShowCursor keeps a display counter. Each call with False lowers it, each call with
    ''' True raises it, and the cursor is visible only while the counter is zero or more.
    ''' </summary>
    Private Declare Function ShowCursor Lib "user32" (ByVal bShow As Integer) As Integer
    ''' <summary>
    ''' Keys are filter patterns and values are their replacements. FiltrarMensaje applies them to
    ''' every shown message.
    ''' </summary>
    Dim Mensajes As New Hashtable
    Dim Filtros As New Hashtable
    ''' <summary>
    ''' These four sorted lists are queues. Each tick of tmPresentText takes the first key of one of
    ''' them, shows that entry and removes it. A queue found empty is rebuilt by its loader on a new
    ''' thread.
    ''' </summary>
    Dim MensajesFijos As New SortedList
    Dim MensajesDirectos As New SortedList
    Dim MensajesAntiguos As New SortedList
    Dim Publicidad As New SortedList
    ' Held by the queue loaders, which run on their own threads, and while a text is chosen, so a
    ' queue is never rebuilt while it is read.
    Private ReadOnly colas As New Object
    Dim Window As Ventana
    Dim msgServer As New clsGetSMS
    ''' <summary>
    ''' Highest gateway code known, passed to getSMS as the point to fetch after. Load seeds it from
    ''' the stored rows, and after that each non-empty batch replaces it with the code of its first
    ''' item.
    ''' </summary>
    Dim lastMessage As Long = 0
    Dim contadorMensajesFijos As Integer = 0
    Dim contadorMensajesAntiguos As Integer = 0
    Dim NPorcentGancho As Integer = 0
    ''' <summary>
    ''' Time the last advertisement was shown. A large enough backlog of direct messages also resets
    ''' it, which holds advertising back for another MinPublicidad minutes.
    ''' </summary>
    Dim FLastPublicidad As Date
    ''' <summary>
    ''' Time the last direct message was shown. The tick compares it with TiempoInactividad to hide
    ''' the text.
    ''' </summary>
    Dim fLastMensajeDirecto As Date
    ''' <summary>
    ''' Whether UsrTexto1 is shown on this tick. Inactivity clears it. It is set again by a backlog
    ''' of at least TiempoVueltaActividad rows, or on every tick when TiempoInactividad is 0.
    ''' </summary>
    Dim VerControl As Boolean
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load calls ShowCursor(False) twice, so two True calls are needed before the counter is
        ' back where it started.
        ShowCursor(False) 'lo mas importante

        Dim bd As New clsBBDD
        Dim ds As DataSet = bd.Consulta("select codsms from mensajes where idWindow=" & idWindow)
        If Not ds Is Nothing Then
            ' The highest gateway code stored; direct messages have code 0.
            For Each fila As DataRow In ds.Tables(0).Rows
                If CLng(fila(0)) > lastMessage Then lastMessage = CLng(fila(0))
            Next
        End If
        bd.Cerrar()
        bd = Nothing
        ShowCursor(False) 'lo mas importante
        ' Read before Refrescar, which starts the thread that loads pending messages.
        Configuracion.NoEnviarPendientes = New Ventana(idWindow).DR("NoEnviarPendientes")
        loadMensajesDirectosComprobar()
        Refrescar()
        FLastPublicidad = Now()
    End Sub
    ''' <summary>
    ''' When MostrarTextos is False, each tick forces VerControl off, so no queue is drawn.
    ''' </summary>
    Dim MostrarTextos As Boolean
    Public Sub Refrescar()
        ' A failing line, such as a missing column or a value that cannot be converted, is
        ' skipped. The field keeps its value from the previous refresh, and the remaining settings
        ' and queue reloads still run.
        On Error Resume Next
        Window = New Ventana(idWindow)
        Configuracion.UserSMS = Window.DR.Item("UserSMS")
        ' An empty stored password stays empty and is not passed to Decrypt.
        If Window.DR.Item("PassSMS") = "" Then
            Configuracion.PassSMS = ""
        Else
            Dim c As New clsCrypt(clsCrypt.Providers.RijndaelProvider)
            Configuracion.PassSMS = c.Decrypt(Window.DR.Item("PassSMS"), "<PASS_SMS_KEY>")
        End If

        Configuracion.TagSMS = Window.DR.Item("TagSMS")
        Configuracion.FontName = Window.DR.Item("Font")
        Configuracion.FontSize = Window.DR.Item("FontSize")
        Configuracion.FontIsBold = Window.DR.Item("FontIsBold")
        Configuracion.FontColor = System.Drawing.Color.FromArgb(Window.DR.Item("FontColor"))
        Configuracion.BackImage = Window.DR.Item("BackImage")
        Configuracion.BackColor1 = System.Drawing.Color.FromArgb(Window.DR.Item("BackColor1"))
        Configuracion.BackColor2 = System.Drawing.Color.FromArgb(Window.DR.Item("BackColor2"))
        Configuracion.Delay = Window.DR.Item("Delay")
        Configuracion.hayGanchos = Window.DR.Item("HayGanchos")
        Dim db As New clsBBDD
        Dim ds As DataSet = db.Consulta("select valor from  config where clave='HayFiltros'")
        ' The filters switch comes from the global config table, not the window row. Only the text
        ' "1" turns it on.
        Configuracion.hayFiltros = IIf(ds.Tables(0).Rows(0).Item(0) = "1", True, False)
        Configuracion.hayPublicidad = Window.DR.Item("HayPublicidad")
        Configuracion.SegDelayGancho = Window.DR.Item("SegDelayGancho")
        Configuracion.MinAntiguoMensaje = Window.DR.Item("MinAntiguoMensaje")
        Configuracion.MinPublicidad = Window.DR.Item("MinPublicidad")
        Configuracion.AleatorioPublicidad = Window.DR.Item("AleatorioPublicidad")
        Configuracion.porcentGancho = Window.DR.Item("porcentGancho")
        Configuracion.width = Window.DR.Item("width")
        Configuracion.leftText = Window.DR.Item("lefttext")
        Configuracion.textDefault = Window.DR.Item("textodefault")
        Configuracion.textLogo = Window.DR.Item("textologo")
        Configuracion.TiempoRefresco = Window.DR.Item("TiempoRefresco")
        Configuracion.TextPie = Window.DR.Item("textoPie")
        Configuracion.FontSizeLogo = Window.DR.Item("FontSizeLogo")
        Configuracion.FontSizePie = Window.DR.Item("FontSizePie")
        Configuracion.FontColorLogo = System.Drawing.Color.FromArgb(Window.DR.Item("FontColorLogo"))
        Configuracion.TiempoInactividad = Window.DR.Item("tiempoinactividad")
        Configuracion.TiempoVueltaActividad = Window.DR.Item("TiempoVueltaActividad")
        Configuracion.verFecha = Window.DR.Item("verfecha")
        Configuracion.verMovil = Window.DR.Item("vermovil")
        MostrarTextos = Window.DR.Item("MostrarTextos")
        Configuracion.NoEnviarPendientes = Window.DR.Item("NoEnviarPendientes")
        Configuracion.iniciarMensaje = Window.DR.Item("iniciarmensaje")
        Configuracion.TiempoMultimedia = Window.DR.Item("tiempomultimedia")
        ' Configuracion.HayMultimedia starts as False. A first refresh with multimedia on
        ' therefore loads the viewer, and later refreshes with an unchanged flag do not reload it.
        Dim recargarvisor As Boolean = Configuracion.HayMultimedia <> Window.DR.Item("haymultimedia")
        Configuracion.HayMultimedia = Window.DR.Item("haymultimedia")
        If recargarvisor Then loadMultimedia()
        ' The refresh period is at least 15 seconds. For example, TiempoRefresco 5 gives 5000 ms,
        ' which is raised to 15000.
        Timer1.Interval = 1000 * Configuracion.TiempoRefresco
        If Timer1.Interval < 15000 Then Timer1.Interval = 15000
        ' This starts the display rotation; Load reaches it through Refrescar.
        tmPresentText.Enabled = True
        loadFiltros()
        loadMensajesFijos()
        loadPublicidad()
        loadMensajesAntiguos()
        Dibujar()
        ' The fetch thread re-enables Timer1 only when it finishes. Timer1's handler disables the
        ' timer and calls Refrescar again, so a new fetch never starts while one is running. Each
        ' cycle is the fetch time plus the interval.
        Dim threfrescarColas As New Threading.Thread(AddressOf refrescarColas)
        threfrescarColas.Start()
    End Sub
    Private Sub loadMultimedia()
        If Configuracion.HayMultimedia Then
            UsrVisorMultimedia1._idWindow = idWindow
            UsrVisorMultimedia1.Visible = True
            UsrVisorMultimedia1.TiempoImagen = Configuracion.TiempoMultimedia
            UsrVisorMultimedia1.Cargar(Configuracion.TiempoMultimedia)
        End If
    End Sub
    ''' <summary>
    ''' The table is rebuilt from scratch each time and stays empty while filters are off. A
    ''' duplicate pattern or a bad row is dropped by the empty Catch. The function returns no value.
    ''' </summary>
    Public Function loadFiltros()
        Filtros = New Hashtable
        If Configuracion.hayFiltros Then
            Dim itemFiltro As Filtro, listaFiltros As New libsmstv.Filtros
            For Each itemFiltro In listaFiltros
                Try
                    Filtros.Add(CStr(itemFiltro.DR.Item("filtro")), itemFiltro.DR.Item("sustituir"))
                Catch
                End Try
            Next
        End If
    End Function
    Public Sub loadMensajesFijos()
        SyncLock colas
            ' A new list replaces the old one inside the lock. Hooks are keyed by their id as
            ' text, so the list orders them as strings: "10" comes before "9".
            MensajesFijos = New SortedList
            If Configuracion.hayGanchos Then
                Dim unGancho As Gancho
                Dim listaGanchos As New Ganchos(idWindow)
                For Each unGancho In listaGanchos
                    MensajesFijos.Add(CStr(unGancho.DR.Item("idgancho")), unGancho)
                Next
            End If
        End SyncLock
    End Sub
    Public Sub loadMensajesDirectos()
        SyncLock colas
            MensajesDirectos = New SortedList
            Dim db As New clsBBDD
            ' This takes only this window's rows not yet shown, leaving out numbers in listanegra.
            Dim ds As DataSet = db.Consulta("Select * from mensajes where idwindow= " & idWindow & " and movil Not in (select movil from listanegra) AND aparecido=false order by codsms")
            If ds Is Nothing Then Exit Sub
            ' A backlog of at least TiempoVueltaActividad rows turns the display back on and
            ' restarts the advertising wait. If that setting is 0, every call does this, even with
            ' no rows.
            If ds.Tables(0).Rows.Count >= Configuracion.TiempoVueltaActividad Then
                FLastPublicidad = Now
                VerControl = True
            End If
            Dim dr As DataRow, m As Mensaje
            For Each dr In ds.Tables(0).Rows
                m = New Mensaje
                m.codigo = dr("codsms")
                m.mensaje = dr("mensaje")
                m.movil = dr("movil")
                m.fecha = dr("fecha")
                m.id = dr("idmensaje")
                ' Direct messages have code 0, so they are keyed by their negated id, for example
                ' id 5 becomes "-5". Gateway messages use their code. A duplicate key is dropped
                ' by the empty Catch.
                If CDbl(m.codigo) = 0 Then
                    Try
                        'mensaje directo
                        MensajesDirectos.Add(CStr(CDbl(m.id) * -1), m)
                    Catch
                    End Try
                Else
                    Try
                        MensajesDirectos.Add(m.codigo, m)
                    Catch
                    End Try
                End If
            Next
        End SyncLock
    End Sub
    Public Sub loadMensajesDirectosComprobar()
        Dim db As New clsBBDD
        ' This uses the same filter as loadMensajesDirectos, but it runs once at load, before the
        ' first queue load.
        Dim ds As dataset2 = db.Consulta("Select * from mensajes where idwindow= " & idWindow & " and aparecido=false AND movil Not in (select movil from listanegra) order by codsms")
        If ds Is Nothing Then Exit Sub
        ' When pending rows exist and NoEnviarPendientes is False, they are left pending to be
        ' shown. Otherwise every row is marked as shown with the current send time and saved, so
        ' the backlog is never displayed.
        If ds.Tables(0).Rows.Count > 0 Then
            If Not Configuracion.NoEnviarPendientes Then
                Exit Sub
            End If
        End If
        Dim dr As DataRow
        For Each dr In ds.Tables(0).Rows
            dr("aparecido") = True
            dr("fechaenvio") = Now
        Next
        ds.DB.Actualizar()

    End Sub
    Public Sub loadMensajesAntiguos()
        SyncLock colas
            MensajesAntiguos = New SortedList
            Dim db As New clsBBDD
            ' This fetches the MinAntiguoMensaje most recent rows that were already shown, newest
            ' code first.
            Dim ds As DataSet = db.Consulta("Select top " & Configuracion.MinAntiguoMensaje & " * from mensajes where idwindow= " & _
                                              idWindow & " and " & _
                                              "aparecido=true AND movil Not in (select movil from listanegra)" & _
                                              " order by codsms desc")
            If ds Is Nothing Then Exit Sub
            Dim dr As DataRow, m As Mensaje
            For Each dr In ds.Tables(0).Rows
                m = New Mensaje
                m.codigo = dr("codsms")
                m.mensaje = dr("mensaje")
                m.movil = dr("movil")
                m.fecha = dr("fecha")
                m.id = dr("idmensaje")
                ' Old direct messages are keyed by their plain id, unlike in the direct queue. The
                ' sorted list then reorders every entry by key, so display order follows the keys,
                ' not the query's descending order.
                If CDbl(m.codigo) = 0 Then
                    Try
                        'mensaje directo
                        MensajesAntiguos.Add(m.id, m)
                    Catch
                    End Try
                Else
                    Try
                        MensajesAntiguos.Add(m.codigo, m)
                    Catch
                    End Try
                End If
            Next
        End SyncLock
    End Sub
    Public Sub loadMensajesServer()
        ' Up to 10 messages after lastMessage are requested with the window's gateway credentials,
        ' tag and iniciarMensaje.
        Dim m As Mensaje, recibidos As libsmstv.Mensajes = msgServer.getSMS(Configuracion.UserSMS, Configuracion.PassSMS, Configuracion.TagSMS, lastMessage, 10, Configuracion.iniciarMensaje)
        ' A Nothing result counts as a connection failure. Refresh repaints UsrTexto1 so its paint
        ' handler can show the red dot.
        If recibidos Is Nothing Then
            errorConexion = True
            Me.UsrTexto1.Refresh()
            Exit Sub
        End If
        errorConexion = False
        Me.UsrTexto1.Refresh()

        If recibidos.Count > 0 Then
            ' lastMessage takes the code of the first item in the batch.
            lastMessage = CLng(recibidos.Item(0).codigo)
            For Each m In recibidos
                Dim db As New clsBBDD
                Dim m2 As New clsMensajeServer(0)
                'esto es para evitar que vuelvan a aparecer
                Dim ds3 As DataSet = db.Consulta("select count(codsms) from mensajes where codsms=""" & Replace(m.codigo, """", """""") & """")
                If ds3 IsNot Nothing AndAlso ds3.Tables(0).Rows(0).Item(0) = 0 Then
                    m2.DR("idwindow") = idWindow
                    m2.DR("codsms") = m.codigo
                    m2.DR("mensaje") = m.mensaje
                    m2.DR("movil") = m.movil
                    m2.DR("fecha") = Now
                    m2.update()
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' This first removes phone numbers other than the sender's and then applies every pattern in
    ''' Filtros. Only the part of telefono from its fifth character on counts as the sender.
    ''' </summary>
    Private Function FiltrarMensaje(ByVal mensaje As String, ByVal telefono As String) As String
        Dim tmp As String, m As System.Text.RegularExpressions.Match, r As System.Text.RegularExpressions.Regex, ms As MatchCollection
        ' The padding spaces let the scans see the text's edges; the final Trim removes them.
        tmp = " " & mensaje & " "
        'quitamos todos los telefonos menos el emisor
        r = New Regex("[9|8|6]([0-9]){8}", RegexOptions.IgnoreCase)
        ms = r.Matches(tmp)
        If ms.Count > 0 Then
            For Each m In ms
                If m.Result("$0") <> Mid(telefono, 5) Then
                    tmp = Replace(tmp, m.Result("$0"), "")
                End If
            Next
        End If
        ' Second pass: starting at the first 9, 8 or 6 left in the text, this pass collects that
        ' digit and every digit after it, even when spaces split them, with their positions in
        ' loc.
        r = New Regex("[9|8|6]", RegexOptions.IgnoreCase)
        ms = r.Matches(tmp)
        Dim i1, i2 As Integer
        Dim org As Match
        Dim o1, loc As String
        If ms.Count > 0 Then
            org = ms.Item(0)
            i1 = 0
            i2 = 0
            o1 = org.Result("$0")
            loc = org.Index & "|"
            ' Mid counts from 1: the scan starts after the first digit and keeps 0-based positions,
            ' as Remove takes them.
            For i1 = org.Index + 2 To tmp.Length
                If Mid(tmp, i1, 1) Like "[0-9]" Then
                    o1 = o1 & Mid(tmp, i1, 1)
                    loc = loc & (i1 - 1) & "|"
                End If
            Next
            ' For example, with mensaje "61234 5678" the padded text is " 61234 5678 ". o1 becomes
            ' "612345678" (9 digits), loc becomes "1|2|3|4|5|7|8|9|10", and all those digits are
            ' removed, leaving an empty result after Trim.
            If o1.Length > 7 Then
                If o1 <> Mid(telefono, 5) Then
                    Dim h As Double
                    Dim s() As String = Split(loc, "|"), s2 As String
                    For Each s2 In s
                        If s2 <> "" Then
                            On Error Resume Next
                            ' Each removal shifts later characters one place left, so h, the count
                            ' already removed, is subtracted from every later position: positions
                            ' 1,2,3,4,5,7 are removed at 1,1,1,1,1,2.
                            tmp = tmp.Remove(CDbl(s2) - h, 1)
                            h = h + 1
                            On Error GoTo 0
                        End If
                    Next
                End If
            End If
        End If
        Dim i As String
        ' Each filter key is used as a case-insensitive regular expression. A pattern that throws
        ' leaves tmp unchanged for that key.
        For Each i In Filtros.Keys
            On Error Resume Next
            tmp = System.Text.RegularExpressions.Regex.Replace(tmp, i, Filtros.Item(i), RegexOptions.IgnoreCase)
            On Error GoTo 0
        Next
        Return tmp.Trim
    End Function
    Private Function FiltrarMensaje_old(ByVal mensaje As String, ByVal telefono As String) As String
        Dim tmp As String, m As System.Text.RegularExpressions.Match, r As System.Text.RegularExpressions.Regex, ms As MatchCollection
        tmp = " " & mensaje & " "
        'quitamos todos los telefonos menos el emisor
        r = New Regex("[9|8|6]([0-9]){8}", RegexOptions.IgnoreCase)
        ms = r.Matches(tmp)
        If ms.Count > 0 Then
            For Each m In ms
                If m.Result("$0") <> Mid(telefono, 5) Then
                    tmp = Replace(tmp, m.Result("$0"), "")
                End If
            Next
        End If
        r = New Regex("[9|8|6]", RegexOptions.IgnoreCase)
        ms = r.Matches(tmp)
        Dim i1, i2 As Integer
        Dim org As Match
        Dim o1, loc As String
        If ms.Count > 0 Then
            org = ms.Item(0)
            i1 = 0
            i2 = 0
            o1 = org.Result("$0")
            loc = org.Index & "|"
            For i1 = org.Index + 1 To tmp.Length
                If Mid(tmp, i1, 1) Like "[0-9]" Then
                    o1 = o1 & Mid(tmp, i1, 1)
                    loc = loc & i1 & "|"
                End If
            Next
            If o1.Length > 7 Then
                If o1 <> Mid(telefono, 5) Then
                    Dim h As Double
                    Dim s() As String = Split(loc, "|"), s2 As String
                    For Each s2 In s
                        If s2 <> "" Then
                            On Error Resume Next
                            tmp = tmp.Remove(CDbl(s2) - h, 1)
                            h = h + 1
                            On Error GoTo 0
                        End If
                    Next
                End If
            End If
        End If
        Dim i As String
        For Each i In Filtros.Keys
            If i.EndsWith("*") Then
                r = New Regex("[\W|\d]" & i, RegexOptions.IgnoreCase)
            Else
                r = New Regex("[\W|\d]" & i & "[\W|\d]", RegexOptions.IgnoreCase)
            End If
            ms = r.Matches(tmp)
            If ms.Count > 0 Then
                org = ms.Item(0)
                If i.EndsWith("*") Then
                    tmp = Replace(tmp, Mid(org.Result("$0"), 2, org.Result("$0").Length - 1), Filtros.Item(i))
                Else
                    tmp = Replace(tmp, Mid(org.Result("$0"), 2, org.Result("$0").Length - 2), Filtros.Item(i))
                End If
            End If
        Next
        Return tmp.Trim
    End Function
    Public Sub loadPublicidad()
        SyncLock colas
            Publicidad = New SortedList
            If Configuracion.hayPublicidad Then
                Dim anuncio As libsmstv.publicidad, anuncios As New publicidads(idWindow)
                For Each anuncio In anuncios
                    Publicidad.Add(CStr(anuncio.DR.Item("idPublicidad")), anuncio)
                Next
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' All display settings travel with each call. Bold is passed when FontIsBold is set, otherwise
    ''' Nothing.
    ''' </summary>
    Private Sub mostrar(ByVal texto As String)
        Me.UsrTexto1.mostrar(texto, Configuracion.FontSize, Configuracion.FontName, Configuracion.FontColor, IIf(Configuracion.FontIsBold, Drawing.FontStyle.Bold, Nothing), Configuracion.BackImage, Configuracion.BackColor1, Configuracion.BackColor2, 0, Configuracion.leftText, Configuracion.textLogo, Configuracion.TextPie, Configuracion.FontSizeLogo, Configuracion.FontSizePie, Configuracion.FontColorLogo)
    End Sub
    ''' <summary>
    ''' The advertisement value goes in the picture argument, and the text argument is empty.
    ''' </summary>
    Private Sub mostrarPublicidad(ByVal texto As String)
        Me.UsrTexto1.mostrarPicture("", Configuracion.FontSize, Configuracion.FontName, Configuracion.FontColor, IIf(Configuracion.FontIsBold, Drawing.FontStyle.Bold, Nothing), texto, Configuracion.BackColor1, Configuracion.BackColor2, 0, Configuracion.leftText, Configuracion.textLogo, Configuracion.TextPie, Configuracion.FontSizeLogo, Configuracion.FontSizePie, Configuracion.FontColorLogo)
    End Sub
    Private Function Dibujar()
        ' width is a percentage of the form, centred. For example, width 80 on a 1000-pixel form
        ' gives w = 800 and Left = 100.
        Dim w As Integer = Configuracion.width * Width / 100
        Me.UsrTexto1.Left = (Me.Width - w) / 2
        Me.UsrTexto1.Width = w
        mostrar(Configuracion.textDefault)

    End Function
    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        Timer1.Enabled = False
        ' On the form's thread, as Refrescar sets its controls; refrescarColas still fetches on its own.
        Refrescar()
    End Sub
    ''' <summary>
    ''' This runs on its own thread, started by each Refrescar.
    ''' </summary>
    Private Sub refrescarColas()
        loadMensajesServer()
        loadMensajesDirectos()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Each tick disables the timer, shows at most one item and re-enables it. Priority goes to an
    ''' advertisement once its wait has passed, then a direct message, then a hook or an old
    ''' message, and finally the default text. The lock keeps loaders from replacing a queue
    ''' mid-read.
    ''' </summary>
    Private Sub tmPresentText_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmPresentText.Elapsed
        SyncLock colas
            Application.DoEvents()
            tmPresentText.Enabled = False
            tmPresentText.Interval = (1000 * Configuracion.Delay)
            ' A TiempoInactividad of 0 means the text is never hidden for inactivity.
            If Configuracion.TiempoInactividad = 0 Then VerControl = True
            VerControl = VerControl And MostrarTextos
            Me.UsrTexto1.Visible = VerControl
            If Publicidad.Count > 0 And VerControl Then
                ' DateDiff counts minute boundaries crossed. With MinPublicidad 5, six boundaries
                ' must pass, so 10:00:59 to 10:06:00 qualifies.
                If DateDiff(DateInterval.Minute, FLastPublicidad, Now) > Configuracion.MinPublicidad Then
                    FLastPublicidad = Now
                    Dim i As String
                    Dim p As libsmstv.publicidad
                    ' Only the first key is shown: it is removed, its own delay replaces the
                    ' default interval when positive, and the tick ends.
                    For Each i In Publicidad.Keys
                        p = Publicidad.Item(i)
                        mostrarPublicidad(p.DR.Item("publicidad"))
                        If p.DR.Item("delay") > 0 Then
                            tmPresentText.Interval = 1000 * p.DR.Item("delay")
                        End If
                        Publicidad.Remove(i)
                        tmPresentText.Enabled = True
                        Exit Sub
                    Next
                End If
            Else
                ' When the queue is empty or the text is hidden, advertising is reloaded on a
                ' thread. That thread waits for the lock until this tick ends.
                Dim h As New Threading.Thread(AddressOf loadPublicidad)
                h.Start()
            End If
            If MensajesDirectos.Count > 0 And VerControl Then
                Dim i As String
                Dim m As Mensaje
                For Each i In MensajesDirectos.Keys
                    m = MensajesDirectos.Item(i)
                    Dim db As New clsBBDD
                    'esto es  para evitar que vuelvan a aparecer
                    Dim ds3 As dataset2 = db.Consulta("select * from mensajes where idmensaje=" & m.id)
                    ' The row is marked as shown and saved before it is drawn, so a later reload
                    ' does not queue it again.
                    ds3.Tables(0).Rows(0)("aparecido") = True
                    ds3.Tables(0).Rows(0)("fechaenvio") = Now
                    'todo bien pues guardamos el resto de datos
                    ds3.DB.Actualizar()
                    Dim str As String = ""
                    ' The prefix reads fecha, then movil, then the text, for example "date -
                    ' number - text".
                    If Configuracion.verMovil Then str = m.movil & " - "
                    If Configuracion.verFecha Then str = m.fecha & " - " & str
                    ' The fixed second argument stands in for the sender. From its fifth character
                    ' it is eleven characters long, so no nine-digit match equals it, and every
                    ' such number in a direct message is removed.
                    mostrar(str & FiltrarMensaje(m.mensaje, "999666555544433"))
                    m = Nothing
                    MensajesDirectos.Remove(i)
                    tmPresentText.Enabled = True
                    fLastMensajeDirecto = Now
                    Exit Sub
                Next
            Else
                ' Once no direct message has been shown for more than TiempoInactividad seconds,
                ' the text is hidden until a backlog or the setting turns it back on.
                If DateDiff(DateInterval.Second, fLastMensajeDirecto, Now) > Configuracion.TiempoInactividad And Configuracion.TiempoInactividad > 0 Then
                    Me.UsrTexto1.Visible = False
                    VerControl = False
                End If
                'EN ULTIMO CASO SI HUBIERA ALGUNO YA QUE PUEDE SER UNO AUN NO ENVIADO
                Dim db As New clsBBDD
                ' This query does not filter by window, so pending rows of any window trigger a
                ' reload of this window's direct queue.
                Dim ds3 As dataset2 = db.Consulta("Select * from mensajes where aparecido=false order by codsms")
                If ds3 Is Nothing Then Exit Sub
                If ds3.Tables(0).Rows.Count > 0 Then

                    ' loadMensajesDirectos takes the colas lock again on this same thread, which
                    ' SyncLock allows.
                    loadMensajesDirectos()
                End If
            End If
            If DebeAparecerGancho() And VerControl Then
                'aqui miramos a ver si tenemos gancho
                If MensajesFijos.Count > 0 Then
                    Dim i As String
                    Dim h As Gancho
                    For Each i In MensajesFijos.Keys
                        ' The hook is re-read by its id, so its current text and delay are used
                        ' rather than the object stored at load.
                        h = New Gancho(CLng(i))
                        If h.DR.Item("delay") > 0 Then
                            tmPresentText.Interval = 1000 * h.DR.Item("delay")
                        End If
                        mostrar(h.DR.Item("mensaje"))
                        h = Nothing
                        MensajesFijos.Remove(i)
                        tmPresentText.Enabled = True
                        Exit Sub
                    Next
                Else
                    contadorMensajesFijos += 1
                    Dim h As New Threading.Thread(AddressOf loadMensajesFijos)
                    h.Start()
                End If
            Else
                ' The same rotation applies to already shown messages, filtered with the message's
                ' own number as the sender.
                If (MensajesAntiguos.Count > 0 And VerControl) Then
                    Dim i As String, m As Mensaje
                    For Each i In MensajesAntiguos.Keys
                        m = MensajesAntiguos.Item(i)
                        Dim str As String = ""
                        If Configuracion.verMovil Then str = m.movil & " - " & str
                        If Configuracion.verFecha Then str = m.fecha & " - " & str
                        mostrar(str & FiltrarMensaje(m.mensaje, m.movil))
                        m = Nothing
                        MensajesAntiguos.Remove(i)
                        tmPresentText.Enabled = True
                        Exit Sub
                    Next
                Else
                    contadorMensajesAntiguos += 1
                    Dim h As New Threading.Thread(AddressOf loadMensajesAntiguos)

                    h.Start()
                End If
            End If

            ' This is reached only when no queue supplied an item on this tick.
            If VerControl Then mostrar(Configuracion.textDefault)

            tmPresentText.Enabled = True
        End SyncLock
    End Sub
    ''' <summary>
    ''' porcentGancho 0 always chooses a hook and 2 never does. 1 alternates true and false when
    ''' hooks are enabled. Any other value returns False.
    ''' </summary>
    Private Function DebeAparecerGancho() As Boolean
        If Configuracion.porcentGancho = 2 Then Return False
        If Configuracion.porcentGancho = 0 Then Return True
        If Configuracion.porcentGancho = 1 Then
            If Configuracion.hayGanchos Then
                If NPorcentGancho = 0 Then
                    NPorcentGancho += 1
                    Return True
                Else
                    NPorcentGancho = 0
                    Return False
                End If
            Else
                Return False
            End If
        End If
    End Function

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This raises the cursor counter once when the form closes.
        ShowCursor(True) 'lo mas importante
    End Sub

    Private Sub UsrTexto1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles UsrTexto1.Paint
        ' While the last fetch failed, a 20-pixel red circle is drawn at the control's top-left
        ' corner.
        If errorConexion Then
            e.Graphics.FillEllipse(New Drawing.SolidBrush(Drawing.Color.Red), 0, 0, 20, 20)
        End If
    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 closes the form. When more than one window exists, it also shows the cursor and calls
        ' ReAbrir.
        If e.KeyCode = Keys.F3 Then
            Dim vs As New Ventanas
            If vs.Count = 1 Then
                Me.Close()
            Else
                Me.Close()
                ShowCursor(True)
                ReAbrir()
            End If
        End If
    End Sub
End Class
