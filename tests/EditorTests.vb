Imports System.IO
Imports System.Reflection
Imports libsmstv
Imports smstv_admin

' The admin's profile editor (usrWindow), tab by tab, on a profile opened in the main window.
<NonParallelizable, Order(1)>
Public Class EditorTests
    ''' <summary>
    ''' The admin's main window and the editor of the new profile, both recreated for each test.
    ''' </summary>
    Private f As frmMain
    Private w As usrWindow

    ''' <summary>
    ''' Each test gets a fresh database and a new profile open in the editor.
    ''' </summary>
    <SetUp> Public Sub Setup()
        TestDb.Fresh()
        f = AdminTests.Abrir()
        w = AdminTests.Editor(f)
    End Sub

    <TearDown> Public Sub Cerrar()
        f.Close()
    End Sub

    ''' <summary>Saves with Aplicar and loads the profile into a new editor.</summary>
    Private Function Reabrir() As usrWindow
        TestDb.Answering(Sub() f.btnAplicar.PerformClick())
        Dim r As New usrWindow
        r.cargar(w.idWindow)
        Return r
    End Function

    ''' <summary>Double-clicks item i of a list, alone selected, answering the dialogs it opens.</summary>
    Private Shared Sub Activar(ByVal lv As ListView, ByVal i As Integer, ByVal ParamArray answers() As String)
        ' Clearing first makes item i the only one that is selected when the double-click handler
        ' reads the selection.
        lv.SelectedItems.Clear()
        lv.Items(i).Selected = True
        TestDb.Answering(Sub() GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, New Object() {EventArgs.Empty}), answers)
    End Sub

    <Test> Public Sub EachPresentationTypeIsSavedAndReadBack()
        Dim r = Reabrir()
        ' Arial is the value stored for a new profile and stays as it is, even when that font is
        ' not installed.
        Assert.AreEqual("Arial", New Ventana(w.idWindow).DR("font"), "the new profile's font, not installed, is kept")
        ' The last installed family is used, so the check below sees a font other than the
        ' default.
        Dim fuente As String = Drawing.FontFamily.Families.Last().Name
        w.UsrPresentacion1.TXTDefault = "Bienvenidos"
        w.UsrPresentacion1.WidthPercent = 80
        w.UsrPresentacion1.FontName = fuente
        r = Reabrir()
        Assert.AreEqual("Bienvenidos", r.UsrPresentacion1.TXTDefault)
        Assert.AreEqual(80, r.UsrPresentacion1.WidthPercent)
        ' The editor is hosted in a visible form, so its load and show events run before the font
        ' is read.
        Using ventana As New Form
            ventana.Controls.Add(r)
            ventana.Show()
            Assert.AreEqual(fuente, r.UsrPresentacion1.FontName, "the stored font stays once the editor is shown")
        End Using

        ' Switching the type makes the Scroll panel the one that is saved.
        w.cmbTipoPresentacion.Text = "Scroll"
        w.UsrPresentacionScroll1.Velocity = 9
        w.UsrPresentacionScroll1.HeightWin = 80
        w.UsrPresentacionScroll1.TXTLogo = "Bar Pepe"
        r = Reabrir()
        Assert.AreEqual("Scroll", r.cmbTipoPresentacion.Text)
        Assert.AreEqual({9, 80}, {r.UsrPresentacionScroll1.Velocity, r.UsrPresentacionScroll1.HeightWin})
        Assert.AreEqual("Bar Pepe", r.UsrPresentacionScroll1.TXTLogo)

        w.cmbTipoPresentacion.Text = "Estático"
        w.UsrPresentacionEstatico1.NumWindows = 3
        w.UsrPresentacionEstatico1.TiempoExposicion = 20
        r = Reabrir()
        ' Estático is stored as type 2 in the windows table.
        Assert.AreEqual(2, New Ventana(w.idWindow).DR("Tipo"))
        Assert.AreEqual({3, 20}, {r.UsrPresentacionEstatico1.NumWindows, r.UsrPresentacionEstatico1.TiempoExposicion})

        ' Blanks two colour columns directly in the table, then loads the profile into a new
        ' editor without saving first.
        Call New clsBBDD().Consulta("update windows set BackColorAlternate='', CabeceraBackColor=''")
        r = New usrWindow
        r.cargar(w.idWindow)
        Assert.AreEqual(20, r.UsrPresentacionEstatico1.TiempoExposicion, "a profile with empty colours is loaded whole")
    End Sub

    <Test> Public Sub AccessAndAdvancedValuesAreSavedAndReadBack()
        w.txtUserName.Text = "demo"
        w.txtPassWord.Text = "demo1"
        w.txtWordClave.Text = "TVSHOW"
        w.TiempoRefresco.Value = 60
        w.chkVerMovil.Checked = True
        w.cmbObtenerMensajes.Text = "Semana"
        Dim r = Reabrir()
        ' The password is stored encrypted but reads back as plain text in the editor.
        Assert.AreNotEqual("demo1", New Ventana(w.idWindow).DR("PassSMS"), "the password is stored encrypted")
        Assert.AreEqual({"demo", "demo1", "TVSHOW"}, {r.txtUserName.Text, r.txtPassWord.Text, r.txtWordClave.Text})
        Assert.AreEqual(60, r.TiempoRefresco.Value)
        Assert.IsTrue(r.chkVerMovil.Checked)
        Assert.AreEqual("Semana", r.cmbObtenerMensajes.Text)
    End Sub

    <Test> Public Sub FixedMessagesAreKeptAndDirectMessageIsQueued()
        w.TabControl1.SelectedTab = w.TabPage4
        Dim g = w.UsrGancho1
        ' Each Aceptar click asks for the fixed message's text, which Answering supplies.
        TestDb.Answering(Sub() g.btnAceptar.PerformClick(), "Happy hour a las 8")
        TestDb.Answering(Sub() g.btnAceptar.PerformClick(), "Pide tu cancion")
        ' Reloads the list from the database before items are picked by index.
        g.Cargar(w.idWindow)
        Assert.AreEqual(2, g.ListView1.Items.Count)
        Activar(g.ListView1, 0, "Happy hour a las 9")
        Assert.AreEqual("Happy hour a las 9", g.ListView1.Items(0).Text, "the list shows the edit")
        g.ListView1.SelectedItems.Clear()
        g.ListView1.Items(1).Selected = True
        ' Deleting asks for confirmation, and "Yes" is supplied as the answer.
        TestDb.Answering(Sub() g.btnEliminar.PerformClick(), "Yes")
        Assert.AreEqual({"Happy hour a las 9"}, New Ganchos(w.idWindow).Cast(Of Gancho).Select(Function(x) CStr(x.DR("mensaje"))).ToArray())

        ' A text of only a space is refused with a single message.
        w.txtMensajeDirecto.Text = " "
        StringAssert.EndsWith("Especifiique un texto.", TestDb.Answering(Sub() w.btnEnviarMensajeDirecto.PerformClick()).Single())
        w.txtMensajeDirecto.Text = "Feliz cumpleaños, Ana"
        w.btnEnviarMensajeDirecto.PerformClick()
        ' Single: the direct message is the only message row this profile has.
        Dim m = New clsBBDD().Consulta("select * from mensajes where idwindow=" & w.idWindow).Tables(0).Rows.Cast(Of DataRow).Single()
        ' Direct messages are stored with the code `"0"`.
        Assert.AreEqual({"Feliz cumpleaños, Ana", "0"}, {m("mensaje"), m("codsms")})
        Assert.IsTrue(CBool(m("directo")))
        Assert.IsFalse(CBool(m("aparecido")))
        Assert.That(CDate(m("fecha")), [Is].EqualTo(Now).Within(2).Minutes, "on a 24-hour clock")
    End Sub

    <Test> Public Sub AdvertsAndMediaAreAddedEditedAndDeleted()
        w.TabControl1.SelectedTab = w.TabPage7
        Dim p = w.Usrpublicidad1
        ' Each Aceptar click asks for an advert's path.
        TestDb.Answering(Sub() p.btnAceptar.PerformClick(), "/srv/anuncios/cerveza.png")
        TestDb.Answering(Sub() p.btnAceptar.PerformClick(), "/srv/anuncios/tapas.png")
        p.Cargar(w.idWindow)
        Activar(p.ListView1, 0, "/srv/anuncios/vino.png")
        p.ListView1.SelectedItems.Clear()
        p.ListView1.Items(1).Selected = True
        TestDb.Answering(Sub() p.btnEliminar.PerformClick(), "Yes")
        Assert.AreEqual({"/srv/anuncios/vino.png"}, New publicidads(w.idWindow).Cast(Of publicidad).Select(Function(x) CStr(x.DR("publicidad"))).ToArray())

        w.TabControl1.SelectedTab = w.TabPage3
        ' Empty files are enough to add the media.
        Dim foto As String = Path.Combine(TestDb.Folder, "Media", "Foto.png"), clip As String = Path.Combine(TestDb.Folder, "Media", "Clip.avi")
        Directory.CreateDirectory(Path.GetDirectoryName(foto))
        File.WriteAllText(foto, "") : File.WriteAllText(clip, "")
        Dim u = w.UsrMultimedia1
        TestDb.Answering(Sub() u.btnAceptar.PerformClick(), foto)
        TestDb.Answering(Sub() u.btnAceptar.PerformClick(), clip)
        ' Sorted, because only the type labels are checked and not the order of the list.
        Assert.AreEqual({"imagen", "video"}, u.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray())
        u.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "imagen").Selected = True
        TestDb.Answering(Sub() u.btnEliminar.PerformClick(), "Yes")
        Dim left = New MultiMedias(w.idWindow).Cast(Of Multimedia).Single()
        ' The video is left, with idtipo 2 and its path exactly as chosen.
        Assert.AreEqual({2, clip}, {CInt(left.DR("idtipo")), left.DR("ruta")}, "the path is stored as chosen")
    End Sub

    <Test> Public Sub ReceivedMessagesAreListedDeletedBlacklistedAndAnswered()
        For Each movil In {"0034600111222", "0034600333444"}
            Dim m As New clsMensajeServer(0)
            ' Both rows share code 7. They differ only by number.
            m.DR("idwindow") = w.idWindow : m.DR("codsms") = "7" : m.DR("movil") = movil : m.DR("mensaje") = "hola" : m.DR("fecha") = Now
            m.update()
        Next
        w.TabControl1.SelectedTab = w.TabPage5
        Dim h = w.UsrMensajes1
        h.cargar(w.idWindow)
        Assert.AreEqual(2, h.ListView1.Items.Count)
        Dim uno = h.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "0034600111222")
        uno.Selected = True
        ' Blacklisting asks for confirmation. The blacklist is global, so the test expects it to
        ' hold just this number.
        TestDb.Answering(Sub() h.btnListaNegra.PerformClick(), "Yes")
        Assert.AreEqual("0034600111222", New ListasNegras().Cast(Of ListaNegra).Single().DR("movil"))
        ' Answering puts the selected number into the manual send list, followed by "; ", and
        ' switches to the manual send tab.
        h.btnSendSMS.PerformClick()
        Assert.AreEqual("0034600111222; ", w.txtListamoviles.Text)
        Assert.AreSame(w.TabPage9, w.TabControl1.SelectedTab)

        w.TabControl1.SelectedTab = w.TabPage5
        ' The selection survived the tab switch, so the blacklisted number's message is the one
        ' deleted.
        TestDb.Answering(Sub() h.btnEliminar.PerformClick(), "Yes")
        Assert.AreEqual("0034600333444", New clsBBDD().Consulta("select movil from mensajes").Tables(0).Rows.Cast(Of DataRow).Single()(0))
    End Sub
End Class
