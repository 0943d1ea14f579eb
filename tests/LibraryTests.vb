Imports System.IO
Imports libsmstv

''' <summary>
''' The tests share the testdata folder and the config.ini beside the tests through TestDb, so they
''' must not run side by side.
''' </summary>
<NonParallelizable, Order(1)>
Public Class LibraryTests
    <SetUp> Public Sub Setup()
        ' Each test gets a database in a newly numbered folder and a config.ini pointing at it, so
        ' rows from one test never reach another.
        TestDb.Fresh()
    End Sub

    <Test> Public Sub ProfileWrittenIsReadBackAndDeleted()
        Dim db As New clsBBDD
        Dim ds As dataset2 = db.Consulta("select * from windows")
        Dim dr As DataRow = ds.Tables(0).NewRow
        dr("name") = "Bar"
        dr("Tipo") = 1
        ds.Tables(0).Rows.Add(dr)
        ' The test expects the added row to appear in Ventanas below only after this call writes
        ' the table back.
        ds.DB.Actualizar()

        Dim all As New Ventanas
        Assert.AreEqual(1, all.Count)
        Assert.AreEqual("Bar", all(0).DR("name"))
        Assert.AreEqual(False, all(0).DR("HayGanchos"), "a Yes/No column left unset reads False")
        ' idwindow is never set above, so the test reads back whatever key the database gave the
        ' row.
        Dim id As Long = all(0).DR("idwindow")
        Assert.AreEqual(1, New Ventana(id).DR("Tipo"))

        ' Visual Basic needs Call to run a method on a New expression as a statement.
        Call New Ventana(id).delete()
        Assert.AreEqual(0, New Ventanas().Count)
    End Sub

    <Test> Public Sub PasswordIsCheckedAndChanged()
        Dim u As New UtilAccess
        Assert.AreEqual(0, u.esContraseña(""))
        ' No answers are passed, so Answering presses the first button of any dialog that
        ' ChangePassWord opens.
        TestDb.Answering(Sub() Assert.IsTrue(u.ChangePassWord("s3cret")))
        ' Once a password is set, any other input gets 5, the empty string included.
        Assert.AreEqual(5, u.esContraseña("wrong"))
        Assert.AreEqual(5, u.esContraseña(""))
        Assert.AreEqual(0, u.esContraseña("s3cret"))
        Assert.AreEqual("s3cret", u.getPass())
        Assert.IsNotNull(New clsBBDD().Consulta("select * from windows"), "the library opens with the password it was given")
    End Sub

    <Test> Public Sub MissingDatabaseIsFileNotFound()
        Dim conf As New clsConfig
        ' pathbd points at a file that does not exist, and save must run before UtilAccess and
        ' clsBBDD read it.
        conf.Write("pathbd", TestDb.Folder & "\none.mdb")
        conf.save()
        Assert.AreEqual(53, New UtilAccess().esContraseña(""))
        Dim db As New clsBBDD
        Assert.IsNull(db.Consulta("select * from windows"))
        Assert.IsTrue(db.errorConexion)
    End Sub

    <Test> Public Sub ConfigIsWrittenSavedAndRead()
        Dim conf As New clsConfig
        conf.Write("passbd", "abc")
        Assert.IsTrue(conf.save())
        Dim again As New clsConfig
        Assert.AreEqual("abc", again.Read("passbd"))
        ' A key that was never written reads as an empty string, not Nothing.
        Assert.AreEqual("", again.Read("absent"))
        conf.Write("RemitenteUser", "demo")
        conf.save()
        Assert.AreEqual("demo", New clsConfig().Read("RemitenteUser"), "a mixed-case key read back after a restart")
        ' The pathbd written by Fresh survives both saves, so save keeps keys it did not touch.
        StringAssert.EndsWith("bdsmstv.mdb", again.Read("pathbd"))
    End Sub

    <Test> Public Sub EncryptedValueDecryptsWithSameProviderAndKey()
        ' The loop covers every provider, so a value added to the enum is tested without changes
        ' here.
        For Each p As clsCrypt.Providers In [Enum].GetValues(GetType(clsCrypt.Providers))
            Dim secret As String = New clsCrypt(p).Encrypt("pässword", "key")
            Assert.AreNotEqual("pässword", secret)
            Assert.AreEqual("pässword", New clsCrypt(p).Decrypt(secret, "key"), p.ToString())
            ' A wrong key may throw or may decrypt to other text, and both outcomes pass.
            Try
                Assert.AreNotEqual("pässword", New clsCrypt(p).Decrypt(secret, "other"))
            Catch ex As Security.Cryptography.CryptographicException
            End Try
        Next
    End Sub

    <Test> Public Sub VerifyLeavesShippedDatabaseWorking()
        Dim v As New VerifyBaseDatos
        v.verificar("0")
        Assert.IsTrue(v.existeCampo("mensajes", "contestado"))
        Assert.IsFalse(v.existeTabla("nosuchtable"))
        Assert.IsFalse(v.existeCampo("windows", "nosuchcolumn"))
        Dim ds As DataSet = New clsBBDD().Consulta("select valor from config where clave='HayFiltros'")
        Assert.AreEqual("0", ds.Tables(0).Rows(0)(0))
        ' Verifying must leave config with exactly two rows.
        Assert.AreEqual(2, New clsBBDD().Consulta("select * from config").Tables(0).Rows.Count)
        Assert.AreEqual("1", New clsBBDD().versionBBDD())
        Assert.IsTrue(v.crearCampo("windows", "Nuevo", "text(25)", ""), "a column with no default")
        Assert.IsTrue(v.existeCampo("windows", "Nuevo"))
    End Sub

    <Test> Public Sub NewRowSavedTwiceIsStoredOnce()
        ' The second update of each object must change the stored row rather than add another,
        ' which the counts below check.
        Dim negro As New ListaNegra("600")
        negro.DR("movil") = "600"
        negro.update()
        negro.update()
        Dim f As New Filtro(0)
        f.DR("filtro") = "a" : f.DR("sustituir") = "b"
        f.update()
        f.update()
        Dim g As New Gancho(0)
        g.DR("idwindow") = 1 : g.DR("mensaje") = "m" : g.DR("delay") = 1
        g.update()
        g.update()
        Dim db As New clsBBDD
        Assert.AreEqual(1, db.Consulta("select * from listanegra").Tables(0).Rows.Count)
        Assert.AreEqual(1, db.Consulta("select * from filtros").Tables(0).Rows.Count)
        Assert.AreEqual(1, db.Consulta("select * from ganchos").Tables(0).Rows.Count)
    End Sub

    ' The text controls of the display, painted before their first text, and a picture then text.
    <Test> Public Sub TextControlsPaintBeforeAndBetweenTexts()
        Dim errores As New List(Of Exception)
        ' Exceptions raised while painting go to Application.ThreadException, not to the test, so
        ' they are collected and checked at the end.
        Dim h As New Threading.ThreadExceptionEventHandler(Sub(s, e) errores.Add(e.Exception))
        AddHandler Application.ThreadException, h
        Dim t As New usrTexto With {.Size = New Drawing.Size(300, 100)}
        Dim sc As New usrTextoScroll With {.Size = New Drawing.Size(300, 100)}
        Dim f As New Form
        f.Controls.AddRange({t, sc})
        f.Show()
        Try
            ' Refresh paints at once, before either control has any text.
            t.Refresh() : sc.Refresh()
            t.mostrarPicture("", 20, "Sans", Drawing.Color.Black, Drawing.FontStyle.Regular, "", Drawing.Color.White, Drawing.Color.Blue, 0, 50, "Logo", "Pie", 12, 10, Drawing.Color.Red)
            ' DoEvents lets the paints queued by mostrarPicture run before the next step.
            Application.DoEvents()
            Dim foto As String = Path.Combine(TestDb.Folder, "foto.png")
            ' mostrar gets a real image file to show before the text replaces it.
            Using b As New Drawing.Bitmap(10, 10) : b.Save(foto) : End Using
            sc.mostrar(foto, 20, "Sans", Drawing.Color.Black, Drawing.FontStyle.Regular, False, Drawing.Color.White, True)
            sc.mostrar("hola", 20, "Sans", Drawing.Color.Black, Drawing.FontStyle.Regular, False, Drawing.Color.White)
            Assert.IsFalse(sc.Controls.Cast(Of Control).Any(Function(c) c.Visible), "the picture is gone once a text is shown")
        Finally
            ' The handler is removed in Finally so that no later test adds to this list.
            RemoveHandler Application.ThreadException, h
            f.Close()
        End Try
        Assert.IsEmpty(errores)
    End Sub

    ' The Jet SQL the programs send: double-quoted strings, M/d/yyyy dates, true/false, top n.
    <Test> Public Sub JetSqlRunsOnTheEngine()
        Dim db As New clsBBDD
        ' The doubled quotes become a quote escaped inside a double-quoted Jet literal, so the
        ' stored text is say "hi" it's, and the apostrophe needs no escaping there.
        db.Consulta("insert into mensajes (idwindow,codsms,movil,mensaje,fecha,directo) values (1,""0"",""600"",""say """"hi"""" it's"",""12/15/2026 06:37"",1)")
        db.Consulta("insert into mensajes (idwindow,codsms,movil,mensaje,fecha,directo) values (1,""1"",""700"",""b"",""1/2/2027 18:05"",1)")
        db.Consulta("insert into listanegra values (""700"")")
        ' The 700 row is on the black list, so only the codsms "0" row is left; aparecido=false
        ' matches a column that was never set.
        Dim r As DataRow = db.Consulta("select * from mensajes where idwindow=1 and aparecido=false and movil Not in (select movil from listanegra) order by codsms").Tables(0).Rows(0)
        Assert.AreEqual("say ""hi"" it's", r("mensaje"))
        ' The date text is read month first, so 12/15 gives December 15.
        Assert.AreEqual(New DateTime(2026, 12, 15, 6, 37, 0), r("fecha"))
        Assert.AreEqual(True, r("directo"))
        ' Both rows have the same aparecido, so fecha desc puts the later 700 row first, and top 1
        ' keeps only that row.
        Dim top As DataTable = db.Consulta("Select top 1 * from mensajes where idwindow=1 order by aparecido,fecha desc").Tables(0)
        Assert.AreEqual(1, top.Rows.Count)
        Assert.AreEqual("700", top.Rows(0)("movil"))
        Assert.AreEqual(1, db.Consulta("select count(codsms) from mensajes where codsms=""1""").Tables(0).Rows(0)(0))
        ' Single-quoted literals work as well as double-quoted ones.
        db.Consulta("update mensajes set contestado=true where movil='600'")
        Assert.AreEqual(True, db.Consulta("select contestado from mensajes where movil='600'").Tables(0).Rows(0)(0))
    End Sub
End Class
