''' <summary>
''' Sends HTTP GET or form POST requests, with or without credentials, and returns the body or the
''' error text in a TResultado instead of raising. The four RequestHTTP overloads differ only in
''' method and credentials. The TPOST argument selects the POST ones, and the timeout is in
''' milliseconds with a default of 30000, that is 30 seconds.
''' </summary>
Public Class clsHTTP
    ''' <summary>
    ''' fallo tells which of the other two fields is filled. Because this is a structure, unset
    ''' strings stay Nothing: ContenidoWeb on failure and DescripcionError on success.
    ''' </summary>
    Public Structure TResultado

        Public fallo As Boolean
        Public DescripcionError As String
        Public ContenidoWeb As String

    End Structure

    ''' <summary>
    ''' Its value is never read; passing it only picks a POST overload.
    ''' </summary>
    Public Enum TPOST
        PETICION_POST = 0
    End Enum


    Public Function RequestHTTP(ByVal url As String, Optional ByVal timeout As Integer = 30000) As TResultado

        Dim resultado As TResultado
        Try
            ' Creation sits in the outer Try, so a malformed URL, or a scheme whose request cannot
            ' be cast to HttpWebRequest, ends in the outer Catch.
            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
            request.Timeout = timeout
            Try
                ' GetResponse raises for error statuses such as 404 or 500, so these report fallo
                ' with the message and no page body.
                Dim response As System.Net.WebResponse = request.GetResponse()
                Dim respuesta As String
                ' The reader decodes as UTF-8 unless the stream starts with a byte-order mark.
                Dim responseStream As IO.StreamReader = New IO.StreamReader(response.GetResponseStream())
                respuesta = responseStream.ReadToEnd()
                responseStream.Close()
                resultado.fallo = False
                resultado.ContenidoWeb = respuesta
                Return resultado
            Catch
                resultado.fallo = True
                ' Err.Description holds the message of the exception just caught.
                resultado.DescripcionError = Err.Description
                Return resultado
            End Try
        Catch
            resultado.fallo = True
            resultado.DescripcionError = Err.Description
            Return resultado
        End Try
    End Function

    Public Function RequestHTTP(ByVal url As String, ByVal username As String, ByVal password As String, Optional ByVal timeout As Integer = 30000) As TResultado
        Dim resultado As TResultado

        Try
            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
            ' The credential is offered when the server asks for authentication.
            request.Credentials = New System.Net.NetworkCredential(username, password)
            request.Timeout = timeout
            Try
                Dim response As System.Net.WebResponse = request.GetResponse()
                Dim respuesta As String
                Dim responseStream As IO.StreamReader = New IO.StreamReader(response.GetResponseStream())
                respuesta = responseStream.ReadToEnd()
                responseStream.Close()
                resultado.fallo = False
                resultado.ContenidoWeb = respuesta
                Return resultado
            Catch
                resultado.fallo = True
                resultado.DescripcionError = Err.Description
                Return resultado
            End Try
        Catch
            resultado.fallo = True
            resultado.DescripcionError = Err.Description
            Return resultado
        End Try
    End Function

    ''' <summary>
    ''' datos is sent unchanged as the form body, so it must already be form-encoded.
    ''' </summary>
    Public Function RequestHTTP(ByVal url As String, ByVal peticion As TPOST, ByVal datos As String, Optional ByVal timeout As Integer = 30000) As TResultado
        Dim resultado As TResultado

        Try
            Dim ByteSourceText As Byte()
            Dim myUTF8Encoding As New System.Text.UTF8Encoding()
            ByteSourceText = myUTF8Encoding.GetBytes(datos)
            Dim Stremreader As IO.StreamReader
            Dim StremWrite As IO.StreamWriter
            Dim request = System.Net.WebRequest.Create(url)

            request.Method = "POST"
            request.Timeout = timeout
            ' ContentLength counts UTF-8 bytes, not characters: "ñ" is one character but two
            ' bytes. It must be set before GetRequestStream.
            request.ContentLength = ByteSourceText.Length
            request.ContentType = "application/x-www-form-urlencoded"
            ' StreamWriter writes UTF-8 without a byte-order mark by default, so the bytes sent
            ' match ContentLength.
            StremWrite = New IO.StreamWriter(request.GetRequestStream)
            StremWrite.Write(datos)
            StremWrite.Close()

            Dim Response As System.Net.WebResponse = request.GetResponse()
            Stremreader = New IO.StreamReader(Response.GetResponseStream)
            resultado.fallo = False
            resultado.ContenidoWeb = Stremreader.ReadToEnd
            Stremreader.Close()

            Return resultado

        Catch
            ' Errors from creating, sending or reading all land in this one Catch.
            resultado.fallo = True
            resultado.DescripcionError = Err.Description
            Return resultado
        End Try
    End Function

    Public Function RequestHTTP(ByVal url As String, ByVal peticion As TPOST, ByVal datos As String, ByVal username As String, ByVal password As String, Optional ByVal timeout As Integer = 30000) As TResultado
        Dim resultado As TResultado

        Try
            Dim ByteSourceText As Byte()
            Dim myUTF8Encoding As New System.Text.UTF8Encoding()
            ByteSourceText = myUTF8Encoding.GetBytes(datos)
            Dim Stremreader As IO.StreamReader
            Dim StremWrite As IO.StreamWriter
            Dim request = System.Net.WebRequest.Create(url)
            ' The credential is attached before the body is written, as for the GET overload with
            ' credentials.
            request.Credentials = New System.Net.NetworkCredential(username, password)
            request.Method = "POST"
            request.Timeout = timeout
            request.ContentLength = ByteSourceText.Length
            request.ContentType = "application/x-www-form-urlencoded"
            StremWrite = New IO.StreamWriter(request.GetRequestStream)
            StremWrite.Write(datos)
            StremWrite.Close()

            Dim Response As System.Net.WebResponse = request.GetResponse()
            Stremreader = New IO.StreamReader(Response.GetResponseStream)
            resultado.fallo = False
            resultado.ContenidoWeb = Stremreader.ReadToEnd
            Stremreader.Close()

            Return resultado

        Catch
            resultado.fallo = True
            resultado.DescripcionError = Err.Description
            Return resultado
        End Try
    End Function
End Class
