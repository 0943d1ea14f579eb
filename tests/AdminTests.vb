Imports System.Reflection
Imports libsmstv
Imports smstv_admin

' The admin program's jobs, through its main window as a user drives it.
<NonParallelizable, Order(1)>
Public Class AdminTests
    ''' <summary>
    ''' Each test starts from TestDb.Fresh(), so counts such as two profiles or one filter hold only
    ''' because nothing an earlier test stored remains.
    ''' </summary>
    <SetUp> Public Sub Setup()
        TestDb.Fresh()
    End Sub

    ''' <summary>
    ''' Show returns at once, with no message loop of its own, so the tests drive the window's
    ''' controls directly and must close each form they open.
    ''' </summary>
    Friend Shared Function Abrir() As frmMain
        Dim f As New frmMain
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' ToolBar has no PerformClick, so its protected OnButtonClick is invoked through reflection,
    ''' which raises ButtonClick as a real click would; the answers go to TestDb.Answering together
    ''' with that click.
    ''' </summary>
    Friend Shared Sub Boton(ByVal f As frmMain, ByVal b As ToolBarButton, ByVal ParamArray answers() As String)
        TestDb.Answering(Sub() GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ToolBar1, New Object() {New ToolBarButtonClickEventArgs(b)}), answers)
    End Sub

    ''' <summary>Creates the profile Bar and opens it in the editor, as the toolbar does.</summary>
    Friend Shared Function Editor(ByVal f As frmMain) As usrWindow
        ' The order matters: the profiles tab is selected, ToolBarButton1 with the answer "Bar"
        ' creates the profile, the first item is selected, and only then does ToolBarButton3 open
        ' it. The editor is read back as the first control of Panel2.
        f.TabControl1.SelectedTab = f.TabPage3
        Boton(f, f.ToolBarButton1, "Bar")
        f.ListView1.Items(0).Selected = True
        Boton(f, f.ToolBarButton3)
        Return CType(f.Panel2.Controls(0), usrWindow)
    End Function

    ''' <summary>
    ''' The database password is set to s3cret before the window opens. The answers "wrong", then
    ''' "OK" for the error, then "s3cret" give three dialogs, the second being the authentication
    ''' error, and the stored password stays unchanged.
    ''' </summary>
    <Test> Public Sub StartOnProtectedDatabaseRefusesWrongPassword()
        TestDb.Answering(Sub() Call New UtilAccess().ChangePassWord("s3cret"))
        Dim f As frmMain = Nothing
        Dim shown = TestDb.Answering(Sub() f = Abrir(), "wrong", "OK", "s3cret")
        Assert.AreEqual(3, shown.Count, String.Join(vbLf, shown))
        StringAssert.StartsWith("Error de aautentificación", shown(1))
        Assert.AreEqual("s3cret", New UtilAccess().getPass())
        StringAssert.EndsWith("bdsmstv.mdb", f.txtBBDD.Text)
        f.Close()

        ' The password dialog closed instead, at once or after a wrong password: the administration closes too.
        TestDb.Answering(Sub() f = Abrir(), "Cancelar")
        ' DoEvents lets the pending close run before Visible is checked; without it the form could
        ' still be visible.
        Application.DoEvents()
        Assert.IsFalse(f.Visible)
        TestDb.Answering(Sub() f = Abrir(), "wrong", "OK", "Cancelar")
        Application.DoEvents()
        Assert.IsFalse(f.Visible)
    End Sub

    ''' <summary>
    ''' "Bar" and "Pub" are added, then "Bar" again (its "OK" acknowledges the refusal) and a blank
    ''' name, which leaves two profiles.
    ''' </summary>
    <Test> Public Sub ProfilesAreCreatedSwitchedAndDeleted()
        Dim f = Abrir()
        f.TabControl1.SelectedTab = f.TabPage3
        Boton(f, f.ToolBarButton1, "Bar")
        Boton(f, f.ToolBarButton1, "Pub")
        Boton(f, f.ToolBarButton1, "Bar", "OK")
        Boton(f, f.ToolBarButton1, "  ")
        Assert.AreEqual(2, New Ventanas().Count, "a duplicate or empty name adds nothing")
        Assert.AreEqual(2, f.ListView1.Items.Count)

        ' ToolBarButton4 switches MostrarTextos: the first press sets it False with icon 1, and a
        ' second press sets it True again. The item is selected again before each press because
        ' reloading the list clears the selection.
        f.ListView1.Items(0).Selected = True
        Boton(f, f.ToolBarButton4)
        Assert.AreEqual(False, New Ventana(CLng(f.ListView1.Items(0).Tag)).DR("MostrarTextos"))
        Assert.AreEqual(1, f.ListView1.Items(0).ImageIndex, "the icon of a switched-off profile")
        f.ListView1.Items(0).Selected = True
        Boton(f, f.ToolBarButton4)
        Assert.AreEqual(True, New Ventana(CLng(f.ListView1.Items(0).Tag)).DR("MostrarTextos"))

        ' The second profile is deleted with "Yes" to the confirmation, which leaves only Bar.
        f.ListView1.Items(1).Selected = True
        Boton(f, f.ToolBarButton2, "Yes")
        Assert.AreEqual(1, New Ventanas().Count)
        Assert.AreEqual("Bar", New Ventanas().Item(0).DR("name"))
        Assert.IsFalse(f.ToolBarButton4.Enabled, "nothing is selected once the list is reloaded")
        f.Close()
    End Sub

    ''' <summary>
    ''' "tonto" is added with "***" as its replacement and "feo" with an empty one; the second is
    ''' then deleted. Applying and reopening the window shows that the filter and Activo were kept.
    ''' </summary>
    <Test> Public Sub FiltersAreAddedDeletedAndSwitched()
        Dim f = Abrir()
        f.TabControl1.SelectedTab = f.TabPage5
        Dim u = f.usrFiltros1
        TestDb.Answering(Sub() u.btnAgregar.PerformClick(), "tonto", "***")
        TestDb.Answering(Sub() u.btnAgregar.PerformClick(), "feo", "")
        Assert.AreEqual(2, u.ListView1.Items.Count)
        u.ListView1.Items(1).Selected = True
        TestDb.Answering(Sub() u.btnEliminar.PerformClick(), "Yes")
        u.Activo = True
        TestDb.Answering(Sub() f.btnAplicar.PerformClick())
        f.Close()

        Dim g = Abrir()
        Assert.IsTrue(g.usrFiltros1.Activo)
        Dim all As New Filtros
        Assert.AreEqual(1, all.Count)
        Assert.AreEqual("tonto", all(0).DR("filtro"))
        Assert.AreEqual("***", all(0).DR("sustituir"))
        g.usrFiltros1.Activo = False
        TestDb.Answering(Sub() g.btnAplicar.PerformClick())
        ' Switching filters off and applying stores "0" under HayFiltros in config.
        Assert.AreEqual("0", New clsBBDD().Consulta("select valor from config where clave='HayFiltros'").Tables(0).Rows(0)(0))
        g.Close()
    End Sub

    ''' <summary>
    ''' Two thirteen-digit numbers are accepted. An empty entry raises two dialogs, the prompt and
    ''' the format message, and adds nothing.
    ''' </summary>
    <Test> Public Sub BlacklistTakesThirteenDigitNumbersOnly()
        Dim f = Abrir()
        f.TabControl1.SelectedTab = f.TabPage4
        Dim u = f.usrListaNegra1
        TestDb.Answering(Sub() u.btnAceptar.PerformClick(), "0034600111222")
        TestDb.Answering(Sub() u.btnAceptar.PerformClick(), "0034600333444")
        Dim shown = TestDb.Answering(Sub() u.btnAceptar.PerformClick(), "", "OK")
        Assert.AreEqual(2, shown.Count, "an empty entry is answered with 'Formato incorrecto.'")
        Assert.AreEqual(2, u.ListView1.Items.Count)
        u.ListView1.Items(0).Selected = True
        TestDb.Answering(Sub() u.btnEliminar.PerformClick(), "Yes")
        Dim left As New ListasNegras
        Assert.AreEqual(1, left.Count)
        Assert.AreEqual("0034600333444", left(0).DR("movil"))
        f.Close()
    End Sub

    <Test> Public Sub AnotherDatabaseIsUsedAfterAplicarAndKeptByAceptarNotCancelar()
        ' The copy is taken before Bar is created, so otra.mdb has no profiles. pathbd may hold
        ' backslashes, hence the Replace before copying.
        Dim otra As String = IO.Path.Combine(TestDb.Folder, "otra.mdb")
        IO.File.Copy(New clsConfig().Read("pathbd").Replace("\", "/"), otra)
        Dim f = Abrir()
        f.TabControl1.SelectedTab = f.TabPage3
        Boton(f, f.ToolBarButton1, "Bar")
        f.TabControl1.SelectedTab = f.TabPage2
        TestDb.Answering(Sub() f.bntBBDD.PerformClick(), otra)
        Assert.AreEqual(otra, f.txtBBDD.Text)
        f.btnCancelar.PerformClick()
        Assert.IsTrue(f.IsDisposed)
        StringAssert.EndsWith("bdsmstv.mdb", New clsConfig().Read("pathbd"), "Cancelar saves nothing")

        ' Aplicar saves the new path at once, and Ventanas then reads from otra.mdb and finds no
        ' profiles.
        Dim g = Abrir()
        g.TabControl1.SelectedTab = g.TabPage2
        TestDb.Answering(Sub() g.bntBBDD.PerformClick(), otra)
        TestDb.Answering(Sub() g.btnAplicar.PerformClick())
        Assert.AreEqual(otra, New clsConfig().Read("pathbd"))
        Assert.AreEqual(0, New Ventanas().Count, "the profile Bar is in the other database")
        ' Aceptar stores the sender user in the database now in use, otra.mdb, and closes the
        ' window.
        g.UsrRemitente1.Usuario = "cuenta"
        g.btnAceptar.PerformClick()
        Assert.IsTrue(g.IsDisposed)
        Assert.AreEqual("cuenta", New clsBBDD().Consulta("select valor from config where clave='RemitenteUser'").Tables(0).Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A shell script named xdg-open, put first in PATH, writes its first argument to abierto.txt;
    ''' WshShell.Run starts xdg-open for any command containing "://".
    ''' </summary>
    <Test> Public Sub RechargeLinkStartsTheRechargePage()
        ' A stand-in for the desktop's opener records what it is asked to open.
        Dim bin As String = IO.Path.Combine(TestDb.Folder, "bin"), abierto As String = IO.Path.Combine(TestDb.Folder, "abierto.txt")
        IO.Directory.CreateDirectory(bin)
        IO.File.WriteAllText(IO.Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & abierto & "'" & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & path)
        Dim f = Abrir()
        f.TabControl1.SelectedTab = f.TabPage6
        Try
            ' LinkLabel's protected OnLinkClicked is invoked with its first link. The opener runs
            ' as a separate process, so the test waits up to ten seconds for the file to appear.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.UsrRemitente1.LinkLabel1, New Object() {New LinkLabelLinkClickedEventArgs(f.UsrRemitente1.LinkLabel1.Links(0))})
            Dim fin As Date = Now.AddSeconds(10)
            Do Until IO.File.Exists(abierto) OrElse Now > fin : Threading.Thread.Sleep(50) : Loop
            StringAssert.Contains("/informacion/recarga_sms.php", IO.File.ReadAllText(abierto))
        Finally
            ' PATH is restored in Finally, so later tests never find the fake opener even when the
            ' assertion fails.
            Environment.SetEnvironmentVariable("PATH", path)
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the stored password is checked against its plain text. Reopening the window must read
    ''' all three fields back unchanged.
    ''' </summary>
    <Test> Public Sub SenderAccountIsStoredEncryptedAndReadBack()
        Dim f = Abrir()
        f.UsrRemitente1.Usuario = "cuenta"
        f.UsrRemitente1.Password = "clave1"
        f.UsrRemitente1.Remitente = "3|BarPepe"
        TestDb.Answering(Sub() f.btnAplicar.PerformClick())
        f.Close()
        Dim stored As String = New clsBBDD().Consulta("select valor from config where clave='RemitentePass'").Tables(0).Rows(0)(0)
        Assert.AreNotEqual("clave1", stored)
        Dim g = Abrir()
        Assert.AreEqual("cuenta", g.UsrRemitente1.Usuario)
        Assert.AreEqual("clave1", g.UsrRemitente1.Password)
        Assert.AreEqual("3|BarPepe", g.UsrRemitente1.Remitente)
        g.Close()
    End Sub
End Class

' Changing the database password ends the program (Application.Exit), which ends every later
' message loop of the process too, so this runs after the other tests.
<NonParallelizable, Order(9)>
Public Class AdminExitTests
    <SetUp> Public Sub Setup()
        TestDb.Fresh()
    End Sub

    ''' <summary>
    ''' "Yes" confirms the change and "OK" acknowledges it. esContraseña then gives 5 for the old
    ''' empty password and 0 for "n3w", and passbd decrypts with TripleDES to "n3w".
    ''' </summary>
    <Test> Public Sub ChangedDatabasePasswordIsStoredForBothPrograms()
        Dim f = AdminTests.Abrir()
        f.TabControl1.SelectedTab = f.TabPage2
        f.txtPassAccess.Text = "n3w"
        TestDb.Answering(Sub() f.btnResetPassBBDD.PerformClick(), "Yes", "OK")
        Assert.AreEqual(5, New UtilAccess().esContraseña(""))
        Assert.AreEqual(0, New UtilAccess().esContraseña("n3w"))
        Dim stored As String = New clsConfig().Read("passbd")
        Assert.AreEqual("n3w", New clsCrypt(clsCrypt.Providers.TripleDES).Decrypt(stored, "<clave-passbd>"))
    End Sub

End Class
