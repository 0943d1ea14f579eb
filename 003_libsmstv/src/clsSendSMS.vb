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
        sms.URL = "http://premium.smsgateway.example/servlet/melbetoMessage.servlet.Servlet"
        sms.SendParam = "xml="
        sms.EnviarTodo = False
        sms.App = System.Windows.Forms.Application.ProductName & " v" & System.Windows.Forms.Application.ProductVersion.Split("."c)(0) & "." & System.Windows.Forms.Application.ProductVersion.Split("."c)(1)

        getSaldo()
    End Sub

    Public Function Autenticado() As TAuth

        Return _autenticado

    End Function

    Public Function getSaldo() As Long

        sms.XMLMensajes.Add("1", "xxx", "")
        sms.SendXML("", "", False)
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

    Public Structure TAuth
        Public EstaAutenticado As Boolean
        Public Mensaje As String
    End Structure

End Class
