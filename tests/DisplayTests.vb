Imports System.IO
Imports System.Reflection
Imports libsmstv
Imports smstv_admin

' The display program's presenters, each opened as ModMain.abrir opens it on a profile set up in
' the admin, with SMS waiting in the gateway stand-in's inbox.
<NonParallelizable, Order(2)>
Public Class DisplayTests
    ''' <summary>
    ''' Flags for every reflective lookup in this class: non-public instance members, which covers
    ''' the presenters' timer fields, the display controls' `_texto` field and `Control`'s protected
    ''' `OnKeyDown` and `OnDoubleClick`.
    ''' </summary>
    Private Const Privado As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Every test starts from an empty database and a gateway account whose fourth field is its
    ''' credit: 10, as the credit check in GatewayTests reads it back.
    ''' </summary>
    <SetUp> Public Sub Setup()
        TestDb.Fresh()
        TestDb.Gateway("demo" & vbTab & "demo1" & vbTab & "TVSHOW" & vbTab & "10" & vbTab & "600999888")
        ' Two SMS are appended to the gateway inbox, and their order there is the order of their
        ' codes, as the Television test reads them back. The second comes from the number that
        ' Perfil blacklists.
        For Each sms In {"0034600111222" & vbTab & "Quiero una cerveza", "0034600999000" & vbTab & "Mensaje de un movil vetado"}
            ' Each inbox line holds the keyword, the sender, the text and a minute-precision
            ' timestamp. The Replace puts the timestamp between the sender and the text.
            File.AppendAllText(Path.Combine(TestDb.GatewayFolder, "entrada.txt"), "TVSHOW" & vbTab & sms.Replace(vbTab, vbTab & Now.ToString("yyyy-MM-dd HH:mm") & vbTab) & vbLf)
        Next
    End Sub

    ''' <summary>
    ''' Sets up the profile Bar in the admin as a user would: its account, the presentation type
    ''' with the default text "Bienvenidos", a fixed message, a direct message, the filter
    ''' cerveza -> caña and the blacklisted 0034600999000. Returns its id.
    ''' </summary>
    Private Shared Function Perfil(ByVal tipo As String, ByVal presentacion As Action(Of usrWindow)) As Long
        ' The filters and the blacklist sit on tabs of the admin's main window, not on the
        ' profile, so they are set before the editor opens.
        Dim f = AdminTests.Abrir()
        f.TabControl1.SelectedTab = f.TabPage5
        ' Answering runs the click and supplies the dialog inputs in order: first the word to
        ' filter, then its replacement.
        TestDb.Answering(Sub() f.usrFiltros1.btnAgregar.PerformClick(), "cerveza", "caña")
        f.usrFiltros1.Activo = True
        f.TabControl1.SelectedTab = f.TabPage4
        TestDb.Answering(Sub() f.usrListaNegra1.btnAceptar.PerformClick(), "0034600999000")
        Dim w = AdminTests.Editor(f)
        ' These credentials and this keyword must match the account written in Setup, or the
        ' presenter fetches nothing from the gateway.
        w.txtUserName.Text = "demo" : w.txtPassWord.Text = "demo1" : w.txtWordClave.Text = "TVSHOW"
        w.cmbTipoPresentacion.Text = tipo
        ' Runs after the type is chosen, so the caller can fill in that type's presentation panel.
        presentacion(w)
        w.TabControl1.SelectedTab = w.TabPage4
        w.UsrGancho1.Activo = True
        TestDb.Answering(Sub() w.UsrGancho1.btnAceptar.PerformClick(), "Happy hour")
        w.txtMensajeDirecto.Text = "Feliz cumpleaños, Ana"
        ' Queues the direct message at once as a message row with code `'0'`, before Aplicar saves
        ' the rest.
        w.btnEnviarMensajeDirecto.PerformClick()
        TestDb.Answering(Sub() f.btnAplicar.PerformClick())
        f.Close()
        ' The presenters take this id as their idWindow.
        Return w.idWindow
    End Function

    Private Shared Function Textos(ByVal c As Control) As IEnumerable(Of String)
        ' The two display controls keep their shown text in a private `_texto` field, read here by
        ' reflection; their children are not searched.
        If TypeOf c Is usrTexto OrElse TypeOf c Is usrTextoScroll Then Return {CStr(c.GetType().GetField("_texto", Privado).GetValue(c))}
        ' Any other control is searched recursively. ToList takes the snapshot now, while the loop
        ' in Mostrar still holds the current screen.
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) Textos(k)).ToList()
    End Function

    ''' <summary>
    ''' Shows the presenter and gathers the texts it puts on screen until all of esperados have
    ''' appeared or a minute has passed; then F3 closes it (the only profile).
    ''' </summary>
    Private Shared Function Mostrar(ByVal frm As Form, ByVal ParamArray esperados() As String) As HashSet(Of String)
        Dim vistos As New HashSet(Of String)
        frm.Show()
        Dim fin As Date = Now.AddMinutes(1)
        Do
            ' No message loop runs on the test thread, so DoEvents lets the form's UI timers and
            ' painting advance between snapshots.
            Application.DoEvents()
            ' Controls that have not been given a text yet hold Nothing, which is kept out of the
            ' set.
            vistos.UnionWith(Textos(frm).Where(Function(t) t IsNot Nothing))
            Threading.Thread.Sleep(20)
        Loop Until esperados.All(Function(e) vistos.Contains(e)) OrElse Now > fin
        ' Only fields declared as `System.Timers.Timer` are found. The query is lazy, so each pass
        ' of the loop below reads the fields again.
        Dim relojes = frm.GetType().GetFields(Privado).Where(Function(x) x.FieldType Is GetType(Timers.Timer)).Select(Function(x) CType(x.GetValue(frm), Timers.Timer))
        ' A fetch still running turns its timer on again when done: stop the timers until none has
        ' come on for two seconds, so that no write reaches the next test's database.
        Dim quieto As Date = Now.AddSeconds(2)
        ' Example: a timer stopped at t=0 and re-enabled by its fetch at t=1.5 is stopped again,
        ' which pushes the quiet deadline to t=3.5.
        Do
            For Each r In relojes
                If r.Enabled Then r.Stop() : quieto = Now.AddSeconds(2)
            Next
            Threading.Thread.Sleep(100)
        Loop Until Now > quieto
        ' Raises F3 as if it were pressed. Invoking the base method dispatches virtually, so the
        ' form's own override and its KeyDown handlers run.
        GetType(Control).GetMethod("OnKeyDown", Privado).Invoke(frm, New Object() {New KeyEventArgs(Keys.F3)})
        Assert.IsTrue(frm.IsDisposed, "F3 closes the presenter of the only profile")
        Return vistos
    End Function

    <Test> Public Sub TelevisionShowsDefaultDirectFixedAndFilteredGatewayTexts()
        Dim id = Perfil("Televisión", Sub(w)
                                            w.UsrPresentacion1.TXTDefault = "Bienvenidos"
                                            w.UsrPresentacion1.Delay = 1
                                        End Sub)
        ' "Quiero una caña" is the first inbox SMS after the cerveza → caña filter; "Happy hour"
        ' is the fixed message.
        Dim vistos = Mostrar(New smstv.frmMain With {.idWindow = id}, "Bienvenidos", "Feliz cumpleaños, Ana", "Happy hour", "Quiero una caña")
        CollectionAssert.IsSupersetOf(vistos, {"Bienvenidos", "Feliz cumpleaños, Ana", "Happy hour", "Quiero una caña"})
        ' The second inbox SMS contains "vetado", so its absence shows that the blacklist held it
        ' back.
        Assert.IsFalse(vistos.Any(Function(t) t.Contains("vetado")), "no message from a blacklisted number")
        ' Code `'0'` marks the direct message and is left out. Ordering by code gives the inbox
        ' order.
        Dim guardados = New clsBBDD().Consulta("select codsms, movil from mensajes where idwindow=" & id & " and codsms<>'0' order by codsms").Tables(0).Rows.Cast(Of DataRow)
        ' The blacklisted sender's SMS is still stored: the blacklist only keeps it off the
        ' screen.
        Assert.AreEqual({"0034600111222", "0034600999000"}, guardados.Select(Function(r) CStr(r("movil"))).ToArray(), "the gateway's SMS are stored in mensajes")
    End Sub

    <Test> Public Sub ScrollShowsDefaultTextAndGatewaySms()
        Dim id = Perfil("Scroll", Sub(w)
                                      w.UsrPresentacionScroll1.TXTDefault = "Bienvenidos"
                                      w.UsrPresentacionScroll1.Velocity = 20
                                  End Sub)
        Dim vistos = Mostrar(New smstv.frmScroll With {.idWindow = id}, "Bienvenidos", "Quiero una caña", "Feliz cumpleaños, Ana")
        CollectionAssert.IsSupersetOf(vistos, {"Bienvenidos", "Quiero una caña", "Feliz cumpleaños, Ana"})
    End Sub

    <Test> Public Sub StaticShowsDefaultTextAndGatewaySms()
        Dim id = Perfil("Estático", Sub(w)
                                        w.UsrPresentacionEstatico1.TXTDefault = "Bienvenidos"
                                        w.UsrPresentacionEstatico1.NumWindows = 3
                                        w.UsrPresentacionEstatico1.TiempoExposicion = 2
                                    End Sub)
        Dim vistos = Mostrar(New smstv.frmEstatico With {.idWindow = id}, "Bienvenidos", "Quiero una caña", "Feliz cumpleaños, Ana")
        CollectionAssert.IsSupersetOf(vistos, {"Bienvenidos", "Quiero una caña", "Feliz cumpleaños, Ana"})
    End Sub

    <TestCase("Televisión"), TestCase("Scroll"), TestCase("Estático")>
    Public Sub PendingMessagesAtStartAreMarkedShownUnseenWithTheOption(ByVal tipo As String)
        ' Values for all three panels are set, so the same profile setup serves every test case.
        Dim id = Perfil(tipo, Sub(w)
                                  w.CheckBox2.Checked = True
                                  w.MinAntiguoMensaje.Value = 1
                                  w.UsrPresentacionScroll1.Velocity = 20
                                  w.UsrPresentacionEstatico1.NumWindows = 3
                                  w.UsrPresentacionEstatico1.TiempoExposicion = 2
                              End Sub)
        ' One old message already shown, so the direct message, once marked shown, isn't among the
        ' old messages replayed (the newest MinAntiguoMensaje by code).
        Dim visto As New clsMensajeServer(0)
        ' Code `'1'` with `aparecido` already True makes this the one old message to be replayed
        ' at start.
        visto.DR("idwindow") = id : visto.DR("codsms") = "1" : visto.DR("movil") = "0034600555666" : visto.DR("mensaje") = "Ya visto" : visto.DR("fecha") = Now : visto.DR("aparecido") = True
        visto.update()
        ' "Ya visto" on screen shows that the old message was replayed.
        Dim vistos = Mostrar(Presentador(tipo, id), "Quiero una caña", "Happy hour", "Ya visto")
        ' The direct message is pending at start, yet it never appears.
        CollectionAssert.DoesNotContain(vistos, "Feliz cumpleaños, Ana")
        ' Even so, it is marked as shown and given a send date.
        Dim directo = New clsBBDD().Consulta("select aparecido, fechaenvio from mensajes where codsms='0'").Tables(0).Rows(0)
        Assert.IsTrue(CBool(directo("aparecido")))
        Assert.IsFalse(IsDBNull(directo("fechaenvio")))
    End Sub

    Private Shared Function Presentador(ByVal tipo As String, ByVal id As Long) As Form
        ' Any name other than Scroll or Estático yields frmMain. The CType to Form gives the
        ' nested If a type that both the outer branches convert to.
        Return If(tipo = "Scroll", New smstv.frmScroll With {.idWindow = id}, If(tipo = "Estático", CType(New smstv.frmEstatico With {.idWindow = id}, Form), New smstv.frmMain With {.idWindow = id}))
    End Function

    <TestCase("Televisión"), TestCase("Scroll"), TestCase("Estático")>
    Public Sub GatewayFetchResumesAfterTheNewestStoredCode(ByVal tipo As String)
        Dim id = Perfil(tipo, Sub(w)
                                  w.UsrPresentacionScroll1.Velocity = 20
                                  w.UsrPresentacionEstatico1.NumWindows = 3
                                  w.UsrPresentacionEstatico1.TiempoExposicion = 2
                              End Sub)
        ' The gateway's newest SMS (code 3) is already stored, after the direct message.
        Dim guardado As New clsMensajeServer(0)
        ' Left with `aparecido` unset, unlike the row in the previous test.
        guardado.DR("idwindow") = id : guardado.DR("codsms") = "3" : guardado.DR("movil") = "0034600555666" : guardado.DR("mensaje") = "Ya guardado" : guardado.DR("fecha") = Now
        guardado.update()
        Mostrar(Presentador(tipo, id), "Feliz cumpleaños, Ana", "Ya guardado")
        ' No row with code `'2'` means the fetch started after the stored code 3 instead of at the
        ' beginning of the inbox.
        Assert.AreEqual(0, New clsBBDD().Consulta("select * from mensajes where codsms='2'").Tables(0).Rows.Count, "the older code 2 isn't fetched")
    End Sub

    <TestCase(GetType(smstv.frmMain)), TestCase(GetType(smstv.frmScroll)), TestCase(GetType(smstv.frmEstatico)), TestCase(GetType(smstv.frmMainScroll))>
    Public Sub PhoneNumbersAreTakenOutOfMessagesButTheSendersOwn(ByVal presentador As Type)
        ' Built without a profile, because only the private filter method is called.
        Dim frm As Form = Activator.CreateInstance(presentador)
        ' FiltrarMensaje takes the text and the sender's number, which is kept apart from the
        ' other numbers.
        Dim filtrar = Function(texto As String) CStr(presentador.GetMethod("FiltrarMensaje", Privado).Invoke(frm, New Object() {texto, "0034600111222"}))
        ' The spaced nine-digit number is removed. Collapsing the runs of spaces makes the check
        ' independent of how many spaces are left behind.
        Assert.AreEqual("Llamame al ya", Text.RegularExpressions.Regex.Replace(filtrar("Llamame al 6 55 44 33 22 ya"), " +", " "))
        ' The sender's own number, without its 0034 prefix and grouped in threes, is left in
        ' place.
        Assert.AreEqual("Soy yo: 600 111 222", filtrar("Soy yo: 600 111 222"))
        frm.Dispose()
    End Sub

    <Test> Public Sub StartWithoutProfilesSaysSoAlsoOnAProtectedDatabase()
        ' Answering returns the texts of the dialogs shown. With no profile, main shows exactly
        ' one.
        StringAssert.Contains("No hay ningún perfil Creado.", TestDb.Answering(Sub() smstv.ModMain.main(New String() {})).Single())
        ' Puts a password on the database before main runs again.
        TestDb.Answering(Sub() Call New UtilAccess().ChangePassWord("s3cret"))
        Dim c As New clsConfig
        ' Stores the matching password, encrypted, under the config key `passbd`.
        c.Write("passbd", New clsCrypt(clsCrypt.Providers.TripleDES).Encrypt("s3cret", "<clave-passbd>"))
        c.save()
        Call New UtilAccess().esContraseña("")
        ' A refused password would end the process (End) instead of reaching the profiles.
        StringAssert.Contains("No hay ningún perfil Creado.", TestDb.Answering(Sub() smstv.ModMain.main(New String() {})).Single())
        ' The stored password still reads back after main has run on the protected database.
        Assert.AreEqual("s3cret", New UtilAccess().getPass())
    End Sub

    <Test> Public Sub SeveralProfilesAreChosenFromTheListAndF3GoesBackToIt()
        Dim f = AdminTests.Abrir()
        f.TabControl1.SelectedTab = f.TabPage3
        ' Creates two profiles through the main window's toolbar button, naming them Bar and Pub.
        AdminTests.Boton(f, f.ToolBarButton1, "Bar")
        AdminTests.Boton(f, f.ToolBarButton1, "Pub")
        f.Close()
        Dim elegido As Long
        Dim sel As New smstv.frmSelect
        ' The list reports the chosen profile's id through its Abrir event.
        AddHandler sel.Abrir, Sub(id) elegido = id
        sel.Show()
        Dim pub = sel.ListView1.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Pub")
        pub.Selected = True
        GetType(Control).GetMethod("OnDoubleClick", Privado).Invoke(sel.ListView1, New Object() {EventArgs.Empty})
        ' Each list item carries its profile's id in its Tag.
        Assert.AreEqual(CLng(pub.Tag), elegido)
        sel.Close()

        Dim lista As smstv.frmSelect = Nothing
        ' This Forms timer ticks during Mostrar's DoEvents calls, so it catches the list that F3
        ' opens as a modal dialog and closes it, which lets the dialog call return.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               lista = Application.OpenForms.OfType(Of smstv.frmSelect).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If lista IsNot Nothing Then t.Stop() : lista.Close()
                           End Sub
        t.Start()
        ' No texts are expected, so Mostrar presses F3 after a single pass.
        Mostrar(New smstv.frmMain With {.idWindow = elegido})
        t.Dispose()
        Assert.IsNotNull(lista, "F3 shows the list again")
        ' The list that comes back still shows both profiles.
        Assert.AreEqual(2, lista.ListView1.Items.Count)
    End Sub

    <Test> Public Sub MediaStartShowsTheProfilesImageThenVideoThenImageAgain()
        Dim f = AdminTests.Abrir()
        ' The editor creates the profile row, so its id is usable without saving.
        Dim id As Long = AdminTests.Editor(f).idWindow
        f.Close()
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "smstvmedia")
        Directory.CreateDirectory(carpeta)
        Dim foto As String = Path.Combine(carpeta, "foto.png"), clip As String = Path.Combine(carpeta, "clip.avi")
        ' A real 8×8 PNG is written, so the image can be loaded.
        Using b As New Drawing.Bitmap(8, 8) : b.Save(foto, Drawing.Imaging.ImageFormat.Png) : End Using
        File.WriteAllText(clip, "")
        ' Stores the media of a window in this order, the png as an image and the rest as videos.
        Dim guardar = Sub(ventana As Long, rutas() As String)
                          For Each m In rutas
                              Dim u As New Multimedia(0)
                              ' idtipo 1 is an image and 2 is a video, which matches the `{2,
                              ' clip}` that EditorTests reads back for a video.
                              u.DR("idwindow") = ventana : u.DR("idtipo") = If(m.EndsWith(".png"), 1, 2) : u.DR("ruta") = m
                              u.update()
                          Next
                      End Sub
        guardar(id, {foto, clip})
        Dim frm As New smstv.frmMultimedia
        frm.cargar(id, 640, 200, 1)
        frm.Show()
        Dim v = frm.UsrVisorMultimedia1
        Dim vistos As New List(Of String)
        Dim fin As Date = Now.AddSeconds(30)
        ' Records each change of what is visible and collapses repeats, so three entries mean two
        ' transitions; the loop gives up after 30 seconds.
        Do Until vistos.Count >= 3 OrElse Now > fin
            Application.DoEvents()
            Dim ahora As String = If(v.AxMediaPlayer1.Visible, "video " & v.AxMediaPlayer1.FileName, If(v.PictureBox1.Visible, "imagen", ""))
            If ahora <> "" AndAlso (vistos.Count = 0 OrElse vistos.Last <> ahora) Then vistos.Add(ahora)
            Threading.Thread.Sleep(20)
        Loop
        ' Stops the viewer's own timer before closing, so it does not fire on a disposed form.
        v.Timer1.Stop()
        frm.Close()
        ' The stored order is followed, and the sequence wraps back to the image.
        Assert.AreEqual({"imagen", "video " & clip, "imagen"}, vistos.ToArray())

        ' Only a video that can't be opened: it is tried again after the image time.
        guardar(id + 1, {Path.Combine(carpeta, "falta.avi")})
        frm = New smstv.frmMultimedia
        frm.cargar(id + 1, 640, 200, 1)
        frm.Dispose()

        ' A video first plays to its end; loaded again it still goes on to the image once; stopped
        ' while a video plays, the image doesn't come.
        Call New clsBBDD().Consulta("delete from multimedia")
        guardar(id, {clip, foto})
        frm = New smstv.frmMultimedia
        frm.cargar(id, 640, 200, 1)
        frm.Show()
        v = frm.UsrVisorMultimedia1
        ' Waits until the condition holds or 12 seconds have passed, and returns the seconds
        ' spent.
        Dim esperar = Function(cuando As Func(Of Boolean)) As Double
                          Dim t0 As Date = Now
                          Do Until cuando() OrElse (Now - t0).TotalSeconds > 12
                              Application.DoEvents()
                              Threading.Thread.Sleep(20)
                          Loop
                          Return (Now - t0).TotalSeconds
                      End Function
        ' The image came no sooner than 4 seconds, so the video was not cut short.
        Assert.GreaterOrEqual(esperar(Function() v.PictureBox1.Visible), 4, "the video isn't cut by the image time")
        esperar(Function() v.AxMediaPlayer1.Visible)
        ' Reloads the viewer while it is showing the video.
        v.Cargar(1)
        Assert.Less(esperar(Function() v.PictureBox1.Visible), 12, "loaded again, the end of the video shows the image")
        esperar(Function() v.AxMediaPlayer1.Visible)
        v.Parar()
        ' Waits the full 12 seconds to give the image every chance to appear after Parar.
        esperar(Function() False)
        Assert.IsFalse(v.PictureBox1.Visible, "stopped")
        frm.Close()
    End Sub
End Class
