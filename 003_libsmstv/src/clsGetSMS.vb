''' <summary>
''' Fetches messages from an SMS gateway and checks account credentials against it, both by POSTing
''' the same form body of user, password, tag and paging fields through one shared clsHTTP. getSMS
''' parses the reply text into Mensajes, while VerifyCredential maps the gateway's ERROR replies
''' onto TError.
''' </summary>
Public Class clsGetSMS
    Dim http As clsHTTP

    Sub New()
        http = New clsHTTP()
    End Sub

    Function getSMS(ByVal user As String, ByVal pass As String, ByVal clave As String, ByVal lastMesagge As Long, ByVal nMensajes As Long, ByVal iniciarmensajes As String) As Mensajes
        Dim url As String = "https://secure.smsgateway.example/telapp/menvixml2.php"
        Dim conf As New clsConfig
        If conf.Read("urlgetsms") <> "" Then url = conf.Read("urlgetsms")
        ' Uri.EscapeDataString keeps an & or = inside a credential or tag from splitting the form
        ' fields.
        Dim postparam As String = "usuario=" + Uri.EscapeDataString(user) + "&password=" + Uri.EscapeDataString(pass) + "&tag=" + Uri.EscapeDataString(clave) + "&tiemporesp=20" + _
                    "&n_men=" + nMensajes.ToString + "&pila=1" + "&last=" + lastMesagge.ToString
        ' Only the first character of iniciarmensajes is sent as ver; an empty value sends ver
        ' with nothing after it.
        postparam = postparam & "&ver=" & Mid(iniciarmensajes, 1, 1)
        Dim contenido As String
        Dim res As clsHTTP.TResultado = http.RequestHTTP(url, clsHTTP.TPOST.PETICION_POST, postparam, 30000)
        contenido = res.ContenidoWeb

        ' Only a failed request yields Nothing; an error reply still yields a Mensajes, empty when
        ' no record parses.
        If res.fallo = True Then ' connection error
            Return Nothing
        End If

        contenido = contenido.Replace(vbLf, "")
        Dim cols() As String

        cols = Split(contenido, "<\MEN>")
        Dim m As Mensajes = New Mensajes
        For Each sms As String In cols
            Dim campos() As String = Split(sms, "<\CAMP>")
            ' Records split on <\MEN> and fields on <\CAMP>; field 0 is ignored and at least five
            ' fields are needed, so "a<\CAMP>7<\CAMP>600<\CAMP>hola<\CAMP>t" gives codigo 7, movil
            ' 600, mensaje hola, fecha t.
            If campos.Length > 4 Then
                Dim mm As Mensaje = New Mensaje()
                mm.codigo = campos(1)
                mm.movil = campos(2)
                mm.mensaje = campos(3)
                mm.fecha = campos(4)
                m.Add(mm)
            End If
        Next

        Return m

    End Function

    Public Enum TError
        Ok = 0
        Connect = 1
        Auth = 2
        Tag = 3
    End Enum

    Function VerifyCredential(ByVal user As String, ByVal pass As String, ByVal clave As String, ByVal lastMesagge As Long, ByVal nMensajes As Long) As TError

        Dim url As String = "https://secure.smsgateway.example/telapp/menvixml2.php"
        Dim conf As New clsConfig
        If conf.Read("urlgetsms") <> "" Then url = conf.Read("urlgetsms")
        Dim postparam As String = "usuario=" + Uri.EscapeDataString(user) + "&password=" + Uri.EscapeDataString(pass) + "&tag=" + Uri.EscapeDataString(clave) + "&tiemporesp=20" + _
                    "&n_men=" + nMensajes.ToString + "&pila=1" + "&last=" + lastMesagge.ToString
        Dim contenido As String

        ' A failed result and an exception from RequestHTTP both count as a connection error.
        Try
            Dim res As clsHTTP.TResultado = http.RequestHTTP(url, clsHTTP.TPOST.PETICION_POST, postparam, 30000)
            contenido = res.ContenidoWeb
            If res.fallo = True Then
                Return TError.Connect
            End If
        Catch
            Return TError.Connect
        End Try

        ' Any reply other than the three ERROR codes, even unexpected text, counts as Ok.
        contenido = Trim(contenido).Replace(vbCrLf, "")

        If contenido = "ERROR:1" Then
            Return TError.Connect
        ElseIf contenido = "ERROR:2" Then
            Return TError.Auth
        ElseIf contenido = "ERROR:3" Then
            Return TError.Tag
        End If

        Return TError.Ok

    End Function

End Class
