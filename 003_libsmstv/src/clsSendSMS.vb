''' <summary>
''' Sends SMS through a dcXMLSend client set up with the account, gateway address and application
''' name. The constructor calls getSaldo at once, so Autenticado, LastSaldo and MovilRegistrado
''' reflect the first reply; getSaldo and Send then refresh that cached state from each reply's
''' authentication block.
''' </summary>
Public Class clsSendSMS

    Dim sms As New dcXMLSend.XMLSendClassClass
    Dim _autenticado As TAuth
    Dim _lastsaldo As Long
    Dim _Movil As String

    Public ReadOnly Property LastSaldo() As Long
        Get
            Return _lastsaldo
        End Get
    End Property

    Public ReadOnly Property MovilRegistrado() As String
        Get
            Return _Movil
        End Get
    End Property

    Sub New(ByVal user As String, ByVal pass As String)
        sms.Usuario = user
        sms.Clave = pass
        sms.URL = "https://premium.smsgateway.example/servlet/melbetoMessage.servlet.Servlet"
        Dim conf As New clsConfig
        ' A non-empty urlsendsms setting replaces the default gateway address.
        If conf.Read("urlsendsms") <> "" Then sms.URL = conf.Read("urlsendsms")
        sms.SendParam = "xml="
        sms.EnviarTodo = False
        sms.App = System.Windows.Forms.Application.ProductName & " v" & System.Windows.Forms.Application.ProductVersion.Split("."c)(0) & "." & System.Windows.Forms.Application.ProductVersion.Split("."c)(1)

        getSaldo()
    End Sub

    Public Function Autenticado() As TAuth

        Return _autenticado

    End Function

    Public Function getSaldo() As Long

        ' One placeholder message is queued and sent with no sender so the reply's authentication
        ' block can be read for balance and registered mobile.
        sms.XMLMensajes.Add("1", "xxx", "")
        sms.SendXML("", "", False)
        ' Resultado "1" means accepted; otherwise the gateway's Comentario is kept and, with no
        ' Return on that path, the function yields 0.
        If sms.RXAutentificacion.Resultado = "1" Then
            _autenticado.EstaAutenticado = True
            _lastsaldo = CLng(sms.RXAutentificacion.Saldo)
            _Movil = sms.RXAutentificacion.Movil
            Return CLng(sms.RXAutentificacion.Saldo)
        Else
            _autenticado.EstaAutenticado = False
            _autenticado.Mensaje = sms.RXAutentificacion.Comentario
        End If
    End Function

    ''' <summary>
    ''' Sends texto from remitente to each number of moviles in one post, and returns the numbers
    ''' the gateway sent; LastSaldo then holds the credit left. A refused account sends nothing.
    ''' </summary>
    Public Function Send(ByVal remitente As String, ByVal moviles As Collection, ByVal texto As String) As Collection
        Dim enviados As New Collection
        ' Messages are numbered from 1 in the order of moviles.
        Dim i As Integer = 0
        For Each movil As String In moviles
            i += 1
            sms.XMLMensajes.Add(CStr(i), movil, texto)
        Next
        sms.SendXML(remitente, "", True)
        If sms.RXAutentificacion.Resultado = "1" Then
            _lastsaldo = CLng(sms.RXAutentificacion.Saldo)
            For Each m As dcXMLSend.XMLMensaje In sms.RXMensajes
                enviados.Add(m.Movil)
            Next
        Else
            _autenticado.EstaAutenticado = False
            _autenticado.Mensaje = sms.RXAutentificacion.Comentario
        End If
        Return enviados
    End Function

    ''' <summary>
    ''' Authentication state from the latest reply; Mensaje is set only on refusal.
    ''' </summary>
    Public Structure TAuth
        Public EstaAutenticado As Boolean
        Public Mensaje As String
    End Structure

End Class
