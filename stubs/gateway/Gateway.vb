' Stand-in for the operator's SMS gateway, a server that can't be had here. It listens on
' 127.0.0.1 and answers the two requests the programs make (config.ini urlgetsms and urlsendsms
' point them here):
' - a form post with usuario, password, tag, n_men, last and ver (clsGetSMS): the account's
'   received SMS for that keyword, or ERROR:1 (no user given), ERROR:2 (user or password),
'   ERROR:3 (keyword);
' - a form post with xml= (dcXMLSend, through clsSendSMS): checks the account and, when asked to
'   send, takes one credit per message, records it and answers with the credit left.
' Its data are plain text files in its folder, read on every request, one record per line with
' tab-separated fields (lines starting with # are comments):
'   cuentas.txt   usuario, password, palabra clave, saldo, móvil registrado
'   entrada.txt   palabra clave, móvil, fecha (yyyy-MM-dd HH:mm), texto; a message's code is its
'                 line number
'   enviados.txt  written here: fecha, usuario, remitente, móvil, texto
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

Public Module Gateway

    ''' <summary>gateway.exe [port] [folder]: 8888 and the executable's folder by default.</summary>
    Public Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8888)
        Dim carpeta As String = If(args.Length > 1, args(1), AppDomain.CurrentDomain.BaseDirectory)
        Dim s As New Servidor(carpeta, port)
        s.Start()
        Console.WriteLine("SMS gateway stand-in on http://127.0.0.1:" & port & "/, data in " & Path.GetFullPath(carpeta))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module

Public Class Servidor
    Private ReadOnly carpeta As String
    Private ReadOnly listener As New HttpListener

    Public Sub New(ByVal carpeta As String, ByVal port As Integer)
        Me.carpeta = carpeta
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        Directory.CreateDirectory(carpeta)
        Crear("cuentas.txt", "# usuario" & vbTab & "password" & vbTab & "palabra clave" & vbTab & "saldo" & vbTab & "movil registrado")
        Crear("entrada.txt", "# palabra clave" & vbTab & "movil" & vbTab & "fecha (yyyy-MM-dd HH:mm)" & vbTab & "texto    (code: the line number)")
        Crear("enviados.txt", "# fecha" & vbTab & "usuario" & vbTab & "remitente" & vbTab & "movil" & vbTab & "texto")
    End Sub

    Private Sub Crear(ByVal fichero As String, ByVal cabecera As String)
        If Not File.Exists(Ruta(fichero)) Then File.WriteAllText(Ruta(fichero), cabecera & vbLf)
    End Sub

    Private Function Ruta(ByVal fichero As String) As String
        Return Path.Combine(carpeta, fichero)
    End Function

    ''' <summary>Starts listening; requests are answered one at a time on a background thread.</summary>
    Public Sub Start()
        listener.Start()
        Dim t As New Threading.Thread(AddressOf Atender) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Atender()
        Do While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch
                Exit Do
            End Try
            Dim respuesta As String
            Try
                Dim cuerpo As String
                Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                    cuerpo = r.ReadToEnd()
                End Using
                Dim form = Web.HttpUtility.ParseQueryString(cuerpo)
                respuesta = If(form("xml") IsNot Nothing, Enviar(form("xml")), Recibir(form))
            Catch ex As Exception
                respuesta = "ERROR:1"
                ctx.Response.StatusCode = 500
                Console.WriteLine(ex.ToString)
            End Try
            Dim datos As Byte() = Encoding.UTF8.GetBytes(respuesta)
            ctx.Response.ContentType = "text/plain; charset=utf-8"
            ctx.Response.OutputStream.Write(datos, 0, datos.Length)
            ctx.Response.Close()
        Loop
    End Sub

    ''' <summary>The data lines of a file, each split on tabs, with their line numbers.</summary>
    Private Function Leer(ByVal fichero As String) As List(Of KeyValuePair(Of Integer, String()))
        Dim lineas As New List(Of KeyValuePair(Of Integer, String()))
        Dim n As Integer = 0
        For Each linea In File.ReadAllLines(Ruta(fichero), Encoding.UTF8)
            n += 1
            If linea.Trim <> "" AndAlso Not linea.StartsWith("#") Then lineas.Add(New KeyValuePair(Of Integer, String())(n, linea.TrimEnd(ChrW(13)).Split(ControlChars.Tab)))
        Next
        Return lineas
    End Function

    Private Function Cuenta(ByVal usuario As String, ByVal password As String) As String()
        For Each c In Leer("cuentas.txt")
            If c.Value.Length >= 5 AndAlso c.Value(0) = usuario AndAlso c.Value(1) = password Then Return c.Value
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The account's messages for its keyword with a code above last, newest first, at most n_men,
    ''' received within the period ver names by its first letter (Dia, Semana, Mes; else all).
    ''' </summary>
    Public Function Recibir(ByVal form As Specialized.NameValueCollection) As String
        If String.IsNullOrEmpty(form("usuario")) Then Return "ERROR:1"
        Dim c As String() = Cuenta(form("usuario"), form("password"))
        If c Is Nothing Then Return "ERROR:2"
        If Not String.Equals(c(2), form("tag"), StringComparison.OrdinalIgnoreCase) Then Return "ERROR:3"
        Dim last As Long = CLng(Val(form("last")))
        Dim n As Long = CLng(Val(form("n_men")))
        Dim desde As Date = Date.MinValue
        Select Case UCase(form("ver"))
            Case "D" : desde = Today
            Case "S" : desde = Today.AddDays(-7)
            Case "M" : desde = Today.AddMonths(-1)
        End Select
        Dim salida As New StringBuilder
        Dim entrada = Leer("entrada.txt")
        entrada.Reverse()
        Dim cuantos As Long = 0
        For Each m In entrada
            If cuantos >= n Then Exit For
            Dim f As String() = m.Value
            Dim fecha As Date
            If f.Length < 4 OrElse m.Key <= last OrElse Not String.Equals(f(0), c(2), StringComparison.OrdinalIgnoreCase) Then Continue For
            If desde <> Date.MinValue AndAlso Not (Date.TryParse(f(2), CultureInfo.InvariantCulture, DateTimeStyles.None, fecha) AndAlso fecha >= desde) Then Continue For
            salida.Append("<\CAMP>" & m.Key & "<\CAMP>" & f(1) & "<\CAMP>" & f(3) & "<\CAMP>" & f(2) & "<\MEN>" & vbLf)
            cuantos += 1
        Next
        Return salida.ToString
    End Function

    ''' <summary>
    ''' Answers dcXMLSend's request: a refused account gets resultado 0 and a comment; otherwise,
    ''' when enviar is 1, each message with a number is sent while credit lasts, one credit each.
    ''' </summary>
    Public Function Enviar(ByVal xml As String) As String
        Dim peticion As New XmlDocument()
        peticion.LoadXml(xml)
        Dim p As XmlElement = peticion.DocumentElement
        Dim doc As New XmlDocument()
        Dim r As XmlElement = doc.CreateElement("RESPUESTA")
        doc.AppendChild(r)
        Dim c As String() = Cuenta(p.GetAttribute("usuario"), p.GetAttribute("clave"))
        If c Is Nothing Then
            r.SetAttribute("resultado", "0")
            r.SetAttribute("comentario", "Usuario o clave incorrectos")
            Return doc.OuterXml
        End If
        Dim saldo As Long = CLng(Val(c(3)))
        If p.GetAttribute("enviar") = "1" Then
            For Each m As XmlElement In p.GetElementsByTagName("MENSAJE")
                Dim enviado As Boolean = saldo > 0 AndAlso m.GetAttribute("movil") <> ""
                If enviado Then
                    saldo -= 1
                    File.AppendAllText(Ruta("enviados.txt"), Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & c(0) & vbTab & p.GetAttribute("remitente") & vbTab & m.GetAttribute("movil") & vbTab & m.InnerText.Replace(vbCr, " ").Replace(vbLf, " ") & vbLf, Encoding.UTF8)
                End If
                Dim e As XmlElement = doc.CreateElement("MENSAJE")
                e.SetAttribute("id", m.GetAttribute("id"))
                e.SetAttribute("movil", m.GetAttribute("movil"))
                e.SetAttribute("enviado", If(enviado, "1", "0"))
                r.AppendChild(e)
            Next
            GuardarSaldo(c(0), saldo)
        End If
        r.SetAttribute("resultado", "1")
        r.SetAttribute("saldo", saldo.ToString)
        r.SetAttribute("movil", c(4))
        Return doc.OuterXml
    End Function

    Private Sub GuardarSaldo(ByVal usuario As String, ByVal saldo As Long)
        Dim lineas As String() = File.ReadAllLines(Ruta("cuentas.txt"), Encoding.UTF8)
        For i As Integer = 0 To lineas.Length - 1
            Dim f As String() = lineas(i).Split(ControlChars.Tab)
            If Not lineas(i).StartsWith("#") AndAlso f.Length >= 5 AndAlso f(0) = usuario Then
                f(3) = saldo.ToString
                lineas(i) = String.Join(vbTab, f)
            End If
        Next
        File.WriteAllLines(Ruta("cuentas.txt"), lineas)
    End Sub
End Class
