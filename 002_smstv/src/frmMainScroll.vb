' Runs a full-screen vertical scroller that shows SMS text, advertising and ganchos. Settings are
' copied into Configuracion, server messages are stored in the database, and several in-memory
' queues are rebuilt from the database on background threads. On each Scroll tick, mover lifts
' every text control one pixel. Whenever the newest item's bottom enters Panel1, mostrarSiguiente
' picks one item by priority and mostrar appends it below. Timer1 drives Refrescar, which
' reapplies settings and starts refrescarColas off the form thread; queue loaders and
' mostrarSiguiente share the colas lock.
Imports System.Text.RegularExpressions
Imports libsmstv

Public Class frmMainScroll

    ''' <summary>
    ''' Designer setup has to run first, because Load and Refrescar immediately use Panel1, Panel2,
    ''' Panel3 and both timers.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Y position inside Panel1 of the bottom edge of the newest text. mover lowers it by one with
    ''' the controls, so it stays aligned with what is on screen, and mostrar places the next text
    ''' relative to it.
    ''' </summary>
    Private PosUltimoTexto As Long
    ''' <summary>
    ''' Set by loadMensajesServer when getSMS returns Nothing; while True, Panel2_Paint draws a red
    ''' dot in the logo panel's lower right corner.
    ''' </summary>
    Private errorConexion As Boolean
    ''' <summary>
    ''' Win32 keeps a cursor display counter: 0 lowers it and any nonzero value, here -1, raises it,
    ''' so the calls in Load and Closing balance each other.
    ''' </summary>
    Private Declare Function ShowCursor Lib "user32" (ByVal bShow As Integer) As Integer

    ''' <summary>
    ''' Holds every setting read from Ventana(1); Refrescar overwrites the fields on each refresh,
    ''' and the rest of the form reads only these copies.
    ''' </summary>
    Private Structure TConfiguracion
        Dim UserSMS As String
        Dim PassSMS As String
        Dim TagSMS As String
        Dim FontName As String
        Dim FontSize As Integer
        Dim FontIsBold As Boolean
        Dim FontColor As Color
        Dim BackImage As String
        Dim BackColor1 As Color
        Dim BackColor2 As Color
        Dim hayGanchos As Boolean
        Dim hayFiltros As Boolean
        Dim hayPublicidad As Boolean
        Dim Delay As Long
        Dim SegDelayGancho As Long
        ''' <summary>
        ''' DebeAparecerGancho reads this as a mode: 0 means always, 1 means every other call (only
        ''' with hayGanchos), 2 means never; any other value yields False.
        ''' </summary>
        Dim porcentGancho As Integer
        ''' <summary>
        ''' Goes straight into the TOP clause of loadMensajesAntiguos, so it caps how many
        ''' already-shown messages are reused as filler.
        ''' </summary>
        Dim MinAntiguoMensaje As Integer
        ''' <summary>
        ''' Minutes that must pass after FLastPublicidad before mostrarSiguiente shows the next ad.
        ''' </summary>
        Dim MinPublicidad As Integer
        Dim AleatorioPublicidad As Boolean
        ''' <summary>
        ''' Percentage of Panel1's width given to each text, centred; for example 80 on a 1000-pixel
        ''' panel gives 800 pixels at Left 100.
        ''' </summary>
        Dim width As Integer
        Dim leftText As Long
        Dim textDefault As String
        Dim textLogo As String
        ''' <summary>
        ''' Seconds; Refrescar multiplies by 1000 for Timer1, so 30 gives a 30000 ms refresh.
        ''' </summary>
        Dim TiempoRefresco As Integer
        Dim TextPie As String
        Dim FontColorLogo As Color
        Dim FontSizePie As Integer
        Dim FontSizeLogo As Integer
        ''' <summary>
        ''' Seconds without a direct message after which mostrarSiguiente clears VerControl; 0 keeps
        ''' VerControl on.
        ''' </summary>
        Dim TiempoInactividad As Integer
        ''' <summary>
        ''' Pending-row count at or above which loadMensajesDirectos switches VerControl back on and
        ''' restarts the ad interval.
        ''' </summary>
        Dim TiempoVueltaActividad As Integer
        Dim NoEnviarPendientes As Boolean

        ''' <summary>
        ''' Height of each text control, and also the gap mostrar leaves after the previous text
        ''' when that text is still below the panel.
        ''' </summary>
        Dim Altura As Long
        ''' <summary>
        ''' Scroll.Interval is 5 times this in milliseconds, so 4 moves text one pixel every 20 ms;
        ''' larger values scroll slower.
        ''' </summary>
        Dim Velocidad As Byte
        Dim AlturaLogo As Long
        Dim IsAlternate As Boolean
        Dim backColorAlternate As Color
        Dim CabeceraBackColor As Color
        Dim CabeceraAltura As Integer
        Dim verFecha As Boolean
        Dim verMovil As Boolean
        Dim HayMultimedia As Boolean
        Dim TiempoMultimedia As Byte
    End Structure

    Private Configuracion As TConfiguracion
    Private Mensajes As New Hashtable
    ''' <summary>
    ''' Keys are regular-expression patterns and values are their replacement text, both applied by
    ''' FiltrarMensaje.
    ''' </summary>
    Private Filtros As New Hashtable
    ''' <summary>
    ''' Keyed by idgancho as a string; SortedList keeps keys in ascending order, and
    ''' mostrarSiguiente always takes the first key.
    ''' </summary>
    Private MensajesFijos As New SortedList
    ''' <summary>
    ''' Keyed by codsms, or by the negated idmensaje when codsms is 0, so rows with and without a
    ''' server code cannot collide.
    ''' </summary>
    Private MensajesDirectos As New SortedList
    Private MensajesAntiguos As New SortedList
    Private Publicidad As New SortedList
    ' Held by the queue loaders, which run on their own threads, and while mostrarSiguiente reads
    ' the queues, so a queue is never rebuilt while it is read.
    Private ReadOnly colas As New Object
    ''' <summary>
    ''' Ventana(1) as loaded by the last Refrescar; loadMensajesServer also reads IniciarMensaje
    ''' from it.
    ''' </summary>
    Private Window As Ventana
    Private msgServer As New clsGetSMS
    ''' <summary>
    ''' Code of the first message in the last non-empty server batch, passed back to getSMS on the
    ''' next fetch.
    ''' </summary>
    Private lastMessage As Long = 0
    ''' <summary>
    ''' Incremented each time mostrarSiguiente starts a gancho reload; contadorMensajesAntiguos does
    ''' the same for old-message reloads.
    ''' </summary>
    Private contadorMensajesFijos As Integer = 0
    Private contadorMensajesAntiguos As Integer = 0
    ''' <summary>
    ''' Toggles between 0 and 1 so that porcentGancho mode 1 alternates True and False.
    ''' </summary>
    Private NPorcentGancho As Integer = 0
    ''' <summary>
    ''' Reset when an ad is shown and also by loadMensajesDirectos when the backlog is large, which
    ''' postpones the next ad.
    ''' </summary>
    Private FLastPublicidad As Date
    ''' <summary>
    ''' Starts at the Date default, so the first inactivity check sees a very large gap and clears
    ''' VerControl when TiempoInactividad is above 0.
    ''' </summary>
    Private fLastMensajeDirecto As Date
    ''' <summary>
    ''' Master gate: while False, mostrarSiguiente shows nothing and only schedules reloads. It is
    ''' combined with MostrarTextos on every call.
    ''' </summary>
    Private VerControl As Boolean
    Private MostrarTextos As Boolean


    Private Sub frmMainScroll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hides the mouse pointer for the life of the form; Closing shows it again.
        ShowCursor(0)
        ' Read before Refrescar, which fills the rest of Configuracion.
        Configuracion.NoEnviarPendientes = New Ventana(1).DR("NoEnviarPendientes")
        ' Must run before any queue is built, so that any pending rows it marks as shown never
        ' enter MensajesDirectos.
        loadMensajesDirectosComprobar()
        ' These loaders run before Refrescar has filled Configuracion, so the flags are False here
        ' and the lists start empty. mostrarSiguiente reloads them later on background threads.
        loadMensajesFijos()
        loadPublicidad()
        loadMensajesAntiguos()
        Me.Refrescar()
        ' Starts the advertising interval now, so the first ad waits MinPublicidad minutes instead
        ' of appearing immediately.
        Me.FLastPublicidad = Now
        ' Places the first item; PosUltimoTexto is still 0 here, so mostrar puts it at Panel1's
        ' bottom edge. After that, mover calls mostrarSiguiente.
        Me.mostrarSiguiente()
    End Sub

#Region " Configuración "

    ''' <summary>
    ''' Copies all settings from a fresh Ventana(1) into Configuracion, applies timer intervals,
    ''' colours and panel sizes, then starts refrescarColas on its own thread.
    ''' </summary>
    Public Sub Refrescar()
        ' A failing read or conversion skips only that statement, so the affected field keeps its
        ' previous value rather than stopping the refresh.
        On Error Resume Next
        Me.Window = New Ventana(1)
        Me.Configuracion.UserSMS = Me.Window.DR("UserSMS")
        ' An empty stored value stays empty; any other value is decrypted with clsCrypt's DES
        ' provider before use.
        If Me.Window.DR("PassSMS") = "" Then
            Me.Configuracion.PassSMS = ""
        Else
            Dim _clsCrypt As New clsCrypt(clsCrypt.Providers.DES)
            Me.Configuracion.PassSMS = _clsCrypt.Decrypt(Me.Window.DR("PassSMS"), "CLAVE_DESCIFRADO")
        End If
        Me.Configuracion.TagSMS = Me.Window.DR("TagSMS")
        Me.Configuracion.FontName = Me.Window.DR("Font")
        Me.Configuracion.FontSize = Me.Window.DR("FontSize")
        Me.Configuracion.FontIsBold = Me.Window.DR("FontIsBold")
        ' Colours are stored as packed ARGB integers and turned into Color values with
        ' Color.FromArgb.
        Me.Configuracion.FontColor = Color.FromArgb(Me.Window.DR("FontColor"))
        Me.Configuracion.BackImage = Me.Window.DR("BackImage")
        Me.Configuracion.BackColor1 = Color.FromArgb(Me.Window.DR("BackColor1"))
        Me.Configuracion.BackColor2 = Color.FromArgb(Me.Window.DR("BackColor2"))
        Me.Configuracion.Delay = Me.Window.DR("Delay")

        Me.Configuracion.hayGanchos = Me.Window.DR("HayGanchos")
        Me.Configuracion.hayFiltros = Me.Window.DR("HayFiltros")
        Me.Configuracion.hayPublicidad = Me.Window.DR("HayPublicidad")
        Me.Configuracion.SegDelayGancho = Me.Window.DR("SegDelayGancho")
        Me.Configuracion.MinAntiguoMensaje = Me.Window.DR("MinAntiguoMensaje")
        Me.Configuracion.MinPublicidad = Me.Window.DR("MinPublicidad")
        Me.Configuracion.AleatorioPublicidad = Me.Window.DR("AleatorioPublicidad")
        Me.Configuracion.porcentGancho = Me.Window.DR("porcentGancho")
        Me.Configuracion.width = Me.Window.DR("width")
        Me.Configuracion.leftText = Me.Window.DR("lefttext")
        Me.Configuracion.textDefault = Me.Window.DR("textodefault")
        Me.Configuracion.textLogo = Me.Window.DR("textologo")
        Me.Configuracion.TiempoRefresco = Me.Window.DR("TiempoRefresco")
        Me.Configuracion.TextPie = Me.Window.DR("textoPie")
        Me.Configuracion.FontSizeLogo = Me.Window.DR("FontSizeLogo")
        Me.Configuracion.FontSizePie = Me.Window.DR("FontSizePie")
        Me.Configuracion.FontColorLogo = Color.FromArgb(Me.Window.DR("FontColorLogo"))
        Me.Configuracion.TiempoInactividad = Me.Window.DR("tiempoinactividad")
        Me.Configuracion.TiempoVueltaActividad = Me.Window.DR("TiempoVueltaActividad")
        Me.MostrarTextos = Me.Window.DR("MostrarTextos")
        Me.Configuracion.NoEnviarPendientes = Me.Window.DR("NoEnviarPendientes")

        Me.Configuracion.Altura = Me.Window.DR("Height")
        Me.Configuracion.Velocidad = Me.Window.DR("VelocidadScroll")
        Me.Configuracion.AlturaLogo = Me.Window.DR("HeightLogo")
        Me.Configuracion.IsAlternate = Me.Window.DR("isalternate")
        Me.Configuracion.backColorAlternate = Color.FromArgb(Me.Window.DR("BackColorAlternate"))
        Me.Configuracion.CabeceraBackColor = Color.FromArgb(Me.Window.DR("cabecerabackcolor"))
        Me.Configuracion.CabeceraAltura = Me.Window.DR("CabeceraAltura")
        Me.Configuracion.verFecha = Me.Window.DR("verfecha")
        Me.Configuracion.verMovil = Me.Window.DR("vermovil")
        Me.Configuracion.FontSizeLogo = Me.Window.DR("FontSizeLogo")
        Me.Configuracion.textLogo = Me.Window.DR("textologo")

        Me.Timer1.Interval = 1000 * Me.Configuracion.TiempoRefresco
        ' Re-enabled here as well as by refrescarColas, so Timer1 can fire again while the
        ' background fetch is still running.
        Me.Timer1.Enabled = True
        Me.Scroll.Interval = 5 * Me.Configuracion.Velocidad
        Me.Panel1.BackColor = Me.Configuracion.BackColor1
        Me.Panel3.BackColor = Me.Configuracion.CabeceraBackColor
        Me.Panel3.Height = Me.Configuracion.CabeceraAltura

        Me.Configuracion.TiempoMultimedia = Me.Window.DR("tiempomultimedia")
        ' Compared before overwriting. HayMultimedia starts False, so a True setting launches the
        ' multimedia process on the first refresh, and later only a change of the setting starts
        ' loadMultimedia again.
        Dim cambioMultimedia As Boolean = Me.Configuracion.HayMultimedia <> Me.Window.DR("haymultimedia")

        Me.Configuracion.HayMultimedia = Me.Window.DR("haymultimedia")

        If cambioMultimedia Then
            Dim t As New System.Threading.Thread(AddressOf loadMultimedia)
            t.Start()
        End If

        Me.loadFiltros()
        Me.Dibujar()

        ' Runs the server fetch and the direct-queue rebuild off the form thread; refrescarColas
        ' re-enables Timer1 when both finish.
        Dim tcolas As New System.Threading.Thread(AddressOf refrescarColas)
        tcolas.Start()
    End Sub

    ''' <summary>
    ''' Starts another instance of this executable through WScript.Shell with a hidden window,
    ''' without waiting. For example, a 1920x200 Panel3 and TiempoMultimedia 10 give the arguments
    ''' "1 1920 200 10".
    ''' </summary>
    Private Sub loadMultimedia()
        If Me.Configuracion.HayMultimedia Then
            Dim _wsPrincipal As Object = CreateObject("WScript.Shell")
            _wsPrincipal.run("""" & Application.ExecutablePath & """ 1 " & Me.Panel3.Width & " " & Me.Panel3.Height & " " & Me.Configuracion.TiempoMultimedia, 0)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds Filtros from the database on every refresh. It stays empty when hayFiltros is
    ''' False, the first row wins when two rows share the same filtro text, and rows that fail are
    ''' skipped.
    ''' </summary>
    Public Function loadFiltros()
        Me.Filtros = New Hashtable
        If Me.Configuracion.hayFiltros Then
            Dim FiltrosBD As New libsmstv.Filtros
            For Each _filtro As Filtro In FiltrosBD
                Try
                    If Not Me.Filtros.ContainsKey(CStr(_filtro.DR("filtro"))) Then Me.Filtros.Add(CStr(_filtro.DR("filtro")), _filtro.DR("sustituir"))
                Catch
                End Try
            Next
        End If
    End Function

    ''' <summary>
    ''' Replaces MensajesFijos under the colas lock; the list is empty when hayGanchos is False.
    ''' </summary>
    Public Sub loadMensajesFijos()
        SyncLock colas
            Me.MensajesFijos = New SortedList
            If Me.Configuracion.hayGanchos Then
                Dim Ganchos As New libsmstv.Ganchos(1)
                For Each _gancho As Gancho In Ganchos
                    If Not Me.MensajesFijos.ContainsKey(CStr(_gancho.DR("idgancho"))) Then Me.MensajesFijos.Add(CStr(_gancho.DR("idgancho")), _gancho)
                Next
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Rebuilds the direct queue from unshown rows whose sender is not on listanegra, in codsms
    ''' order. Exit Sub inside SyncLock still releases the lock.
    ''' </summary>
    Public Sub loadMensajesDirectos()
        SyncLock colas
            Me.MensajesDirectos = New SortedList
            Dim bbdd As New clsBBDD

            Dim query As String
            Dim row As DataRow
            query = "Select * from mensajes where movil Not in (select movil from listanegra) AND aparecido=false order by codsms"
            Dim ds As DataSet
            ds = bbdd.Consulta(query)

            If ds Is Nothing Then
                Exit Sub
            End If

            ' A large enough backlog resumes display; for example, with TiempoVueltaActividad 3,
            ' three pending rows turn VerControl on. A setting of 0 turns it on whenever the query
            ' succeeds, even with no rows.
            If ds.Tables(0).Rows.Count >= Me.Configuracion.TiempoVueltaActividad Then
                Me.FLastPublicidad = Now
                Me.VerControl = True
            End If


            Dim M As Mensaje
            For Each row In ds.Tables(0).Rows
                M = New Mensaje
                M.codigo = row("codsms")
                M.mensaje = row("mensaje")
                M.movil = row("movil")
                M.fecha = row("fecha")
                M.id = row("idmensaje")
                ' Rows without a server code use their id negated as key, so idmensaje 12 becomes
                ' "-12". A duplicate key is silently skipped.
                If CDbl(M.codigo) = 0 Then
                    Try
                        If Not Me.MensajesDirectos.ContainsKey(CStr(CDbl(M.id) * -1)) Then Me.MensajesDirectos.Add(CStr(CDbl(M.id) * -1), M)

                    Catch
                    End Try
                Else
                    Try
                        If Not Me.MensajesDirectos.ContainsKey(M.codigo) Then Me.MensajesDirectos.Add(M.codigo, M)
                    Catch
                    End Try
                End If

            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs once at startup without the colas lock and persists its changes through
    ''' dataset2.DB.Actualizar.
    ''' </summary>
    Public Sub loadMensajesDirectosComprobar()
        Dim bbdd As New clsBBDD
        Dim query As String
        Dim row As DataRow
        query = "Select * from mensajes where aparecido=false order by codsms"
        Dim ds As dataset2
        ds = bbdd.Consulta(query)

        If ds Is Nothing Then
            Exit Sub
        End If

        ' Pending rows stay pending unless NoEnviarPendientes is set; otherwise all of them are
        ' marked as shown at startup. This runs from Load before Refrescar, which is why Load reads
        ' NoEnviarPendientes first.
        If ds.Tables(0).Rows.Count > 0 AndAlso Not Me.Configuracion.NoEnviarPendientes Then
            Exit Sub
        End If


        For Each row In ds.Tables(0).Rows
            row("aparecido") = True
            row("fechaenvio") = Now
        Next
        ds.DB.Actualizar()

    End Sub

    ''' <summary>
    ''' Rebuilds the old-message filler queue. SortedList orders entries by key ascending, so the
    ''' query's descending order is not kept in the queue.
    ''' </summary>
    Public Sub loadMensajesAntiguos()
        SyncLock colas
            Me.MensajesAntiguos = New SortedList
            Dim bbdd As New clsBBDD

            Dim query As String
            Dim row As DataRow
            ' Takes the MinAntiguoMensaje newest shown messages from senders not on the blacklist.
            ' These are used as filler when nothing new is waiting.
            query = "Select top " & Me.Configuracion.MinAntiguoMensaje & " * from mensajes where aparecido=true AND movil Not in (select movil from listanegra) order by codsms desc"
            Dim ds As DataSet
            ds = bbdd.Consulta(query)

            If ds Is Nothing Then Exit Sub

            Dim M As Mensaje
            For Each row In ds.Tables(0).Rows
                M = New Mensaje
                M.codigo = row("codsms")
                M.mensaje = row("mensaje")
                M.movil = row("movil")
                M.fecha = row("fecha")
                M.id = row("idmensaje")
                ' Unlike the direct queue, codsms 0 rows here are keyed by their plain id, not a
                ' negated one.
                If CDbl(M.codigo) = 0 Then
                    Try
                        If Not Me.MensajesAntiguos.ContainsKey(M.id) Then Me.MensajesAntiguos.Add(M.id, M)
                    Catch
                    End Try
                Else
                    Try
                        If Not Me.MensajesAntiguos.ContainsKey(M.codigo) Then Me.MensajesAntiguos.Add(M.codigo, M)
                    Catch
                    End Try
                End If

            Next

        End SyncLock
    End Sub

    ''' <summary>
    ''' Asks the SMS service for messages after lastMessage and inserts the ones whose codsms is not
    ''' yet in mensajes. A Nothing result marks a connection error for the logo panel.
    ''' </summary>
    Public Sub loadMensajesServer()

        Dim M As Mensaje
        Dim Mensajes As Mensajes = msgServer.getSMS(Configuracion.UserSMS, Configuracion.PassSMS, Configuracion.TagSMS, lastMessage, 10, Me.Window.DR("IniciarMensaje") & "")
        If Mensajes Is Nothing Then
            Me.errorConexion = True
            ' Repaints Panel2 so the red error dot appears or disappears at once.
            Me.Panel2.Refresh()
            Exit Sub
        End If
        Me.errorConexion = False
        Me.Panel2.Refresh()

        If Mensajes.Count > 0 Then
            Me.lastMessage = Mensajes(0).codigo

            For Each M In Mensajes
                Dim _bbdd As New clsBBDD
                Dim _dr As DataSet
                Dim _MensajeServer As New clsMensajeServer(0)
                ' Doubles any double quote inside the code before embedding it in the SQL text, so
                ' a code such as ab"c is written as "ab""c".
                _dr = _bbdd.Consulta("select count(codsms) from mensajes where codsms=""" & Replace(M.codigo, """", """""") & """")
                ' Only codes not yet stored are inserted, always for window 1 and with the arrival
                ' time as fecha.
                If _dr IsNot Nothing AndAlso _dr.Tables(0).Rows(0).Item(0) = 0 Then
                    _MensajeServer.DR("idwindow") = 1
                    _MensajeServer.DR("codsms") = M.codigo
                    _MensajeServer.DR("mensaje") = M.mensaje
                    _MensajeServer.DR("movil") = M.movil
                    _MensajeServer.DR("fecha") = Now
                    _MensajeServer.update()
                End If
            Next
        End If
    End Sub

#End Region

#Region " Filtro "

    ''' <summary>
    ''' Removes phone-like digit runs that differ from the sender's number, then applies every
    ''' Filtros pattern, and returns the trimmed result.
    ''' </summary>
    Private Function FiltrarMensaje(ByVal mensaje As String, ByVal telefono As String) As String
        ' The padding spaces give boundary characters at both ends; Trim removes them at the end.
        mensaje = " " & mensaje & " "
        ' The class [9|8|6] accepts 9, 8, 6 or a literal pipe, followed by exactly eight digits,
        ' so it finds nine-character runs.
        Dim regex As New Regex("[9|8|6]([0-9]){8}", RegexOptions.IgnoreCase)
        Dim matches As MatchCollection = regex.Matches(mensaje)
        Dim match As Match
        Dim i, j As Integer
        Dim tmpMatch As Match
        Dim tmpStr, tmpStr2 As String
        Dim potencia As Long
        Dim tmpIndex As String
        If matches.Count > 0 Then
            For Each match In matches
                ' Mid(telefono, 5) drops the first four characters of the sender value, so a
                ' four-character prefix followed by nine digits matches its own nine-digit number,
                ' which is kept.
                If match.Result("$0") <> Mid(telefono, 5) Then
                    ' Replace removes every occurrence of that run, not only the matched one.
                    mensaje = Replace(mensaje, match.Result("$0"), "")
                End If
            Next
        End If


        regex = New Regex("[9|8|6]", RegexOptions.IgnoreCase)
        matches = regex.Matches(mensaje)
        If matches.Count > 0 Then
            tmpMatch = matches(0)
            i = 0 : j = 0
            tmpStr2 = tmpMatch.Result("$0")
            tmpIndex = tmpMatch.Index & "|"
            ' Collects every digit after the first 9, 8 or 6 anywhere in the message, not only
            ' adjacent ones. More than 7 gathered characters counts as a number to strip.
            ' Mid counts from 1: the scan starts after the first digit and keeps 0-based positions,
            ' as Remove takes them.
            For i = (tmpMatch.Index + 2) To mensaje.Length
                If Mid(mensaje, i, 1) Like "[0-9]" Then
                    tmpStr2 = tmpStr2 & Mid(mensaje, i, 1)
                    tmpIndex = tmpIndex & (i - 1) & "|"
                End If
            Next

            ' More than seven collected characters count as a number. For example, "6 1 2 3 4 5 6
            ' 7" collects "61234567", which has 8 characters, so all eight positions are removed.
            If tmpStr2.Length > 7 Then
                If tmpStr2 <> Mid(telefono, 5) Then
                    Dim arraIndex() As String = Split(tmpIndex, "|")
                    For Each tmpStr In arraIndex
                        If tmpStr <> "" Then
                            On Error Resume Next
                            ' Each removal shifts later characters left, so potencia subtracts the
                            ' count already removed. Positions 6, 8 and 10 are removed at 6, then
                            ' 7, then 8.
                            mensaje = mensaje.Remove(CDbl(tmpStr) - potencia, 1)
                            potencia = potencia + 1
                            On Error GoTo 0
                        End If
                    Next
                End If
            End If

        End If


        ' Each key is used as a case-insensitive regex with its value as the replacement. A
        ' pattern that fails is skipped. Hashtable order is unspecified, so overlapping filters
        ' can apply in any order.
        For Each tmpStr In Me.Filtros.Keys
            On Error Resume Next
            mensaje = System.Text.RegularExpressions.Regex.Replace(mensaje, tmpStr, Me.Filtros(tmpStr), RegexOptions.IgnoreCase)
            On Error GoTo 0
        Next
        Return mensaje.Trim
    End Function
    ''' <summary>
    ''' Same number stripping as FiltrarMensaje, but each filter is matched once, with non-word or
    ''' digit characters around the key, and the matched text is replaced everywhere.
    ''' </summary>
    Private Function FiltrarMensaje_old(ByVal mensaje As String, ByVal telefono As String) As String
        mensaje = " " & mensaje & " "

        Dim regex As New Regex("[9|8|6]([0-9]){8}", RegexOptions.IgnoreCase)
        Dim matches As MatchCollection = regex.Matches(mensaje)
        Dim match As Match
        Dim i, j As Integer
        Dim tmpMatch As Match
        Dim tmpStr, tmpStr2 As String
        Dim potencia As Long
        Dim tmpIndex As String
        If matches.Count > 0 Then
            For Each match In matches
                If match.Result("$0") <> Mid(telefono, 5) Then
                    mensaje = Replace(mensaje, match.Result("$0"), "")
                End If
            Next
        End If


        regex = New Regex("[9|8|6]", RegexOptions.IgnoreCase)
        matches = regex.Matches(mensaje)
        If matches.Count > 0 Then
            tmpMatch = matches(0)
            i = 0 : j = 0
            tmpStr2 = tmpMatch.Result("$0")
            tmpIndex = tmpMatch.Index & "|"
            ' Starts at Index + 1, which in Mid's 1-based counting is the matched digit itself,
            ' and records 1-based positions.
            For i = (tmpMatch.Index + 1) To mensaje.Length
                If Mid(mensaje, i, 1) Like "[0-9]" Then
                    tmpStr2 = tmpStr2 & Mid(mensaje, i, 1)
                    tmpIndex = tmpIndex & i & "|"
                End If
            Next

            If tmpStr2.Length > 7 Then
                If tmpStr2 <> Mid(telefono, 5) Then
                    Dim arraIndex() As String = Split(tmpIndex, "|")
                    For Each tmpStr In arraIndex
                        If tmpStr <> "" Then
                            On Error Resume Next
                            mensaje = mensaje.Remove(CDbl(tmpStr) - potencia, 1)
                            potencia = potencia + 1
                            On Error GoTo 0
                        End If
                    Next
                End If
            End If

        End If

        Dim preg As String
        For Each preg In Me.Filtros.Keys
            ' A key ending in * needs only a leading boundary character; any other key needs one
            ' on both sides.
            If preg.EndsWith("*") Then
                regex = New Regex("[\W|\d]" & preg, RegexOptions.IgnoreCase)
            Else
                regex = New Regex("[\W|\d]" & preg & "[\W|\d]", RegexOptions.IgnoreCase)
            End If
            matches = regex.Matches(mensaje)
            If matches.Count > 0 Then
                match = matches(0)
                If preg.EndsWith("*") Then
                    mensaje = Replace(mensaje, Mid(match.Result("$0"), 2, match.Result("$0").Length - 1), Me.Filtros(preg))
                Else
                    mensaje = Replace(mensaje, Mid(match.Result("$0"), 2, match.Result("$0").Length - 2), Me.Filtros(preg))
                End If
            End If
        Next
        Return mensaje.Trim
    End Function
#End Region

#Region " Publiciada "


    ''' <summary>
    ''' Inside this block the local Publicidad hides the field of the same name, so the field is
    ''' reached only through Me.Publicidad.
    ''' </summary>
    Public Sub loadPublicidad()
        SyncLock colas
            Me.Publicidad = New SortedList
            If Me.Configuracion.hayPublicidad Then
                Dim Publicidad As New libsmstv.publicidads(1)
                For Each PublicidadRown As libsmstv.publicidad In Publicidad
                    If Not Me.Publicidad.ContainsKey(CStr(PublicidadRown.DR("idPublicidad"))) Then Me.Publicidad.Add(CStr(PublicidadRown.DR("idPublicidad")), PublicidadRown)
                Next
            End If

        End SyncLock
    End Sub
#End Region

#Region " Mostrar "

    ''' <summary>
    ''' Adds one usrTextoScroll below the newest text. For example, with Panel1 600 high,
    ''' PosUltimoTexto 650 and Altura 80, Top is 730 and PosUltimoTexto becomes 810; when
    ''' PosUltimoTexto is at or below 600, Top is 600.
    ''' </summary>
    Private Sub mostrar(ByVal texto As String, Optional ByVal EsImagen As Boolean = False)
        Application.DoEvents()

        Dim UsrTexto As New usrTextoScroll
        If Me.PosUltimoTexto > Me.Panel1.Height Then
            UsrTexto.Top = Me.PosUltimoTexto + Me.Configuracion.Altura
        Else
            UsrTexto.Top = Me.Panel1.Height
        End If
        Dim width As Integer = Me.Configuracion.Width * Me.Panel1.Width / 100
        UsrTexto.Left = (Me.Panel1.Width - width) / 2
        UsrTexto.Width = width

        UsrTexto.Height = Me.Configuracion.Altura
        Me.PosUltimoTexto = UsrTexto.Top + UsrTexto.Height
        Me.Panel1.Controls.Add(UsrTexto)
        ' Flips on every added item, so with IsAlternate set, every other text gets
        ' backColorAlternate.
        Me.b = Not Me.b
        ' A Nothing style converts to FontStyle.Regular when FontIsBold is off.
        UsrTexto.mostrar(texto, Me.Configuracion.FontSize, Me.Configuracion.FontName, Me.Configuracion.FontColor, IIf(Me.Configuracion.FontIsBold, FontStyle.Bold, Nothing), Me.b And Me.Configuracion.IsAlternate, Me.Configuracion.backColorAlternate, EsImagen)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Applies the logo panel's height and colour; Refresh triggers Panel2_Paint to draw the logo
    ''' and footer. Any error is ignored.
    ''' </summary>
    Private Function Dibujar()
        Try
            Me.Panel2.Height = Me.Configuracion.AlturaLogo
            Me.Panel2.BackColor = Me.Configuracion.BackColor2
            Me.Panel2.Refresh()

        Catch
        End Try
    End Function

#End Region

#Region " Timer Llamar a la BBDD "

    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' Stops further ticks until Refrescar and refrescarColas switch Timer1 back on.
        Me.Timer1.Enabled = False
        ' On the form's thread, as Refrescar sets its controls; refrescarColas still fetches on its own.
        Me.Refrescar()
    End Sub
    Private Sub refrescarColas()
        ' The server fetch goes first, so newly inserted rows are already in mensajes when the
        ' direct queue is rebuilt.
        Me.loadMensajesServer()
        Me.loadMensajesDirectos()
        Me.Timer1.Enabled = True
    End Sub

#End Region

#Region " Capturar registro "

    ''' <summary>
    ''' Adds at most one item, by priority: a due ad, then a direct message, then a gancho or an old
    ''' message, then textDefault. Each shown queue item ends the call with Exit Sub, which releases
    ''' colas.
    ''' </summary>
    Private Sub mostrarSiguiente()
        SyncLock colas
            Application.DoEvents()
            If Me.Configuracion.TiempoInactividad = 0 Then
                ' With no inactivity limit VerControl is forced on (1 converts to True), but
                ' MostrarTextos False still blocks everything.
                Me.VerControl = 1
            End If
            Me.VerControl = Me.VerControl And Me.MostrarTextos

            ' When the ad queue is empty or display is off, a reload thread starts; it waits on
            ' colas until this call returns.
            If Me.Publicidad.Count > 0 And Me.VerControl Then
                ' DateDiff counts minute boundaries and the test is strict, so with MinPublicidad 5 an
                ' ad waits until 6 boundaries have passed.
                If DateDiff(DateInterval.Minute, Me.FLastPublicidad, Now) > Me.Configuracion.MinPublicidad Then
                    Me.FLastPublicidad = Now
                    Dim key As String
                    Dim p As publicidad
                    For Each key In Me.Publicidad.Keys
                        p = Me.Publicidad(key)
                        ' Shows only the first ad by key order, passes EsImagen True, and removes
                        ' it so the next due ad is the following key.
                        Me.mostrar(p.DR("publicidad"), True)
                        Me.Publicidad.Remove(key)
                        Exit Sub
                    Next
                End If

            Else
                Dim t As New System.Threading.Thread(AddressOf loadPublicidad)
                t.Start()
            End If

            If Me.MensajesDirectos.Count > 0 And Me.VerControl Then
                Dim key As String
                Dim M As Mensaje
                For Each key In Me.MensajesDirectos.Keys
                    M = Me.MensajesDirectos(key)
                    Dim bbdd As New clsBBDD
                    Dim ds As dataset2

                    ' Marks the row as shown in the database before displaying it; Val and CLng
                    ' ensure only a number is placed in the SQL text.
                    ds = bbdd.Consulta("select * from mensajes where idmensaje=" & CLng(Val(M.id)))
                    ds.Tables(0).Rows(0)("aparecido") = True
                    ds.Tables(0).Rows(0)("fechaenvio") = Now
                    ds.DB.Actualizar()

                    Dim text As String = ""
                    If Me.Configuracion.verMovil Then
                        text = M.movil & " - "
                    End If
                    If Me.Configuracion.verFecha Then
                        ' With both flags set, the prefix reads fecha - movil - , followed by the
                        ' filtered message.
                        text = M.fecha & " - " & text
                    End If
                    Me.mostrar(text & Me.FiltrarMensaje(M.mensaje, "999666555544433"), False)
                    M = Nothing
                    Me.MensajesDirectos.Remove(key)
                    Me.fLastMensajeDirecto = Now
                    Application.DoEvents()
                    Exit Sub
                Next
            Else
                ' For example, with TiempoInactividad 60 and the last direct message 61 seconds
                ' ago, display stops until loadMensajesDirectos sees a large enough backlog.
                If Me.Configuracion.TiempoInactividad > 0 AndAlso DateDiff(DateInterval.Second, Me.fLastMensajeDirecto, Now) > Me.Configuracion.TiempoInactividad Then
                    VerControl = False
                End If
                Dim bbdd As New clsBBDD
                Dim ds As dataset2
                Dim query As String
                ' This check has no listanegra filter, so pending rows from blacklisted senders
                ' also trigger a reload, even though that reload will skip them.
                query = "Select * from mensajes where aparecido=false order by codsms"
                ds = bbdd.Consulta(query)

                If ds Is Nothing Then
                    Exit Sub
                End If

                If ds.Tables(0).Rows.Count > 0 Then
                    Dim t As New System.Threading.Thread(AddressOf loadMensajesDirectos)
                    t.Start()
                End If

            End If

            ' Both operands of And are evaluated, so DebeAparecerGancho advances its alternation
            ' on every call, even while VerControl is False.
            If Me.DebeAparecerGancho() And Me.VerControl Then

                If Me.MensajesFijos.Count > 0 Then
                    Dim key As String
                    For Each key In Me.MensajesFijos.Keys
                        Application.DoEvents()
                        ' Loads a fresh Gancho by its key instead of using the object stored in
                        ' the queue.
                        Dim gancho As New Gancho(key)
                        If gancho.DR("delay") > 0 Then
                        End If
                        Me.mostrar(gancho.DR("mensaje"))
                        gancho = Nothing
                        Me.MensajesFijos.Remove(key)
                        ' Once the last gancho is shown, a reload starts so the list is full again
                        ' on a later call.
                        If Me.MensajesFijos.Count = 0 Then
                            contadorMensajesFijos = contadorMensajesFijos + 1
                            Dim t As New System.Threading.Thread(AddressOf loadMensajesFijos)
                            t.Start()
                        End If
                        Exit Sub
                    Next
                Else
                    ' An empty gancho list only schedules a reload; the call then falls through to
                    ' textDefault, not to an old message.
                    contadorMensajesFijos = contadorMensajesFijos + 1
                    Dim t As New System.Threading.Thread(AddressOf loadMensajesFijos)
                    t.Start()
                End If

            ElseIf Me.MensajesAntiguos.Count > 0 And Me.VerControl Then


                Dim key As String
                For Each key In Me.MensajesAntiguos.Keys
                    Application.DoEvents()
                    Dim tmpMensaje As Mensaje = Me.MensajesAntiguos(key)
                    Dim txt As String = ""
                    If Me.Configuracion.verMovil Then
                        txt = tmpMensaje.movil & " - " & txt
                    End If
                    If Me.Configuracion.verFecha Then
                        txt = tmpMensaje.fecha & " - " & txt
                    End If
                    ' Old messages are filtered against their own movil, so the sender's number
                    ' survives number stripping.
                    Me.mostrar(txt & Me.FiltrarMensaje(tmpMensaje.mensaje, tmpMensaje.movil), False)
                    tmpMensaje = Nothing
                    Me.MensajesAntiguos.Remove(key)
                    If Me.MensajesAntiguos.Count = 0 Then
                        contadorMensajesAntiguos = contadorMensajesAntiguos + 1
                        Dim t As New System.Threading.Thread(AddressOf loadMensajesAntiguos)
                        t.Start()
                    End If
                    Exit Sub
                Next
            Else
                contadorMensajesAntiguos = contadorMensajesAntiguos + 1
                Dim t As New System.Threading.Thread(AddressOf loadMensajesAntiguos)
                t.Start()
            End If
            ' Reached only when no queue item was shown. With VerControl False nothing is added,
            ' so PosUltimoTexto stays inside the panel and mover calls this again on the next
            ' tick.
            If Me.VerControl Then
                Me.mostrar(Me.Configuracion.textDefault, False)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' In mode 1 with ganchos enabled, successive calls return True, False, True, False and so on.
    ''' </summary>
    Private Function DebeAparecerGancho() As Boolean

        If Me.Configuracion.porcentGancho = 2 Then
            Return False
        ElseIf Me.Configuracion.porcentGancho = 0 Then
            Return True
        ElseIf Me.Configuracion.porcentGancho = 1 Then
            If Me.Configuracion.hayGanchos Then
                If Me.NPorcentGancho = 0 Then
                    Me.NPorcentGancho = Me.NPorcentGancho + 1
                    Return True
                Else
                    Me.NPorcentGancho = 0
                    Return False
                End If
            Else
                Return False
            End If
        End If
    End Function

#End Region

    ''' <summary>
    ''' Parity flag that mostrar flips for each added text to choose alternate backgrounds.
    ''' </summary>
    Private b As Boolean
    Private Sub frmMainScroll_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Raises the cursor counter that Load lowered, making the pointer visible again.
        ShowCursor(-1)
    End Sub


    Private Sub Scroll_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Scroll.Elapsed
        ' Disabled so ticks cannot overlap while mover runs; mover turns it back on.
        Me.Scroll.Enabled = False
        Me.mover()
    End Sub

    ''' <summary>
    ''' Moves every text up one pixel and removes a control once it is fully above the top. Only the
    ''' last such control found is removed per tick; with Altura 80, an item at Top 0 goes after 80
    ''' ticks.
    ''' </summary>
    Private Sub mover()
        On Error Resume Next
        Me.PosUltimoTexto = Me.PosUltimoTexto - 1
        Dim control As Control
        Dim controDelete As Control
        For Each control In Me.Panel1.Controls
            control.Top = control.Top - 1
            Application.DoEvents()

            If control.Top + control.Height <= 0 Then
                controDelete = control
            End If
        Next
        Me.Panel1.Controls.Remove(controDelete)
        If controDelete IsNot Nothing Then controDelete.Dispose()
        ' Re-enabled before mostrarSiguiente runs, so scrolling continues while the next item is
        ' chosen.
        Me.Scroll.Enabled = True

        ' When the bottom of the newest text rises into view, mostrarSiguiente appends the next item,
        ' so the panel is refilled one item at a time.
        If Me.PosUltimoTexto < Me.Panel1.Height Then
            Me.mostrarSiguiente()
        End If

    End Sub
    ''' <summary>
    ''' Draws the logo text in the upper part of Panel2 and the footer in a strip 1.3 times
    ''' FontSizePie high at the bottom. With a height of 150 and FontSizePie 20, the logo area is
    ''' 124 pixels and the footer starts at 124.
    ''' </summary>
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Dim fontLogo As New Font(Configuracion.FontName, Configuracion.FontSizeLogo, FontStyle.Bold, GraphicsUnit.Pixel)

        Dim miRect As RectangleF

        If Me.Configuracion.TextPie.Trim <> "" Then
            miRect = New RectangleF(0, 0, Me.Panel2.Width, Me.Panel2.Height - Configuracion.FontSizePie * 1.3)
        Else
            miRect = New RectangleF(0, 0, Me.Panel2.Width, Me.Panel2.Height)
        End If

        Using solid As New SolidBrush(Me.Configuracion.FontColorLogo)
            e.Graphics.DrawString(Configuracion.textLogo, fontLogo, solid, miRect)
            fontLogo.Dispose()


            If Me.Configuracion.TextPie.Trim <> "" Then
                Using font As New Font(Configuracion.FontName, Configuracion.FontSizePie, FontStyle.Bold, GraphicsUnit.Pixel)
                    Dim miRect2 As New RectangleF(0, Me.Panel2.Height - Configuracion.FontSizePie * 1.3, Me.Panel2.Width, Me.Panel1.Height)
                    e.Graphics.DrawString(Configuracion.TextPie, font, solid, miRect2)
                End Using
            End If
        End Using

        If Me.errorConexion Then
            ' A 20-pixel red circle in the lower right corner marks a failed server fetch.
            e.Graphics.FillEllipse(Brushes.Red, Me.Panel2.Width - 20, Me.Panel2.Height - 20, 20, 20)
        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Applies BackColor1 on each paint, so a changed setting shows on the next repaint.
        Me.Panel1.BackColor = Me.Configuracion.BackColor1
    End Sub

End Class
