Imports System.Threading
Imports System.Timers
Imports libsmstv

''' <summary>
''' Full-screen scroller for one window row (idWindow): text panels rise one pixel per Scroll tick
''' inside pnMensajes, and each time space opens at the bottom, mostrarSiguiente picks the next item
''' from the advertising, direct, hook or old-message queues; Timer1 periodically rereads the
''' settings and pulls new gateway messages into the mensajes table on a background thread.
''' </summary>
Public Class frmScroll

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' ShowCursor from user32 adjusts the pointer display counter: 0 lowers it to hide the pointer
    ''' at load, and -1, as any nonzero value, raises it again on closing or F3. The return value is
    ''' ignored.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32", _
    CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    EntryPoint:="ShowCursor", _
    ExactSpelling:=True, _
    SetLastError:=True)> _
    Private Shared Function ShowCursor(ByVal bShow As Integer) As Integer
    End Function

    ''' <summary>
    ''' Settings structure filled by RefrescarConfiguracion from the Ventana row and read by nearly
    ''' every other method, so RefrescarConfiguracion must run before any queue is loaded.
    ''' </summary>
    Dim Configuracion As TConfiguracion
    ''' <summary>
    ''' Bottom y coordinate of the last panel added, in pnMensajes coordinates; mostrar sets it, and
    ''' mover lowers it by one on each tick in step with the panels.
    ''' </summary>
    Private PosUltimoTexto As Long
    Dim Mensajes As New Hashtable
    ''' <summary>
    ''' Pattern-to-replacement pairs built by loadFiltros and applied as regular expressions in
    ''' FiltrarMensaje.
    ''' </summary>
    Dim Filtros As New Hashtable
    Dim MensajesFijos As New SortedList
    Dim MensajesDirectos As New SortedList
    Dim MensajesAntiguos As New SortedList
    Dim listaPublicidad As New SortedList
    Dim Window As Ventana
    Private msgServer As New clsGetSMS
    ''' <summary>
    ''' Starting point passed to getSMS; set at load from the highest codsms in the table, then from
    ''' the first item of each non-empty batch.
    ''' </summary>
    Private lastMessage As Long = 0
    Dim contadorMensajesFijos As Integer = 0
    Dim contadorMensajesAntiguos As Integer = 0
    ''' <summary>
    ''' Toggle between 0 and 1 that DebeAparecerGancho uses to alternate hooks with other content.
    ''' </summary>
    Dim NPorcentGancho As Integer = 0
    ''' <summary>
    ''' Time of the last advertisement shown; loadMensajesDirectos also resets it when the pending
    ''' backlog is large, which delays the next advertisement.
    ''' </summary>
    Dim FLastPublicidad As DateTime
    ''' <summary>
    ''' Time of the last direct message shown; the inactivity timeout in mostrarSiguiente counts
    ''' seconds from it.
    ''' </summary>
    Dim fLastMensajeDirecto As DateTime
    ''' <summary>
    ''' Whether queued content is displayed. It is cleared after TiempoInactividad seconds without
    ''' direct messages and set again when enough messages are pending. It is forced on when
    ''' TiempoInactividad is 0 and forced off whenever MostrarTextos is false.
    ''' </summary>
    Dim VerControl As Boolean
    Dim MostrarTextos As Boolean
    ''' <summary>
    ''' Set by loadMensajesServer after each gateway call and drawn by PintarLogo as a red dot.
    ''' </summary>
    Dim errorConexion As Boolean
    Public idWindow As Long

    ''' <summary>
    ''' Marks every pending message of this window as shown, with fechaenvio set to now, so that
    ''' none of them ever scrolls. It exits without changes when rows are pending and
    ''' NoEnviarPendientes is false. Example: with 3 pending rows and the flag true, all three are
    ''' marked and written back in one Actualizar call.
    ''' </summary>
    Public Sub loadMensajesDirectosComprobar()
        Dim bbdd As New clsBBDD
        Dim ds2 As dataset2
        ds2 = bbdd.Consulta("Select * from mensajes where idwindow=" & idWindow & " and aparecido=false order by codsms")
        ' A Nothing result ends the method with nothing marked.
        If ds2 Is Nothing Then Exit Sub
        If ds2.Tables(0).Rows.Count > 0 Then
            If Configuracion.NoEnviarPendientes = False Then Exit Sub
        End If
        For Each row As DataRow In ds2.Tables(0).Rows
            row("aparecido") = True
            row("fechaenvio") = Now
        Next
        ' Writes the changed rows back through the dataset's own DB object; with no rows, nothing
        ' has changed.
        ds2.DB.Actualizar()


    End Sub

    ''' <summary>
    ''' Startup order matters: hide the pointer, find the highest stored code, possibly discard the
    ''' backlog, then load the settings, fill the queues from them and finally start the scroll
    ''' timer.
    ''' </summary>
    Private Sub frmScroll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowCursor(0)
        'buscamos el menso maximo para no traernos nada que haya entrado mientras arrancánbamos el programa.
        Dim bbdd As New clsBBDD
        Dim ds As DataSet = bbdd.Consulta("select codsms from mensajes where idWindow=" & idWindow)
        If Not ds Is Nothing Then
            ' The highest gateway code stored; direct messages have code 0.
            For Each fila As DataRow In ds.Tables(0).Rows
                ' Example: stored codes 0, 120 and 87 leave lastMessage at 120; an empty table
                ' leaves it at 0.
                If CLng(fila(0)) > lastMessage Then lastMessage = CLng(fila(0))
            Next
        End If
        bbdd.Cerrar()
        bbdd = Nothing

        ' Read before RefrescarConfiguracion, which starts the thread that loads pending messages.
        Configuracion.NoEnviarPendientes = New Ventana(idWindow).DR("NoEnviarPendientes")
        loadMensajesDirectosComprobar()

        ' Also sizes the panels and starts the first gateway fetch in the background, so the queue
        ' loads below see the new settings.
        RefrescarConfiguracion()
        loadMensajesAntiguos()
        loadMensajesFijos()
        loadPublicidad()
        ' Starts the animation; each tick disables Scroll, and mover enables it again when it
        ' finishes.
        Scroll.Enabled = True
    End Sub

    Private Sub frmScroll_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ShowCursor(-1)
    End Sub

    ''' <summary>
    ''' Runs on a thread started by RefrescarConfiguracion. It fetches from the gateway, reloads the
    ''' direct queue, and only then re-enables Timer1, so the next refresh cycle cannot begin before
    ''' this one ends.
    ''' </summary>
    Private Sub refrescarColas()
        loadMensajesServer()
        loadMensajesDirectos()
        Timer1.Enabled = True
    End Sub


    ''' <summary>
    ''' Rebuilt from scratch on every refresh and left empty when hayFiltros is false, so
    ''' FiltrarMensaje then applies no substitutions. For a duplicate pattern the first row wins,
    ''' and a row that fails is skipped by the empty Catch.
    ''' </summary>
    Public Function loadFiltros()
        Filtros = New Hashtable
        If Configuracion.hayFiltros Then


            Dim unFiltro As Filtro
            Dim listaFiltros As New Filtros
            For Each unFiltro In listaFiltros
                Try
                    If Not Filtros.ContainsKey(CStr(unFiltro.DR("filtro"))) Then
                        Filtros.Add(CStr(unFiltro.DR("filtro")), unFiltro.DR("sustituir"))
                    End If
                Catch
                End Try
            Next
        End If
    End Function

    ''' <summary>
    ''' Hooks are keyed by idgancho as text, so the SortedList orders them as strings ("10" comes
    ''' before "9"). The list is left empty when hayGanchos is false; mostrarSiguiente rebuilds each
    ''' Gancho from its key before showing it.
    ''' </summary>
    Public Sub loadMensajesFijos()
        MensajesFijos = New SortedList

        If Configuracion.hayGanchos Then

            Dim Gancho As Gancho
            Dim Ganchos As New Ganchos(idWindow)
            For Each Gancho In Ganchos
                If Not MensajesFijos.ContainsKey(CStr(Gancho.DR("idgancho"))) Then
                    MensajesFijos.Add(CStr(Gancho.DR("idgancho")), Gancho)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads this window's pending messages, excluding senders in listanegra, ordered by codsms.
    ''' When the count reaches TiempoVueltaActividad, display is turned back on. Example: with a
    ''' threshold of 5, five pending rows set VerControl, and four leave it unchanged.
    ''' </summary>
    Public Sub loadMensajesDirectos()
        MensajesDirectos = New SortedList
        Dim bbdd As New clsBBDD

        Dim ds As DataSet = bbdd.Consulta("Select * from mensajes where idwindow=" & idWindow & " and movil Not in (select movil from listanegra) AND aparecido=false order by codsms")
        If ds Is Nothing Then Exit Sub
        If ds.Tables(0).Rows.Count >= Configuracion.TiempoVueltaActividad Then
            FLastPublicidad = Now
            VerControl = True
        End If
        Dim sms As Mensaje
        For Each row As DataRow In ds.Tables(0).Rows
            sms = New Mensaje
            sms.codigo = row("codsms")
            sms.mensaje = row("mensaje")
            sms.movil = row("movil")
            sms.fecha = row("fecha")
            sms.id = row("idmensaje")
            ' Code 0 marks a message entered directly; these are keyed by their negated id as text
            ' (id 42 becomes "-42"), while gateway messages are keyed by their code. A failed add
            ' is swallowed and that message is skipped.
            If sms.codigo = 0 Then
                Try
                    If Not MensajesDirectos.ContainsKey(CStr(sms.id * -1)) Then
                        MensajesDirectos.Add(CStr(sms.id * -1), sms)
                    End If
                Catch
                End Try
            Else
                Try
                    If Not MensajesDirectos.ContainsKey(sms.codigo) Then
                        MensajesDirectos.Add(sms.codigo, sms)
                    End If
                Catch
                End Try

            End If
        Next
    End Sub

    ''' <summary>
    ''' Advertisements are keyed by idPublicidad as text. mostrarSiguiente removes each one it
    ''' shows, so the list empties and is reloaded from the table.
    ''' </summary>
    Public Sub loadPublicidad()
        listaPublicidad = New SortedList
        If Configuracion.hayPublicidad Then
            Dim publi As publicidad
            Dim publis As New publicidads(idWindow)
            For Each publi In publis
                listaPublicidad.Add(CStr(publi.DR("idPublicidad")), publi)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Called by RefrescarConfiguracion only when HayMultimedia has changed. The viewer gets the
    ''' window id and display time before Cargar is called.
    ''' </summary>
    Private Sub loadMultimedia()
        If Configuracion.HayMultimedia Then
            UsrVisorMultimedia1._idWindow = idWindow
            UsrVisorMultimedia1.Visible = True
            UsrVisorMultimedia1.TiempoImagen = Configuracion.TiempoMultimedia
            UsrVisorMultimedia1.Cargar(Configuracion.TiempoMultimedia)
        End If
    End Sub


    ''' <summary>
    ''' Filler queue used when no direct message is waiting: the newest MinAntiguoMensaje messages
    ''' already shown, excluding senders in listanegra. Example: MinAntiguoMensaje 20 gives "Select
    ''' top 20 ...".
    ''' </summary>
    Public Sub loadMensajesAntiguos()
        MensajesAntiguos = New SortedList
        Dim bbdd As New clsBBDD
        Dim ds As DataSet = bbdd.Consulta("Select top " & Configuracion.MinAntiguoMensaje & " * from mensajes where idwindow=" & idWindow & " and aparecido=true AND movil Not in (select movil from listanegra) order by codsms desc")

        If ds Is Nothing Then Exit Sub


        Dim sms As Mensaje
        For Each row As DataRow In ds.Tables(0).Rows
            sms = New Mensaje
            sms.codigo = row("codsms")
            sms.mensaje = row("mensaje")
            sms.movil = row("movil")
            sms.fecha = row("fecha")
            sms.id = row("idmensaje")
            ' Here code-0 messages are keyed by their plain id, not the negated text form used for
            ' the direct queue.
            If sms.codigo = 0 Then
                Try
                    If Not MensajesAntiguos.ContainsKey(sms.id) Then
                        MensajesAntiguos.Add(sms.id, sms)
                    End If
                Catch
                End Try
            Else
                Try
                    If Not MensajesAntiguos.ContainsKey(sms.codigo) Then
                        MensajesAntiguos.Add(sms.codigo, sms)
                    End If
                Catch
                End Try

            End If
        Next
    End Sub


    ''' <summary>
    ''' Asks the gateway for up to 10 messages from lastMessage onward and stores any new ones in
    ''' the mensajes table for this window; the direct queue then picks them up from the table.
    ''' </summary>
    Public Sub loadMensajesServer()

        Dim Mensajes As Mensajes = msgServer.getSMS(Configuracion.UserSMS, Configuracion.PassSMS, Configuracion.TagSMS, lastMessage, 10, Configuracion.iniciarMensaje)

        ' A Nothing result means the call failed: the flag is set and the logo repainted so the
        ' red dot appears; the flag is cleared on the next successful call.
        If Mensajes Is Nothing Then
            errorConexion = True
            pnLogo.Refresh()
            Exit Sub
        End If
        errorConexion = False
        pnLogo.Refresh()


        'Subimos los ultimos mensajes nuevo al BD
        If Mensajes.Count > 0 Then

            ' The first item's code becomes the new lastMessage, so the next request starts from
            ' it.
            lastMessage = Mensajes.Item(0).codigo

            For Each Mensaje As Mensaje In Mensajes
                'comprobamos si esta en la BBDD
                Dim bbdd As New clsBBDD
                Dim MensajeServer As New clsMensajeServer(0)
                ' The existence check looks at codsms alone, across all windows, with double
                ' quotes in the code doubled inside the quoted literal. A code already stored for
                ' any window is not inserted again.
                Dim ds As DataSet = bbdd.Consulta("select count(codsms) from mensajes where codsms=" & Chr(34) & Replace(Mensaje.codigo, Chr(34), Chr(34) & Chr(34)) & Chr(34))
                'Si no existe lo insertamos
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows(0).Item(0) = 0 Then
                    MensajeServer.DR("idwindow") = idWindow
                    MensajeServer.DR("codsms") = Mensaje.codigo
                    MensajeServer.DR("mensaje") = Mensaje.mensaje
                    MensajeServer.DR("movil") = Mensaje.movil
                    ' The stored fecha is the time of insertion, not a date taken from the gateway
                    ' message.
                    MensajeServer.DR("fecha") = Now
                    MensajeServer.update()
                End If

            Next

        End If


    End Sub

    ''' <summary>
    ''' Cleans a message in three passes. It removes phone-like numbers that are not the sender's,
    ''' then removes scattered digits that together look like a number, then applies every
    ''' configured filter. The text is padded with spaces first and trimmed at the end.
    ''' </summary>
    Private Function FiltrarMensaje(ByVal textoMensaje As String, ByVal telefono As String) As String
        'Esta funcion valida que el mensaje no tenga algún número de teéfono y sino por las cramas que sea
        Dim mensajeFilter As String = " " & textoMensaje & " "

        ' The class [9|8|6] also accepts a literal '|'. Each 9-character run of one of those
        ' followed by 8 digits is removed wherever it occurs, unless it equals the sender number
        ' from its fifth character onward. Example: "call 612345678" from another sender becomes
        ' "call ".
        Dim re2 As New System.Text.RegularExpressions.Regex("[9|8|6]([0-9]){8}", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim matchs As System.Text.RegularExpressions.MatchCollection = re2.Matches(mensajeFilter)
        If matchs.Count > 0 Then
            Dim match As System.Text.RegularExpressions.Match
            For Each match In matchs
                If match.Result("$0") <> Mid(telefono, 5) Then
                    mensajeFilter = Replace(mensajeFilter, match.Result("$0"), "")
                End If
            Next
        End If
        ' Second pass: starting at the first remaining 9, 8, 6 or '|', every later digit anywhere
        ' in the text is collected with its 0-based position. Example: " 6 12 34 56 7 " yields
        ' "61234567".
        re2 = New System.Text.RegularExpressions.Regex("[9|8|6]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        matchs = re2.Matches(mensajeFilter)
        If matchs.Count > 0 Then
            Dim match As System.Text.RegularExpressions.Match
            match = matchs(0)
            Dim i, i_end As Integer
            Dim telefono_parte As String = match.Result("$0")
            Dim digitos_borrar As String
            digitos_borrar = match.Index & "|"
            ' Mid counts from 1: the scan starts after the first digit and keeps 0-based positions,
            ' as Remove takes them.
            For i = match.Index + 2 To mensajeFilter.Length
                If Mid(mensajeFilter, i, 1) Like "[0-9]" Then
                    telefono_parte = telefono_parte & Mid(mensajeFilter, i, 1)
                    digitos_borrar = digitos_borrar & (i - 1) & "|" 'Ponemos el calculo de la posicion del vector que tendremos que borrar más tarde
                End If
            Next
            'Comprobamos si es superior a 7 digitos sino no hace nada
            If telefono_parte.Length > 7 Then
                If telefono_parte <> Mid(telefono, 5) Then
                    Dim arrayBorrar As String() = Split(digitos_borrar, "|")
                    Dim IndexBorrar As String
                    Dim LetrasBoradas As Long
                    For Each IndexBorrar In arrayBorrar
                        If IndexBorrar <> "" Then
                            On Error Resume Next
                            ' Each removal shifts later characters left, so the count already
                            ' removed is subtracted. Example: positions 5, 7 and 8 become
                            ' Remove(5), Remove(6) and Remove(6). The empty entry after the final
                            ' "|" is skipped.
                            mensajeFilter = mensajeFilter.Remove(CDbl(IndexBorrar) - LetrasBoradas, 1)
                            LetrasBoradas += 1
                            On Error GoTo 0
                        End If
                    Next
                End If
            End If

        End If
        Dim Filtro As String
        ' Each filter key is used as a case-insensitive regular expression and replaced by its
        ' value. A pattern that fails to parse is skipped by On Error Resume Next, and the
        ' remaining filters still run.
        For Each Filtro In Filtros.Keys
            On Error Resume Next
            mensajeFilter = System.Text.RegularExpressions.Regex.Replace(mensajeFilter, Filtro, Filtros.Item(Filtro), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            On Error GoTo 0
        Next

        Return mensajeFilter.Trim

    End Function

    ''' <summary>
    ''' Earlier variant of FiltrarMensaje with the same first two passes. Its filter pass treats
    ''' keys as word patterns rather than plain regular expressions.
    ''' </summary>
    Private Function FiltrarMensaje_old(ByVal textoMensaje As String, ByVal telefono As String) As String
        'Esta funcion valida que el mensaje no tenga algún número de teéfono y sino por las cramas que sea
        Dim mensajeFilter As String = " " & textoMensaje & " "

        Dim re2 As New System.Text.RegularExpressions.Regex("[9|8|6]([0-9]){8}", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim matchs As System.Text.RegularExpressions.MatchCollection = re2.Matches(mensajeFilter)
        If matchs.Count > 0 Then
            Dim match As System.Text.RegularExpressions.Match
            For Each match In matchs
                If match.Result("$0") <> Mid(telefono, 5) Then
                    mensajeFilter = Replace(mensajeFilter, match.Result("$0"), "")
                End If
            Next
        End If
        re2 = New System.Text.RegularExpressions.Regex("[9|8|6]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        matchs = re2.Matches(mensajeFilter)
        If matchs.Count > 0 Then
            Dim match As System.Text.RegularExpressions.Match
            match = matchs(0)
            Dim i, i_end As Integer
            Dim telefono_parte As String = match.Result("$0")
            Dim digitos_borrar As String
            digitos_borrar = match.Index & "|"
            For i = match.Index + 1 To mensajeFilter.Length
                If Mid(mensajeFilter, i, 1) Like "[0-9]" Then
                    telefono_parte = telefono_parte & Mid(mensajeFilter, i, 1)
                    digitos_borrar = digitos_borrar & i & "|" 'Ponemos el calculo de la posicion del vector que tendremos que borrar más tarde
                End If
            Next
            'Comprobamos si es superior a 7 digitos sino no hace nada
            If telefono_parte.Length > 7 Then
                If telefono_parte <> Mid(telefono, 5) Then
                    Dim arrayBorrar As String() = Split(digitos_borrar, "|")
                    Dim IndexBorrar As String
                    Dim LetrasBoradas As Long
                    For Each IndexBorrar In arrayBorrar
                        If IndexBorrar <> "" Then
                            On Error Resume Next
                            mensajeFilter = mensajeFilter.Remove(CDbl(IndexBorrar) - LetrasBoradas, 1)
                            LetrasBoradas += 1
                            On Error GoTo 0
                        End If
                    Next
                End If
            End If

        End If
        Dim Filtro As String
        For Each Filtro In Filtros.Keys
            ' A key ending in "*" must follow one non-word character, '|' or digit; any other key
            ' must also be followed by one. The padding spaces let words at the start and end
            ' match.
            If Filtro.EndsWith("*") Then
                re2 = New System.Text.RegularExpressions.Regex("[\W|\d]" & Filtro, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Else
                re2 = New System.Text.RegularExpressions.Regex("[\W|\d]" & Filtro & "[\W|\d]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            End If

            matchs = re2.Matches(mensajeFilter)
            If matchs.Count > 0 Then
                Dim match As System.Text.RegularExpressions.Match
                match = matchs(0)
                If Filtro.EndsWith("*") Then
                    ' Only the first match is used. Its text, without the boundary characters, is
                    ' then replaced everywhere by plain string Replace. Example: key "foo" in " a
                    ' foo b " matches " foo ", and every "foo" gets the replacement.
                    mensajeFilter = Replace(mensajeFilter, Mid(match.Result("$0"), 2, match.Result("$0").Length - 1), Filtros.Item(Filtro))
                Else
                    mensajeFilter = Replace(mensajeFilter, Mid(match.Result("$0"), 2, match.Result("$0").Length - 2), Filtros.Item(Filtro))
                End If
            End If
        Next
        Return mensajeFilter.Trim

    End Function

    ''' <summary>
    ''' porcentGancho 2 never shows a hook and 0 always does. With 1 and hooks enabled, calls
    ''' alternate true, false, true, and so on; with hooks disabled, or with any other value, the
    ''' result is False.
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


    ''' <summary>
    ''' Runs on each Scroll tick. It moves every panel up one pixel, drops a panel that has fully
    ''' left the top, and requests the next item once the last panel's bottom edge rises above the
    ''' panel's bottom. Example: with height 400, a bottom edge at 401 becomes 400 (no request),
    ''' then 399 (request).
    ''' </summary>
    Private Sub mover()
        ' Any error skips only its own line, so Scroll is still re-enabled at the end and the
        ' animation keeps running.
        On Error Resume Next
        Dim ctrToMover As Control
        Dim ctrToDele As Control

        ' With no panels left, the position restarts at 0, so the next item is placed at the
        ' bottom edge.
        If pnMensajes.Controls.Count = 0 Then
            PosUltimoTexto = 0
            mostrarSiguiente()
            Scroll.Enabled = True
            Exit Sub
        Else
            PosUltimoTexto = PosUltimoTexto - 1
        End If

        For Each ctrToMover In pnMensajes.Controls
            ctrToMover.Top = ctrToMover.Top - 1
            If ctrToMover.Top + ctrToMover.Height <= 0 Then
                ' Only the last panel found off-screen is removed on this tick; any other leaves
                ' on a later tick.
                ctrToDele = ctrToMover
            End If
        Next

        If Not ctrToDele Is Nothing Then
            pnMensajes.Controls.Remove(ctrToDele)
            ctrToDele.Dispose()
        End If

        If PosUltimoTexto < pnMensajes.Height Then
            mostrarSiguiente()
        End If
        Scroll.Enabled = True
    End Sub


    ''' <summary>
    ''' Adds one panel below everything else. The panel is Altura high and width percent of
    ''' pnMensajes wide, centred horizontally. Example: width 80 on a 1000-pixel panel gives 800
    ''' wide at Left 100.
    ''' </summary>
    Private Sub mostrar(ByVal texto As String, Optional ByVal EsImagen As Boolean = False)
        On Error Resume Next
        Application.DoEvents()
        Dim usrTextoScroll As New usrTextoScroll
        ' If the last panel is still below the visible area, the new one goes one row height below
        ' its bottom edge (Example: 450 with Altura 50 gives Top 500). Otherwise it starts just
        ' below the visible edge.
        If PosUltimoTexto > pnMensajes.Height Then
            usrTextoScroll.Top = PosUltimoTexto + Configuracion.Altura
        Else
            usrTextoScroll.Top = pnMensajes.Height
        End If

        Dim ancho As Integer = Configuracion.width * pnMensajes.Width / 100
        usrTextoScroll.Left = (pnMensajes.Width - ancho) / 2
        usrTextoScroll.Width = ancho


        usrTextoScroll.Height = Configuracion.Altura
        PosUltimoTexto = usrTextoScroll.Top + usrTextoScroll.Height
        pnMensajes.Controls.Add(usrTextoScroll)

        ' Flips on every panel, so with IsAlternate every other panel gets backColorAlternate.
        isAlter = Not isAlter

        usrTextoScroll.mostrar(texto, Configuracion.FontSize, Configuracion.FontName, Configuracion.FontColor, IIf(Configuracion.FontIsBold, FontStyle.Bold, Nothing), (isAlter And Configuracion.IsAlternate), Configuracion.backColorAlternate, EsImagen)

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Alternation state shared by successive mostrar calls.
    ''' </summary>
    Dim isAlter As Boolean

    ''' <summary>
    ''' Chooses what scrolls next, in priority order: a due advertisement, then a direct message,
    ''' then a hook or an old message, then the default text. Each branch that shows something
    ''' exits; an empty queue starts a background reload and falls through.
    ''' </summary>
    Private Sub mostrarSiguiente()
        On Error Resume Next
        Application.DoEvents()

        If Configuracion.TiempoInactividad = 0 Then VerControl = True
        VerControl = VerControl And MostrarTextos

        If listaPublicidad.Count > 0 And VerControl Then
            ' DateDiff counts minute boundaries crossed. Example: MinPublicidad 5 needs at least 6
            ' boundaries since the last advertisement.
            If DateDiff(DateInterval.Minute, FLastPublicidad, Now) > Configuracion.MinPublicidad Then
                FLastPublicidad = Now
                Dim k As String
                For Each k In listaPublicidad.Keys
                    Dim publi As publicidad = listaPublicidad.Item(k)
                    ' Only the first key is shown, as an image panel, then removed; Return ends
                    ' the choice for this tick.
                    mostrar(publi.DR("publicidad"), True)
                    listaPublicidad.Remove(k)
                    Return
                Next
            End If
        Else
            ' Reached when the list is empty or display is off; in both cases the list is reloaded
            ' in the background when advertising is enabled.
            If Configuracion.hayPublicidad Then
                Dim newThread As New System.Threading.Thread(AddressOf loadPublicidad)
                newThread.Start()
            End If
        End If

        'Leemos los mensajes del DataSet por orden de Posición
        If MensajesDirectos.Count > 0 And VerControl Then
            Dim k As String
            For Each k In MensajesDirectos.Keys
                Dim sms As Mensaje = MensajesDirectos.Item(k)
                Dim bbdd As New clsBBDD
                Dim ds As dataset2
                ' The row is marked shown in the table before it is displayed, so later loads of
                ' the direct queue do not bring it back.
                ds = bbdd.Consulta("select * from mensajes where idmensaje=" & sms.id)
                ds.Tables(0).Rows(0).Item("aparecido") = True
                ds.Tables(0).Rows(0).Item("fechaenvio") = Now
                ds.DB.Actualizar()


                Dim Infomensaje As String = ""
                If Configuracion.verMovil Then
                    Infomensaje = sms.movil & " - "
                End If
                If Configuracion.verFecha Then
                    Infomensaje = sms.fecha & " - " & Infomensaje
                End If

                mostrar(Infomensaje & FiltrarMensaje(sms.mensaje, "999666555544433"))
                sms = Nothing
                MensajesDirectos.Remove(k)
                fLastMensajeDirecto = Now
                Application.DoEvents()
                Exit Sub
            Next
        Else
            ' With no direct message waiting, display turns off once TiempoInactividad seconds
            ' have passed since the last one. A reload is started if the table holds pending rows
            ' for any window.
            If Configuracion.TiempoInactividad > 0 Then
                If DateDiff(DateInterval.Second, fLastMensajeDirecto, Now) > Configuracion.TiempoInactividad Then
                    VerControl = False
                End If
            End If
            Dim bbdd As New clsBBDD
            Dim ds As dataset2
            ds = bbdd.Consulta("Select * from mensajes where aparecido=false order by codsms")
            If ds Is Nothing Then Exit Sub
            If ds.Tables(0).Rows.Count > 0 Then
                Dim newThread As New System.Threading.Thread(AddressOf loadMensajesDirectos)
                newThread.Start()
            End If
        End If
        If DebeAparecerGancho() And VerControl Then 'es para meter un Gancho

            If MensajesFijos.Count > 0 Then
                Dim k As String
                For Each k In MensajesFijos.Keys
                    Application.DoEvents()
                    ' The hook is rebuilt from its key, so the text shown is read when it is
                    ' displayed. Emptying the list starts a reload.
                    Dim Gancho As New Gancho(k)
                    mostrar(Gancho.DR("mensaje"))
                    Gancho = Nothing
                    MensajesFijos.Remove(k)
                    If MensajesFijos.Count = 0 Then
                        contadorMensajesFijos += 1
                        Dim newThread As New System.Threading.Thread(AddressOf loadMensajesFijos)
                        newThread.Start()
                    End If
                    Exit Sub
                Next
            Else
                contadorMensajesFijos += 1
                Dim newThread As New System.Threading.Thread(AddressOf loadMensajesFijos)
                newThread.Start()
            End If

        ElseIf MensajesAntiguos.Count > 0 And VerControl Then
            Dim k As String
            For Each k In MensajesAntiguos.Keys
                Application.DoEvents()
                Dim sms As Mensaje = MensajesAntiguos.Item(k)

                Dim Infomensaje As String = ""
                If Configuracion.verMovil Then
                    Infomensaje = sms.movil & " - " & Infomensaje
                End If
                If Configuracion.verFecha Then
                    Infomensaje = sms.fecha & " - " & Infomensaje
                End If

                ' Old messages are filtered against their own sender, so that number survives the
                ' phone-number passes.
                mostrar(Infomensaje & FiltrarMensaje(sms.mensaje, sms.movil))
                sms = Nothing
                MensajesAntiguos.Remove(k)
                'Si no quedan mensajes los volvemos a cargar
                If MensajesAntiguos.Count = 0 Then
                    contadorMensajesAntiguos += 1
                    Dim newThread As New System.Threading.Thread(AddressOf loadMensajesAntiguos)
                    newThread.Start()
                End If
                Exit Sub
            Next
        Else
            contadorMensajesAntiguos += 1
            Dim newThread As New System.Threading.Thread(AddressOf loadMensajesAntiguos)
            newThread.Start()

        End If
        ' Reached only when no branch above exited; with display off nothing is added, and mover
        ' asks again on the next tick.
        If VerControl Then
            mostrar(Configuracion.textDefault)
        End If

    End Sub

    ''' <summary>
    ''' Reloads every setting from the Ventana row and from the HayFiltros entry in config, applies
    ''' intervals, colours and sizes, rebuilds the filters, and starts the gateway fetch in the
    ''' background. Under On Error Resume Next, a failing column leaves its previous value and the
    ''' rest continue.
    ''' </summary>
    Public Sub RefrescarConfiguracion()
        On Error Resume Next
        Window = New Ventana(idWindow)
        Configuracion.UserSMS = Window.DR("UserSMS")
        If Window.DR("PassSMS") = "" Then
            Configuracion.PassSMS = ""
        Else
            ' A stored password is decrypted with the Rijndael provider of clsCrypt; an empty
            ' stored value stays empty.
            Dim crypt = New clsCrypt(clsCrypt.Providers.RijndaelProvider)
            Configuracion.PassSMS = crypt.Decrypt(Window.DR("PassSMS"), "<PASS_SMS_KEY>")
        End If

        Configuracion.TagSMS = Window.DR("TagSMS")
        Configuracion.FontName = Window.DR("Font")
        Configuracion.FontSize = Window.DR("FontSize")
        Configuracion.FontIsBold = Window.DR("FontIsBold")
        Configuracion.FontColor = Color.FromArgb(Window.DR("FontColor"))
        Configuracion.BackImage = Window.DR("BackImage")
        Configuracion.BackColor1 = Color.FromArgb(Window.DR("BackColor1"))
        Configuracion.BackColor2 = Color.FromArgb(Window.DR("BackColor2"))
        Configuracion.Delay = Window.DR("Delay")
        Configuracion.hayGanchos = Window.DR("HayGanchos")
        Dim bbdd As New clsBBDD
        Dim resul As DataSet = bbdd.Consulta("select valor from  config where clave='HayFiltros'")
        ' Filters are on only when the config value is exactly "1".
        Configuracion.hayFiltros = IIf(resul.Tables(0).Rows(0).Item(0) = "1", True, False)
        Configuracion.hayPublicidad = Window.DR("HayPublicidad")
        Configuracion.SegDelayGancho = Window.DR("SegDelayGancho")
        Configuracion.MinAntiguoMensaje = Window.DR("MinAntiguoMensaje")
        Configuracion.MinPublicidad = Window.DR("MinPublicidad")
        Configuracion.AleatorioPublicidad = Window.DR("AleatorioPublicidad")
        Configuracion.porcentGancho = Window.DR("porcentGancho")
        Configuracion.width = Window.DR("width")
        Configuracion.leftText = Window.DR("lefttext")
        Configuracion.textDefault = Window.DR("textodefault")
        Configuracion.textLogo = Window.DR("textologo")
        Configuracion.TiempoRefresco = Window.DR("TiempoRefresco")
        Configuracion.TextPie = Window.DR("textoPie")
        Configuracion.FontSizeLogo = Window.DR("FontSizeLogo")
        Configuracion.FontSizePie = Window.DR("FontSizePie")
        Configuracion.FontColorLogo = Color.FromArgb(Window.DR("FontColorLogo"))
        Configuracion.TiempoInactividad = Window.DR("tiempoinactividad")
        Configuracion.TiempoVueltaActividad = Window.DR("TiempoVueltaActividad")
        MostrarTextos = Window.DR("MostrarTextos")
        Configuracion.NoEnviarPendientes = Window.DR("NoEnviarPendientes")


        Configuracion.Altura = Window.DR("Height")
        Configuracion.Velocidad = Window.DR("VelocidadScroll")
        Configuracion.AlturaLogo = Window.DR("HeightLogo")
        Configuracion.IsAlternate = Window.DR("isalternate")
        Configuracion.backColorAlternate = Color.FromArgb(Window.DR("BackColorAlternate"))
        Configuracion.CabeceraBackColor = Color.FromArgb(Window.DR("cabecerabackcolor"))
        Configuracion.CabeceraAltura = Window.DR("CabeceraAltura")
        Configuracion.verFecha = Window.DR("verfecha")
        Configuracion.verMovil = Window.DR("vermovil")
        Configuracion.iniciarMensaje = Window.DR("iniciarmensaje")
        Configuracion.FontSizeLogo = Window.DR("FontSizeLogo")
        Configuracion.textLogo = Window.DR("textologo")

        ' TiempoRefresco is in seconds, with a floor of 15 seconds. Example: 10 gives 15000 ms,
        ' and 30 gives 30000 ms.
        Timer1.Interval = 1000 * Configuracion.TiempoRefresco
        If Timer1.Interval < 15000 Then Timer1.Interval = 15000
        ' Milliseconds per one-pixel step. Example: Velocidad 4 gives 20 ms, about 50 pixels per
        ' second; a larger value scrolls more slowly.
        Scroll.Interval = 5 * Configuracion.Velocidad
        pnMensajes.BackColor = Configuracion.BackColor1
        pnMultimedia.BackColor = Configuracion.CabeceraBackColor
        pnMultimedia.Height = Configuracion.CabeceraAltura
        Configuracion.TiempoMultimedia = Window.DR("tiempomultimedia")
        ' The old flag is compared before it is overwritten, so the multimedia viewer reloads only
        ' when the setting changes.
        Dim hayCambiosMultimedia As Boolean = (Configuracion.HayMultimedia <> Window.DR("haymultimedia"))
        Configuracion.HayMultimedia = Window.DR("haymultimedia")
        If hayCambiosMultimedia Then loadMultimedia()
        loadFiltros()
        Dibujar()
        ' The gateway fetch and the direct-queue reload run off the calling thread; refrescarColas
        ' re-enables Timer1 when it finishes.
        Dim newThread As New System.Threading.Thread(AddressOf refrescarColas)
        newThread.Start()

    End Sub

    ''' <summary>
    ''' Resizes and recolours the logo panel and repaints it; any error is swallowed.
    ''' </summary>
    Private Function Dibujar()
        Try
            pnLogo.Height = Configuracion.AlturaLogo
            pnLogo.BackColor = Configuracion.BackColor2
            pnLogo.Refresh()
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Reapplies the configured background colour on every paint, so a settings change shows on the
    ''' next repaint.
    ''' </summary>
    Private Sub PintarMensaje(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnMensajes.Paint
        pnMensajes.BackColor = Configuracion.BackColor1
    End Sub

    ''' <summary>
    ''' Draws textLogo over the logo panel. When footer text is set, FontSizePie × 1.3 pixels are
    ''' reserved at the bottom for it. Example: FontSizePie 10 on a 100-pixel panel gives the logo
    ''' 87 pixels and starts the footer at 87.
    ''' </summary>
    Private Sub PintarLogo(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnLogo.Paint
        Dim fontLogo As Font
        fontLogo = New Font(Configuracion.FontName, Configuracion.FontSizeLogo, FontStyle.Bold, GraphicsUnit.Point)
        Dim rectFStr As RectangleF


        If Configuracion.TextPie.Trim <> "" Then
            rectFStr = New RectangleF(0, 0, pnLogo.Width, pnLogo.Height - (Configuracion.FontSizePie * 1.3))
        Else
            rectFStr = New RectangleF(0, 0, pnLogo.Width, pnLogo.Height)
        End If

        Using SBPie As New SolidBrush(Configuracion.FontColorLogo)
            e.Graphics.DrawString(Configuracion.textLogo, fontLogo, SBPie, rectFStr)
            fontLogo.Dispose()

            If Configuracion.TextPie.Trim <> "" Then
                Dim rectFStrPie As RectangleF
                Dim fontPie As Font
                fontPie = New Font(Configuracion.FontName, Configuracion.FontSizePie, FontStyle.Bold, GraphicsUnit.Point)
                rectFStrPie = New RectangleF(0, pnLogo.Height - (Configuracion.FontSizePie * 1.3), pnLogo.Width, pnLogo.Height)
                e.Graphics.DrawString(Configuracion.TextPie, fontPie, SBPie, rectFStrPie)
                fontPie.Dispose()

            End If
        End Using
        ' A 20×20 red dot in the bottom-right corner signals that the last gateway call failed.
        If errorConexion Then
            e.Graphics.FillEllipse(Brushes.Red, pnLogo.Width - 20, pnLogo.Height - 20, 20, 20)
        End If

    End Sub

    ''' <summary>
    ''' Timer1 is disabled here and re-enabled by refrescarColas, so refresh cycles never overlap.
    ''' </summary>
    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        Timer1.Enabled = False
        ' On the form's thread, as RefrescarConfiguracion sets its controls and filters.
        RefrescarConfiguracion()

    End Sub

    ''' <summary>
    ''' Scroll stays disabled while mover runs, so a slow step cannot be re-entered by the next
    ''' tick.
    ''' </summary>
    Private Sub Scroll_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Scroll.Elapsed
        Scroll.Enabled = False
        mover()
    End Sub

    ''' <summary>
    ''' F3 closes the scroller. With more than one Ventana, the pointer is shown again and ReAbrir
    ''' is called after Close.
    ''' </summary>
    Private Sub frmScroll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then

            Dim listaVentanas As New Ventanas
            If listaVentanas.Count = 1 Then
                Me.Close()
            Else
                Me.Close()
                ShowCursor(-1)

                ReAbrir()
            End If
        End If
    End Sub
#Region "Parametros"

    ''' <summary>
    ''' Value-type settings held in a single field; assignments such as Configuracion.UserSMS change
    ''' that field in place. Units used by the code: TiempoRefresco and TiempoInactividad in
    ''' seconds, MinPublicidad in minutes, width as a percentage of the panel, Velocidad as a
    ''' multiplier of 5 ms.
    ''' </summary>
    Private Structure TConfiguracion
        Public UserSMS As String
        Public PassSMS As String
        Public TagSMS As String
        Public FontName As String
        Public FontSize As Integer
        Public FontIsBold As Boolean
        Public FontColor As Color
        Public BackImage As String
        Public BackColor1 As Color
        Public BackColor2 As Color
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

        Public Altura As Long
        ''' <summary>
        ''' A Byte holds 0 to 255; a larger stored value fails to convert, and under On Error Resume
        ''' Next the previous speed is kept.
        ''' </summary>
        Public Velocidad As Byte
        Public AlturaLogo As Long
        Public IsAlternate As Boolean
        Public backColorAlternate As Color
        Public CabeceraBackColor As Color
        Public CabeceraAltura As Integer
        Public verFecha As Boolean
        Public verMovil As Boolean
        Public HayMultimedia As Boolean
        ''' <summary>
        ''' Also a Byte, so the same 0 to 255 range applies to the multimedia display time.
        ''' </summary>
        Public TiempoMultimedia As Byte
        Public iniciarMensaje As String

    End Structure

#End Region

End Class
