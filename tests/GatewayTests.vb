Imports System.IO
Imports libsmstv
Imports smstv_admin

' The jobs that go through the SMS gateway, here its stand-in (stubs/gateway) on this machine.
<NonParallelizable, Order(1)>
Public Class GatewayTests
    ''' <summary>
    ''' Every test starts with the gateway account demo, which holds 10 credits.
    ''' </summary>
    <SetUp> Public Sub Setup()
        TestDb.Fresh()
        TestDb.Gateway("demo" & vbTab & "demo1" & vbTab & "TVSHOW" & vbTab & "10" & vbTab & "600999888")
    End Sub

    ''' <summary>
    ''' Saves the sender account demo in "Plataformas Globales" and opens a new profile in the editor
    ''' with a message received from each of these numbers.
    ''' </summary>
    Private Shared Function ConCuentaYMensajes(ByVal f As frmMain, ByVal ParamArray moviles() As String) As usrWindow
        ' The sender account sits on the main window and is saved with Aplicar before the profile
        ' is opened.
        f.UsrRemitente1.Usuario = "demo"
        f.UsrRemitente1.Password = "demo1"
        TestDb.Answering(Sub() f.btnAplicar.PerformClick())
        Dim w = AdminTests.Editor(f)
        For Each movil In moviles
            Dim m As New clsMensajeServer(0)
            ' No code is set, since these messages only stand for senders to answer.
            m.DR("idwindow") = w.idWindow : m.DR("movil") = movil : m.DR("mensaje") = "hola" : m.DR("fecha") = Now
            m.update()
        Next
        Return w
    End Function

    <Test> Public Sub VerifyTellsAccountUserAndKeywordApart()
        Dim f = AdminTests.Abrir()
        Dim w = AdminTests.Editor(f)
        w.TabControl1.SelectedTab = w.TabPage2
        ' Fills in the three fields, clicks Verify and returns the text of the single dialog.
        Dim verificar = Function(user As String, pass As String, clave As String)
                            w.txtUserName.Text = user : w.txtPassWord.Text = pass : w.txtWordClave.Text = clave
                            Return TestDb.Answering(Sub() w.btnVerify.PerformClick()).Single()
                        End Function
        ' The keyword is given in lower case and still matches.
        StringAssert.EndsWith("Conexion a la plataforma SMS correcta.", verificar("demo", "demo1", "tvshow"))
        ' A wrong password and a wrong user get the same message.
        StringAssert.EndsWith("nombre de usuario o contraseña incorrecta.", verificar("demo", "nope", "TVSHOW"))
        StringAssert.EndsWith("nombre de usuario o contraseña incorrecta.", verificar("otro", "demo1", "TVSHOW"))
        StringAssert.EndsWith("palabra clave no encontrada.", verificar("demo", "demo1", "OTRA"))
        ' An account whose credentials contain &, +, % and =. A successful check shows that they
        ' reach the gateway unchanged.
        TestDb.Gateway("a&b" & vbTab & "p+q%1=" & vbTab & "TVSHOW" & vbTab & "10" & vbTab & "600")
        StringAssert.EndsWith("Conexion a la plataforma SMS correcta.", verificar("a&b", "p+q%1=", "TVSHOW"))
        f.Close()
        Dim g As New clsGetSMS
        Assert.AreEqual(clsGetSMS.TError.Ok, g.VerifyCredential("a&b", "p+q%1=", "TVSHOW", 0, 1))
        ' The same object used for the check then fetches the SMS.
        Assert.IsNotNull(g.getSMS("a&b", "p+q%1=", "TVSHOW", 0, 10, "Todo"), "the same object asks again")
    End Sub

    <Test> Public Sub UnreachableGatewayIsAConnectionError()
        Dim c As New clsConfig
        c.Write("urlgetsms", "http://127.0.0.1:18889/recibir")
        c.save()
        Assert.AreEqual(clsGetSMS.TError.Connect, New clsGetSMS().VerifyCredential("demo", "demo1", "TVSHOW", 0, 1))
        ' getSMS returns Nothing when the connection fails.
        Assert.IsNull(New clsGetSMS().getSMS("demo", "demo1", "TVSHOW", 0, 10, "Todo"), "the display's connection error")
    End Sub

    <Test> Public Sub CreditCheckShowsTheAccountsCreditOrTheRefusal()
        Dim f = AdminTests.Abrir()
        f.TabControl1.SelectedTab = f.TabPage6
        f.UsrRemitente1.txtUser.Text = "demo"
        f.UsrRemitente1.txtPass.Text = "demo1"
        ' The credit read back is the 10 that Setup wrote.
        StringAssert.EndsWith("Su saldo actual es de 10 creditos", TestDb.Answering(Sub() f.UsrRemitente1.Button2.PerformClick()).Single())
        f.UsrRemitente1.txtPass.Text = "nope"
        StringAssert.Contains("Error de acceso a la plataforma.", TestDb.Answering(Sub() f.UsrRemitente1.Button2.PerformClick()).Single())
        f.Close()
    End Sub

    <Test> Public Sub ManualSendGoesOutMarksAnsweredAndIsRecorded()
        Dim f = AdminTests.Abrir()
        Dim w = ConCuentaYMensajes(f, "600111222", "600555666")
        w.TabControl1.SelectedTab = w.TabPage9
        ' One number has sent a message and the other has not.
        w.txtListamoviles.Text = "600111222;600333444"
        w.TextBox1.Text = "Gracias por participar"
        ' "Yes" confirms the send and "OK" closes the result.
        Dim shown = TestDb.Answering(Sub() w.btnEnviarSMS.PerformClick(), "Yes", "OK")
        ' Two messages from 10 credits leave 8: one credit per message.
        StringAssert.EndsWith("Se han enviado 2 mensajes." & vbCrLf & "Saldo actual 8 credito/s.", shown.Last)

        Dim enviados = File.ReadAllLines(Path.Combine(TestDb.GatewayFolder, "enviados.txt"))
        ' The fourth field of each sent line is the destination number.
        CollectionAssert.AreEqual({"600111222", "600333444"}, enviados.Select(Function(l) l.Split(vbTab)(3)))
        StringAssert.Contains(vbTab & "8" & vbTab, File.ReadAllText(Path.Combine(TestDb.GatewayFolder, "cuentas.txt")))
        Dim contestado = New clsBBDD().Consulta("select movil, contestado from mensajes order by movil").Tables(0)
        ' Ordered by number: 600111222 was answered, 600555666 was not.
        Assert.AreEqual({True, False}, contestado.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("contestado"))).ToArray())

        w.TabControl1.SelectedTab = w.TabPage10
        w.usrHistorico1.cargar(w.idWindow)
        ' The history row shows the send's 2 messages in its second column.
        Assert.AreEqual("2", w.usrHistorico1.UsrListView1.Items.Cast(Of ListViewItem).Single().SubItems(1).Text)
        f.Close()
    End Sub

    <Test> Public Sub MassSendReachesEveryNumberButBlacklistedOnes()
        Dim f = AdminTests.Abrir()
        ' 600111222 appears twice and 600999000 is about to be blacklisted.
        Dim w = ConCuentaYMensajes(f, "600111222", "600333444", "600111222", "600999000")
        Dim negro As New ListaNegra("600999000")
        negro.DR("movil") = "600999000"
        negro.update()
        w.TabControl1.SelectedTab = w.TabPage8
        w.UsrSendSMS1.txtMensaje.Text = "Esta noche, concierto"
        Dim shown = TestDb.Answering(Sub() w.UsrSendSMS1.btnEnviar.PerformClick(), "Yes", "OK")
        ' Only 2 messages go out: the duplicate number gets one and the blacklisted number gets
        ' none.
        StringAssert.EndsWith("Se han enviado 2 mensajes." & vbCrLf & "Saldo actual 8 credito/s.", shown.Last)
        Dim enviados = File.ReadAllLines(Path.Combine(TestDb.GatewayFolder, "enviados.txt")).Select(Function(l) l.Split(vbTab)(3))
        CollectionAssert.AreEquivalent({"600111222", "600333444"}, enviados)
        ' One reply record per message sent.
        Assert.AreEqual(2, New clsBBDD().Consulta("select * from respuestasmovil").Tables(0).Rows.Count)
        Dim contestado = New clsBBDD().Consulta("select movil, contestado from mensajes order by movil").Tables(0)
        ' Ordered by number, both 600111222 rows and the 600333444 row count as answered; the
        ' blacklisted 600999000 does not.
        Assert.AreEqual({True, True, True, False}, contestado.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("contestado"))).ToArray())
        f.Close()
    End Sub
End Class
