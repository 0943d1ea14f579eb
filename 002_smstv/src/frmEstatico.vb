' Runs a full-screen board for one display window (idWindow) that stacks a configured number of
' scrolling text slots and refills them in rounds. Settings come from the window's database row,
' and new SMS are fetched from a gateway and stored as pending rows. Adverts, pending direct
' messages, Gancho rows and already shown messages wait in sorted queues, and mostrarSiguiente
' takes one item from them for each slot. Load seeds the fetch position, reads the settings, fills
' the queues and builds the first round. TimerVentanas then rebuilds every slot each
' TiempoExposicion seconds, while Timer1 re-reads the settings and refreshes the queues on
' background threads, which share them with the form through the colas lock.
Imports libsmstv

Public Class frmEstatico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Win32 cursor display counter goes down when the call gets 0 and up when it gets any
    ''' nonzero value. Load hides the cursor, and Closing and F3 show it again.
    ''' </summary>
    Private Declare Function ShowCursor Lib "user32" (ByVal bShow As Integer) As Integer

    ''' <summary>
    ''' Settings copied from the window row by RefrescarConfiguracion, plus the global HayFiltros
    ''' flag. The form keeps one copy by value in Configuracion, and the display code and the queue
    ''' loaders read from it.
    ''' </summary>
    Private Structure TConfiguracion
        Public UserSMS As String
        Public PassSMS As String
        Public TagSMS As String

        Public FontName As String
        Public FontSize As Integer
        Public FontIsBold As Boolean
        Public FontColor As Drawing.Color

        Public BackImage As String
        Public BackColor1 As Drawing.Color
        Public BackColor2 As Drawing.Color

        Public hayGanchos As Boolean
        Public hayFiltros As Boolean
        Public hayPublicidad As Boolean

        Public Delay As Long

        Public SegDelayGancho As Long
        ''' <summary>
        ''' Read by DebeAparecerGancho. 0 shows a Gancho in every slot, 1 shows one in every other
        ''' slot, 2 never shows one, and any other value also gives False.
        ''' </summary>
        Public porcentGancho As Integer
        ''' <summary>
        ''' Used as the TOP count in loadMensajesAntiguos, so it sets how many shown messages are
        ''' replayed in each batch.
        ''' </summary>
        Public MinAntiguoMensaje As Integer
        ''' <summary>
        ''' Minimum number of whole minutes between two adverts.
        ''' </summary>
        Public MinPublicidad As Integer
        Public AleatorioPublicidad As Boolean

        ''' <summary>
        ''' Percentage of the panel width that each slot takes. The slot is centred horizontally.
        ''' </summary>
        Public width As Integer
        Public leftText As Long

        Public textDefault As String

        Public textLogo As String

        Public TiempoRefresco As Integer

        Public TextPie As String
        Public FontColorLogo As System.Drawing.Color
        Public FontSizePie As Integer
        Public FontSizeLogo As Integer

        ''' <summary>
        ''' Seconds without a direct message before VerControl is switched off. 0 keeps VerControl
        ''' on.
        ''' </summary>
        Public TiempoInactividad As Integer
        ''' <summary>
        ''' Number of pending rows that switches VerControl back on. For example, with 5, a load
        ''' that finds 5 or more rows turns it on.
        ''' </summary>
        Public TiempoVueltaActividad As Integer
        Public NoEnviarPendientes As Boolean

        Public Altura As Long
        Public Velocidad As Byte
        Public AlturaLogo As Long

        Public IsAlternate As Boolean
        Public backColorAlternate As Color
        Public CabeceraBackColor As Drawing.Color
        Public CabeceraAltura As Integer
        Public verFecha As Boolean
        Public verMovil As Boolean

        Public HayMultimedia As Boolean
        Public TiempoMultimedia As Byte

        Public iniciarMensaje As String
        ''' <summary>
        ''' Number of stacked slots in each round. Slot height is the panel height divided by this
        ''' value.
        ''' </summary>
        Public NumWindows As Byte
        ''' <summary>
        ''' Seconds that each round stays on screen before TimerVentanas rebuilds it.
        ''' </summary>
        Public TiempoExposicion As Integer
    End Structure
    ''' <summary>
    ''' Zero-based index of the slot being filled. It sets the slot's vertical position in mostrar.
    ''' </summary>
    Private numVentana As Byte
    Private Mensajes As New Hashtable
    ''' <summary>
    ''' Maps a regex pattern to its replacement text, for FiltrarMensaje. Rebuilt by loadFiltros.
    ''' </summary>
    Private Filtros As New Hashtable
    ''' <summary>
    ''' Gancho rows keyed by idgancho as a string. SortedList orders string keys as text, so "10"
    ''' comes before "9".
    ''' </summary>
    Private MensajesFijos As New SortedList
    ''' <summary>
    ''' Pending messages. Gateway messages are keyed by codsms; messages with code 0 are keyed by
    ''' their negated idmensaje, so the two kinds never share a key.
    ''' </summary>
    Private MensajesDirectos As New SortedList
    ''' <summary>
    ''' Already shown messages, replayed when nothing else is due.
    ''' </summary>
    Private MensajesAntiguos As New SortedList
    Private ColaPublicidad As New SortedList
    ' Held by the queue loaders, which run on their own threads, and while the slots are filled, so
    ' a queue is never rebuilt while it is read.
    Private ReadOnly colas As New Object

    Dim Configuracion As TConfiguracion
    Dim Window As Ventana
    Private msgServer As New clsGetSMS
    ''' <summary>
    ''' Highest gateway code known. It is passed to getSMS so that only newer messages are
    ''' requested.
    ''' </summary>
    Private lastMessage As Long = 0
    Private contadorMensajesFijos As Integer = 0
    Private contadorMensajesAntiguos As Integer = 0
    ''' <summary>
    ''' Toggles between 0 and 1 when porcentGancho is 1, so that Gancho slots alternate with other
    ''' slots.
    ''' </summary>
    Dim NPorcentGancho As Integer = 0
    ''' <summary>
    ''' Starts at Date.MinValue, so the first minute check in mostrarSiguiente passes and an advert
    ''' can appear at once, unless loadMensajesDirectos has already set this field to Now.
    ''' </summary>
    Dim FLastPublicidad As Date
    ''' <summary>
    ''' Starts at Date.MinValue. With TiempoInactividad above 0, the first inactivity check
    ''' therefore turns VerControl off until a direct message is shown or enough pending rows
    ''' arrive.
    ''' </summary>
    Dim fLastMensajeDirecto As Date
    ''' <summary>
    ''' Gate for everything shown in a slot. When it is False, mostrarSiguiente only starts queue
    ''' reloads and leaves the slot empty.
    ''' </summary>
    Dim VerControl As Boolean
    Public idWindow As Long
    Private MostrarTextos As Boolean
    Private errorConexion As Boolean
    ''' <summary>
    ''' Flipped on every slot and never reset between rounds. With 3 slots, one round gets alternate
    ''' backgrounds True, False, True and the next round False, True, False.
    ''' </summary>
    Private c As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When NoEnviarPendientes is set, marks every pending row of this window as shown, with
    ''' fechaenvio set to now, so that old pending messages are not displayed. If rows exist and the
    ''' flag is off, the method leaves them as they are.
    ''' </summary>
    Public Sub loadMensajesDirectosComprobar()
        Dim DB As New clsBBDD
        Dim ds As dataset2
        ds = DB.Consulta("Select * from mensajes where idwindow=" & idWindow & " and aparecido=false order by codsms")
        If ds Is Nothing Then Exit Sub
        If ds.Tables(0).Rows.Count > 0 Then If Not Configuracion.NoEnviarPendientes Then Exit Sub
        Dim vdr As DataRow
        For Each vdr In ds.Tables(0).Rows
            vdr.Item("aparecido") = True
            vdr.Item("fechaenvio") = Now
        Next
        ' Writes the edited rows back through the data set's own connection. This also runs when
        ' no row was changed.
        ds.DB.Actualizar()
    End Sub

    Private Sub frmEstatico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hides the cursor for the whole life of the form.
        ShowCursor(0)
        Dim db As New clsBBDD
        Dim ds As DataSet
        ' Seeds lastMessage so the server fetch resumes after the newest stored message. With no
        ' rows it stays 0.
        ds = db.Consulta("select codsms from mensajes where idWindow=" & idWindow)
        If Not ds Is Nothing Then
            ' The highest gateway code stored; direct messages have code 0.
            For Each fila As DataRow In ds.Tables(0).Rows
                If CLng(fila(0)) > lastMessage Then lastMessage = CLng(fila(0))
            Next
        End If
        db.Cerrar()
        db = Nothing

        ' RefrescarConfiguracion must run before the loaders, because they read hayGanchos,
        ' hayPublicidad and MinAntiguoMensaje. cargarVentanas comes last because it needs
        ' NumWindows and filled queues. NoEnviarPendientes is read first, as
        ' RefrescarConfiguracion starts the thread that loads the pending messages.
        Configuracion.NoEnviarPendientes = New Ventana(idWindow).DR("NoEnviarPendientes")
        ' Runs before RefrescarConfiguracion, so that the pending rows are marked as shown before
        ' loadMensajesDirectos reads them on its thread.
        loadMensajesDirectosComprobar()
        RefrescarConfiguracion()
        loadMensajesAntiguos()
        loadMensajesFijos()
        loadPublicidad()
        ' Under Mono the maximized window keeps its designed size until it is shown, so it takes
        ' the screen's size here, for the first round's slots.
        Me.Size = Screen.FromControl(Me).WorkingArea.Size
        cargarVentanas()
    End Sub
    Private Sub frmEstatico_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ShowCursor(-1)
    End Sub

    ''' <summary>
    ''' Runs on its own thread. Timer1 is enabled again only after the gateway fetch and the
    ''' pending-message load have both finished.
    ''' </summary>
    Private Sub refrescarColas()
        loadMensajesServer()
        loadMensajesDirectos()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Rebuilds the pattern map only when HayFiltros is on, and leaves it empty when the flag is
    ''' off. The local Filtros collection hides the field, hence Me.Filtros. For a duplicate
    ''' pattern, the first replacement is kept, and rows that fail are skipped.
    ''' </summary>
    Public Function loadFiltros()
        Filtros = New Hashtable

        If Configuracion.hayFiltros Then
            Dim Filtros As New Filtros
            Dim itemFiltro As Filtro
            For Each itemFiltro In Filtros
                Try
                    If Not Me.Filtros.ContainsKey(CStr(itemFiltro.DR.Item("filtro"))) Then Me.Filtros.Add(CStr(itemFiltro.DR.Item("filtro")), itemFiltro.DR.Item("sustituir"))
                Catch
                End Try

            Next

        End If
    End Function


    ''' <summary>
    ''' Replaces the Gancho queue under colas. When hayGanchos is off the queue stays empty, so
    ''' mostrarSiguiente keeps starting this loader.
    ''' </summary>
    Public Sub loadMensajesFijos()
        SyncLock colas
            MensajesFijos = New SortedList
            If Configuracion.hayGanchos Then

                Dim Ganchos As New Ganchos(idWindow)
                Dim Gancho As Gancho
                For Each Gancho In Ganchos
                    If Not MensajesFijos.ContainsKey(CStr(Gancho.DR.Item("idgancho"))) Then MensajesFijos.Add(CStr(Gancho.DR.Item("idgancho")), Gancho)

                Next
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Replaces the pending queue with this window's unshown rows, excluding numbers in listanegra,
    ''' in codsms order. Rows are not marked as shown here; mostrarSiguiente does that as each one
    ''' is displayed.
    ''' </summary>
    Public Sub loadMensajesDirectos()
        SyncLock colas
            MensajesDirectos = New SortedList
            Dim db As New clsBBDD
            Dim ds As DataSet
            ds = db.Consulta("Select * from mensajes where idwindow=" & idWindow & " and movil Not in (select movil from listanegra) AND aparecido=false order by codsms")
            If ds Is Nothing Then Exit Sub
            ' Enough pending rows switch display back on. FLastPublicidad is set to now at the
            ' same time, so no advert appears for the next MinPublicidad minutes. With
            ' TiempoVueltaActividad at 0, every successful load switches display on.
            If ds.Tables(0).Rows.Count >= Configuracion.TiempoVueltaActividad Then
                FLastPublicidad = Now
                VerControl = True
            End If
            Dim msg As Mensaje
            Dim vdr As DataRow
            For Each vdr In ds.Tables(0).Rows
                msg = New Mensaje
                msg.codigo = vdr("codsms")
                msg.mensaje = vdr("mensaje")
                msg.movil = vdr("movil")
                msg.fecha = vdr("fecha")
                msg.id = vdr("idmensaje")
                ' Messages with code 0 are direct messages. For example, idmensaje 42 is keyed as
                ' "-42".
                If CDbl(msg.codigo) = 0 Then

                    Try
                        If Not MensajesDirectos.ContainsKey(CStr(CDbl(msg.id) * -1)) Then MensajesDirectos.Add(CStr(CDbl(msg.id) * -1), msg)
                    Catch
                    End Try
                Else
                    Try
                        If Not MensajesDirectos.ContainsKey(msg.codigo) Then MensajesDirectos.Add(msg.codigo, msg)
                    Catch
                    End Try
                End If
            Next

        End SyncLock
    End Sub
    ''' <summary>
    ''' Replaces the advert queue under colas, keyed by idPublicidad. When hayPublicidad is off the
    ''' queue stays empty.
    ''' </summary>
    Public Sub loadPublicidad()
        SyncLock colas
            ColaPublicidad = New SortedList
            If Configuracion.hayPublicidad Then
                Dim ds As New publicidads(idWindow)
                Dim anuncio As publicidad
                For Each anuncio In ds
                    ColaPublicidad.Add(CStr(anuncio.DR.Item("idPublicidad")), anuncio)
                Next
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Passes the window id and the per-image time to the multimedia viewer and makes it visible.
    ''' This is called only when HayMultimedia changes.
    ''' </summary>
    Private Sub loadMultimedia()
        If Not Configuracion.HayMultimedia Then Exit Sub
        UsrVisorMultimedia1._idWindow = idWindow
        UsrVisorMultimedia1.Visible = True
        UsrVisorMultimedia1.TiempoImagen = Configuracion.TiempoMultimedia
        UsrVisorMultimedia1.Cargar(Configuracion.TiempoMultimedia)

    End Sub

    ''' <summary>
    ''' Replaces the replay queue with the newest shown messages of this window, excluding numbers
    ''' in listanegra.
    ''' </summary>
    Public Sub loadMensajesAntiguos()
        SyncLock colas

            MensajesAntiguos = New SortedList
            Dim db As New clsBBDD
            Dim ds As DataSet
            ' Takes the MinAntiguoMensaje most recent shown messages by codsms. A value of 0 gives no
            ' rows.
            ds = db.Consulta("Select top " & Configuracion.MinAntiguoMensaje & " * from mensajes where idwindow=" & idWindow & " and aparecido=true AND movil Not in (select movil from listanegra) order by codsms desc")
            If ds Is Nothing Then Exit Sub
            Dim msg As Mensaje
            Dim vdr As DataRow
            For Each vdr In ds.Tables(0).Rows
                msg = New Mensaje
                msg.codigo = vdr("codsms")
                msg.mensaje = vdr("mensaje")
                msg.movil = vdr("movil")
                msg.fecha = vdr("fecha")
                msg.id = vdr("idmensaje")
                ' Here direct messages are keyed by their plain idmensaje, not its negation as in
                ' MensajesDirectos.
                If CDbl(msg.codigo) = 0 Then

                    Try
                        If Not MensajesAntiguos.ContainsKey(msg.id) Then MensajesAntiguos.Add(msg.id, msg)
                    Catch
                    End Try
                Else
                    Try
                        If Not MensajesAntiguos.ContainsKey(msg.codigo) Then MensajesAntiguos.Add(msg.codigo, msg)
                    Catch
                    End Try
                End If
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' Fetches new messages from the gateway after lastMessage and stores each unseen one as a
    ''' pending row for this window. A Nothing result sets the connection-error dot on the logo
    ''' panel and stores nothing.
    ''' </summary>
    Public Sub loadMensajesServer()

        Dim msgs As Mensajes = msgServer.getSMS(Configuracion.UserSMS, Configuracion.PassSMS, Configuracion.TagSMS, lastMessage, 10, Configuracion.iniciarMensaje)
        If msgs Is Nothing Then
            errorConexion = True
            pnLogo.Refresh()
            Exit Sub
        Else
            errorConexion = False
            pnLogo.Refresh()
        End If
        Dim msg As Mensaje
        If msgs.Count > 0 Then
            ' The first returned item's code becomes the new lastMessage, so the next fetch
            ' continues from it.
            lastMessage = CLng(msgs.Item(0).codigo)
            For Each msg In msgs
                Dim db As New clsBBDD
                Dim msgServidor As New clsMensajeServer(0)
                Dim ds As DataSet
                ' A row is inserted only when no row with that codsms exists in any window, and not
                ' when the count fails. Double quotes are doubled inside the quoted literal.
                ds = db.Consulta("select count(codsms) from mensajes where codsms=" & """" & Replace(msg.codigo, """", """""") & """")
                ' The new row gets only the window, code, text, phone and current time. Its other
                ' columns come from clsMensajeServer.
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows(0).Item(0) = 0 Then
                    msgServidor.DR.Item("idwindow") = idWindow
                    msgServidor.DR("codsms") = msg.codigo
                    msgServidor.DR("mensaje") = msg.mensaje
                    msgServidor.DR("movil") = msg.movil
                    msgServidor.DR("fecha") = Now
                    msgServidor.update()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes phone numbers from a message, apart from the sender's own number, then applies every
    ''' filter pattern. The sender's number is compared without its first four characters:
    ''' "0034612345678" becomes "612345678".
    ''' </summary>
    Private Function FiltrarMensaje(ByVal textoMensaje As String, ByVal telefono As String) As String
        Dim Cadena As String = " " & textoMensaje & " "
        ' The class [9|8|6] also matches a "|". Each 9-digit match that differs from the sender's
        ' number is removed from the text wherever it occurs.
        Dim regex As New System.Text.RegularExpressions.Regex("[9|8|6]([0-9]){8}", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim Matches As System.Text.RegularExpressions.MatchCollection
        Matches = regex.Matches(Cadena)
        If Matches.Count > 0 Then
            Dim Match As System.Text.RegularExpressions.Match
            For Each Match In Matches
                If Match.Result("$0") <> Mid(telefono, 5) Then Cadena = Replace(Cadena, Match.Result("$0"), "")
            Next
        End If
        ' Second pass: starting at the first 9, 8, 6 or "|", every later digit in the text is
        ' gathered, even where spaces or letters split them. This catches numbers written in
        ' pieces.
        regex = New System.Text.RegularExpressions.Regex("[9|8|6]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Matches = regex.Matches(Cadena)
        If Matches.Count > 0 Then
            Dim Match As System.Text.RegularExpressions.Match
            Match = Matches.Item(0)
            Dim i As Integer = 0
            Dim k As Integer = 0
            Dim NumeroAux As String = Match.Result("$0")
            Dim dirs As String = Match.Index & "|"
            ' Mid counts from 1: the scan starts after the first digit and keeps 0-based positions,
            ' as Remove takes them.
            For i = Match.Index + 2 To Cadena.Length
                If Mid(Cadena, i, 1) Like "[0-9]" Then
                    NumeroAux = NumeroAux & Mid(Cadena, i, 1)
                    dirs = dirs & (i - 1) & "|"
                End If
            Next

            ' More than 7 gathered digits count as a number. For example, "6 12 34 56 7" gathers
            ' "61234567" (8 digits), and every gathered digit is removed.
            If NumeroAux.Length > 7 Then
                If NumeroAux <> Mid(telefono, 5) Then
                    Dim direcciones() As String = Split(dirs, "|")

                    Dim direccion As String
                    Dim desplazar As Long

                    ' Each removal moves later characters one place left, so desplazar subtracts
                    ' the number of removals so far. Positions 5|7|8 become removals at 5, 6 and
                    ' 6.
                    For Each direccion In direcciones

                        If direccion <> "" Then
                            On Error Resume Next
                            Cadena = Cadena.Remove(CDbl(direccion) - desplazar, 1)
                            desplazar += 1
                            On Error GoTo 0
                        End If

                    Next
                End If

            End If
        End If
        Dim f As String
        ' Each key is used as a case-insensitive regex pattern. A pattern that fails leaves the
        ' text as it is and the loop moves on.
        For Each f In Filtros.Keys
            On Error Resume Next
            Cadena = System.Text.RegularExpressions.Regex.Replace(Cadena, f, CStr(Filtros.Item(f)), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            On Error GoTo 0
        Next
        ' Trim removes the spaces added around the text at the start.
        Return Cadena.Trim
    End Function
    ''' <summary>
    ''' Applies the same phone-number passes as FiltrarMensaje, but handles the filters as words
    ''' rather than raw regexes.
    ''' </summary>
    Private Function FiltrarMensaje_old(ByVal textoMensaje As String, ByVal telefono As String) As String
        Dim Cadena As String = " " & textoMensaje & " "
        Dim regex As New System.Text.RegularExpressions.Regex("[9|8|6]([0-9]){8}", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim Matches As System.Text.RegularExpressions.MatchCollection
        Matches = regex.Matches(Cadena)
        If Matches.Count > 0 Then
            Dim Match As System.Text.RegularExpressions.Match
            For Each Match In Matches
                If Match.Result("$0") <> Mid(telefono, 5) Then Cadena = Replace(Cadena, Match.Result("$0"), "")
            Next
        End If
        regex = New System.Text.RegularExpressions.Regex("[9|8|6]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Matches = regex.Matches(Cadena)
        If Matches.Count > 0 Then
            Dim Match As System.Text.RegularExpressions.Match
            Match = Matches.Item(0)
            Dim i As Integer = 0
            Dim k As Integer = 0
            Dim NumeroAux As String = Match.Result("$0")
            Dim dirs As String = Match.Index & "|"
            For i = Match.Index + 1 To Cadena.Length
                If Mid(Cadena, i, 1) Like "[0-9]" Then
                    NumeroAux = NumeroAux & Mid(Cadena, i, 1)
                    dirs = dirs & i & "|"
                End If
            Next

            If NumeroAux.Length > 7 Then
                If NumeroAux <> Mid(telefono, 5) Then
                    Dim direcciones() As String = Split(dirs, "|")

                    Dim direccion As String
                    Dim desplazar As Long

                    For Each direccion In direcciones

                        If direccion <> "" Then
                            On Error Resume Next
                            Cadena = Cadena.Remove(CDbl(direccion) - desplazar, 1)
                            desplazar += 1
                            On Error GoTo 0
                        End If

                    Next
                End If

            End If
        End If
        Dim f As String
        For Each f In Filtros.Keys
            ' A key ending in "*" needs a non-word character or a digit before it. Any other key
            ' needs one on both sides.
            If f.EndsWith("*") Then
                regex = New System.Text.RegularExpressions.Regex("[\W|\d]" & f, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Else
                regex = New System.Text.RegularExpressions.Regex("[\W|\d]" & f & "[\W|\d]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            End If
            Matches = regex.Matches(Cadena)
            If Matches.Count > 0 Then
                Dim Match As System.Text.RegularExpressions.Match
                Match = Matches.Item(0)
                If f.EndsWith("*") Then
                    ' Mid drops the boundary characters from the first match, and that text is
                    ' then replaced everywhere. For example, " malo." gives "malo".
                    Cadena = Replace(Cadena, Mid(Match.Result("$0"), 2, Match.Result("$0").Length - 1), Filtros.Item(f))
                Else
                    Cadena = Replace(Cadena, Mid(Match.Result("$0"), 2, Match.Result("$0").Length - 2), Filtros.Item(f))
                End If
            End If
        Next
        Return Cadena.Trim
    End Function
    ''' <summary>
    ''' Decides whether the next slot should show a Gancho, following porcentGancho.
    ''' </summary>
    Private Function DebeAparecerGancho() As Boolean
        If Configuracion.porcentGancho = 2 Then Return False
        If Configuracion.porcentGancho = 0 Then Return True
        If Configuracion.porcentGancho = 1 Then
            If Configuracion.hayGanchos Then
                ' Mode 1 alternates: the first call returns True, the next returns False, and so
                ' on.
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
    ''' Copies the old slots into an array before Clear, then disposes them. Clear alone does not
    ''' dispose controls, and disposing while iterating Controls would change the collection.
    ''' </summary>
    Private Sub cargarVentanas()
        Dim anteriores(pnMensajes.Controls.Count - 1) As Control
        pnMensajes.Controls.CopyTo(anteriores, 0)
        pnMensajes.Controls.Clear()
        For Each anterior As Control In anteriores : anterior.Dispose() : Next
        Dim i As Byte
        ' The lock is held for the whole round. Loader threads started from mostrarSiguiente wait
        ' on colas until this round ends, so queues are swapped only between rounds.
        SyncLock colas
            For i = 1 To Configuracion.NumWindows
                ' numVentana must be set before mostrarSiguiente, because mostrar reads it to place the
                ' slot.
                numVentana = i - 1
                mostrarSiguiente()
            Next
        End SyncLock
        ' Restarts the round timer, which its handler disabled.
        TimerVentanas.Enabled = True
    End Sub
    ''' <summary>
    ''' Adds one scrolling slot at the position numVentana gives and starts it with the current font
    ''' and colours. Errors are ignored.
    ''' </summary>
    Private Sub mostrar(ByVal texto As String, Optional ByVal EsImagen As Boolean = False)
        On Error Resume Next
        Application.DoEvents()
        Dim c As Integer
        Dim shape As New usrTextoScroll
        ' For example, with a 1000x600 panel, NumWindows 3 and width 80: Top is numVentana*200,
        ' the slot is 800 wide at Left 100, and its Height is 200.
        shape.Top = numVentana * (pnMensajes.Height / Configuracion.NumWindows)
        c = Configuracion.width * pnMensajes.Width / 100
        shape.Left = (pnMensajes.Width - c) / 2
        shape.Width = c
        shape.Height = pnMensajes.Height / Configuracion.NumWindows
        pnMensajes.Controls.Add(shape)
        Me.c = Not Me.c
        ' A non-bold font passes Nothing, which converts to FontStyle.Regular.
        shape.mostrar(texto, Configuracion.FontSize, Configuracion.FontName, Configuracion.FontColor, IIf(Configuracion.FontIsBold, FontStyle.Bold, Nothing), Me.c And Configuracion.IsAlternate, Configuracion.backColorAlternate, EsImagen)
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Fills one slot with the first item that is due, checked in priority order: an advert, then a
    ''' pending direct message, then a Gancho or a replayed message, then the default text. Each
    ''' branch that shows an item exits, and empty queues start a reload on a new thread.
    ''' </summary>
    Private Sub mostrarSiguiente()
        On Error Resume Next
        Application.DoEvents()
        If Configuracion.TiempoInactividad = 0 Then VerControl = True
        ' With MostrarTextos off, VerControl stays False, so every slot is left empty.
        VerControl = VerControl And MostrarTextos
        If ColaPublicidad.Count > 0 And VerControl Then
            ' An advert is shown only when more than MinPublicidad minutes have passed since the
            ' last one. Only the first advert by key is shown, and it is removed from the queue.
            If DateDiff(DateInterval.Minute, FLastPublicidad, Now) > Configuracion.MinPublicidad Then
                FLastPublicidad = Now
                Dim idPublicidad As String
                For Each idPublicidad In ColaPublicidad.Keys
                    Dim publ As publicidad = ColaPublicidad.Item(idPublicidad)
                    mostrar(publ.DR.Item("publicidad"), True)
                    ColaPublicidad.Remove(idPublicidad)
                    Exit Sub
                Next
            End If
        Else
            ' An empty queue or VerControl being False reloads the adverts, so they repeat once
            ' all have been shown.
            If Configuracion.hayPublicidad Then
                Dim thLoadPublicidad As New System.Threading.Thread(AddressOf loadPublicidad)
                thLoadPublicidad.Start()
            End If
        End If
        ' Only the first pending message is shown. Its row is marked as shown, with fechaenvio,
        ' before it is displayed.
        If MensajesDirectos.Count > 0 And VerControl Then
            Dim key As String

            For Each key In MensajesDirectos.Keys
                Dim Msg As Mensaje
                Msg = MensajesDirectos.Item(key)
                Dim DB As New clsBBDD
                Dim ds As dataset2
                ds = DB.Consulta("select * from mensajes where idmensaje=" & Msg.id)
                ds.Tables(0).Rows(0).Item("aparecido") = True
                ds.Tables(0).Rows(0).Item("fechaenvio") = Now
                ds.DB.Actualizar()
                Dim cabezera As String = ""
                If Configuracion.verMovil Then cabezera = Msg.movil & " - "
                If Configuracion.verFecha Then cabezera = Msg.fecha & " - " & cabezera
                ' A fixed number stands in for the sender, so no number in a direct message is
                ' kept as the sender's own.
                mostrar(cabezera & FiltrarMensaje(Msg.mensaje, "999666555544433"))
                Msg = Nothing
                MensajesDirectos.Remove(key)
                fLastMensajeDirecto = Now
                Application.DoEvents()
                Exit Sub

            Next
        Else
            If Configuracion.TiempoInactividad > 0 Then If DateDiff(DateInterval.Second, fLastMensajeDirecto, Now) > Configuracion.TiempoInactividad Then VerControl = False
            Dim db As New clsBBDD
            Dim ds As dataset2
            ' This check counts unshown rows of every window, not only this one.
            ds = db.Consulta("Select * from mensajes where aparecido=false order by codsms")
            If ds Is Nothing Then Exit Sub
            If ds.Tables(0).Rows.Count > 0 Then
                Dim thLoadMensajes As New System.Threading.Thread(AddressOf loadMensajesDirectos)
                thLoadMensajes.Start()
            End If

        End If

        ' Reached when no advert or direct message was shown. Either a Gancho or a replayed
        ' message is chosen.
        If DebeAparecerGancho() And VerControl Then
            If MensajesFijos.Count > 0 Then
                Dim key As String

                For Each key In Me.MensajesFijos.Keys
                    Application.DoEvents()
                    ' Each Gancho row is read again by its key, so its text is current.
                    Dim ganchoActual As New Gancho(CLng(key))

                    mostrar(ganchoActual.DR.Item("mensaje"))
                    ganchoActual = Nothing
                    MensajesFijos.Remove(key)
                    ' When the last Gancho is taken, a reload starts, so the queue refills for the
                    ' next round.
                    If MensajesFijos.Count = 0 Then
                        contadorMensajesFijos += 1
                        Dim thLoadMensajes As New System.Threading.Thread(AddressOf loadMensajesFijos)
                        thLoadMensajes.Start()
                    End If
                    Exit Sub
                Next
            Else
                contadorMensajesFijos += 1
                Dim thLoadMensajes As New System.Threading.Thread(AddressOf loadMensajesFijos)
                thLoadMensajes.Start()
            End If

        ElseIf MensajesAntiguos.Count > 0 And VerControl Then
            Dim key As String

            For Each key In MensajesAntiguos.Keys
                Application.DoEvents()
                Dim Msg As Mensaje
                Msg = MensajesAntiguos.Item(key)
                Dim cabezera As String = ""
                If Configuracion.verMovil Then cabezera = Msg.movil & " - " & cabezera
                If Configuracion.verFecha Then cabezera = Msg.fecha & " - " & cabezera
                mostrar(cabezera & FiltrarMensaje(Msg.mensaje, Msg.movil))
                Msg = Nothing
                MensajesAntiguos.Remove(key)
                ' When the last replayed message is taken, a reload starts.
                If MensajesAntiguos.Count = 0 Then
                    contadorMensajesAntiguos += 1
                    Dim thLoadMensajes As New System.Threading.Thread(AddressOf loadMensajesAntiguos)
                    thLoadMensajes.Start()
                End If
                Exit Sub
            Next
        Else
            contadorMensajesAntiguos += 1
            Dim thLoadMensajes As New System.Threading.Thread(AddressOf loadMensajesAntiguos)
            thLoadMensajes.Start()
        End If
        ' Reached only when the chosen queue was empty. If VerControl is False the slot stays
        ' empty.
        If VerControl Then mostrar(Configuracion.textDefault)
    End Sub
    ''' <summary>
    ''' Reads the window row into Configuracion and applies it to the timers and panels. Each
    ''' failing read leaves that field unchanged and the method continues. Each call ends by
    ''' starting a queue refresh thread.
    ''' </summary>
    Public Sub RefrescarConfiguracion()
        On Error Resume Next
        Window = New Ventana(idWindow)
        Configuracion.UserSMS = Window.DR.Item("UserSMS")
        ' An empty password is kept empty. Any other value is decrypted with the Rijndael
        ' provider.
        If Window.DR.Item("PassSMS") = "" Then
            Configuracion.PassSMS = ""
        Else
            Dim crypt As New clsCrypt(clsCrypt.Providers.RijndaelProvider)
            Configuracion.PassSMS = crypt.Decrypt(Window.DR.Item("PassSMS"), "<PASS_SMS_KEY>")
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
        ' HayFiltros is a global setting from the config table, not a window setting; only "1"
        ' turns it on.
        Dim ds As DataSet = db.Consulta("select valor from  config where clave='HayFiltros'")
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
        MostrarTextos = Window.DR.Item("MostrarTextos")
        Configuracion.NoEnviarPendientes = Window.DR.Item("NoEnviarPendientes")

        Configuracion.Altura = Window.DR.Item("Height")
        Configuracion.Velocidad = Window.DR.Item("VelocidadScroll")
        Configuracion.AlturaLogo = Window.DR.Item("HeightLogo")
        Configuracion.IsAlternate = Window.DR.Item("isalternate")
        Configuracion.backColorAlternate = System.Drawing.Color.FromArgb(Window.DR.Item("BackColorAlternate"))
        Configuracion.CabeceraBackColor = System.Drawing.Color.FromArgb(Window.DR.Item("cabecerabackcolor"))
        Configuracion.CabeceraAltura = Window.DR.Item("CabeceraAltura")
        Configuracion.verFecha = Window.DR.Item("verfecha")
        Configuracion.verMovil = Window.DR.Item("vermovil")
        Configuracion.iniciarMensaje = Window.DR.Item("iniciarmensaje")
        Configuracion.NumWindows = Window.DR.Item("numWindows")

        Configuracion.TiempoExposicion = Window.DR.Item("TiempoExposicion")
        ' Seconds are converted to milliseconds: a TiempoExposicion of 20 gives 20000.
        TimerVentanas.Interval = 1000 * Configuracion.TiempoExposicion
        Configuracion.FontSizeLogo = Window.DR.Item("FontSizeLogo")
        Configuracion.textLogo = Window.DR.Item("textologo")

        Timer1.Interval = 1000 * Configuracion.TiempoRefresco
        ' The refresh period has a floor of 15 seconds: a TiempoRefresco of 5 still gives 15000.
        If Timer1.Interval < 15000 Then Timer1.Interval = 15000

        pnMensajes.BackColor = Configuracion.BackColor1
        pnMultimedia.BackColor = Configuracion.CabeceraBackColor
        pnMultimedia.Height = Configuracion.CabeceraAltura

        Configuracion.TiempoMultimedia = Window.DR.Item("tiempomultimedia")
        ' The viewer is reloaded only when HayMultimedia changes. The field starts False, so the
        ' first call loads the viewer only when the setting is on.
        Dim Refrescar As Boolean = Configuracion.HayMultimedia <> Window.DR.Item("haymultimedia")
        Configuracion.HayMultimedia = Window.DR.Item("haymultimedia")
        If Refrescar Then loadMultimedia()
        loadFiltros()
        Dibujar()
        Dim threfrescarColas As New System.Threading.Thread(AddressOf refrescarColas)
        threfrescarColas.Start()
    End Sub
    ''' <summary>
    ''' Applies the logo panel's height and colour, then repaints it so that the logo text and error
    ''' dot are redrawn.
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
    ''' Reapplies BackColor1 on every paint of the message panel.
    ''' </summary>
    Private Sub PintarMensaje(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnMensajes.Paint
        pnMensajes.BackColor = Configuracion.BackColor1
    End Sub
    ''' <summary>
    ''' Draws the logo text and the optional footer in pixel-sized bold fonts, and a red dot when
    ''' the last gateway fetch failed.
    ''' </summary>
    Private Sub PintarLogo(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnLogo.Paint
        Dim fuenteLogo As New System.Drawing.Font(Configuracion.FontName, Configuracion.FontSizeLogo, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim Rect As RectangleF
        If Configuracion.TextPie.Trim <> "" Then
            ' The footer takes 1.3 times its font size from the bottom. With FontSizePie 20, the
            ' logo gets the panel height minus 26.
            Rect = New RectangleF(0, 0, pnLogo.Width, pnLogo.Height - Configuracion.FontSizePie * 1.3)
        Else
            Rect = New RectangleF(0, 0, pnLogo.Width, pnLogo.Height)
        End If

        Using br As New SolidBrush(Configuracion.FontColorLogo)
            e.Graphics.DrawString(Configuracion.textLogo, fuenteLogo, br, Rect)
            fuenteLogo.Dispose()
            If Configuracion.TextPie.Trim <> "" Then
                Using frontPie As New System.Drawing.Font(Configuracion.FontName, Configuracion.FontSizePie, FontStyle.Bold, GraphicsUnit.Pixel)
                    Dim RectP As New RectangleF(0, pnLogo.Height - Configuracion.FontSizePie * 1.3, pnLogo.Width, pnLogo.Height)

                    e.Graphics.DrawString(Configuracion.TextPie, frontPie, br, RectP)
                End Using
            End If
        End Using
        If errorConexion Then
            ' A 20-pixel dot in the bottom-right corner.
            e.Graphics.FillEllipse(Brushes.Red, pnLogo.Width - 20, pnLogo.Height - 20, 20, 20)
        End If
    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' Timer1 stays off until refrescarColas finishes, so one refresh cycle cannot overlap the
        ' next. The settings are read here, on the form's thread, as they set its controls.
        Timer1.Enabled = False
        RefrescarConfiguracion()

    End Sub

    ''' <summary>
    ''' F3 closes the board. When Ventanas holds more than one entry, it also shows the cursor and
    ''' calls ReAbrir.
    ''' </summary>
    Private Sub frmEstatico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Dim ventanasAbiertas As New Ventanas
            If ventanasAbiertas.Count = 1 Then
                Me.Close()
            Else
                Me.Close()
                ShowCursor(-1)
                ReAbrir()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Disabled first, so no second rebuild can start before cargarVentanas enables the timer
    ''' again.
    ''' </summary>
    Private Sub TimerVentanas_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TimerVentanas.Elapsed
        TimerVentanas.Enabled = False
        cargarVentanas()
    End Sub
End Class
