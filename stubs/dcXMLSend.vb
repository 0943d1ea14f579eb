' Stand-in for dcXMLSend, the operator's COM component that sends SMS through its gateway. Only
' the members clsSendSMS uses: the messages are posted as SendParam + the XML below to URL, and
' the reply fills RXAutentificacion and RXMensajes. stubs/gateway is a server that answers it.
'   request: <SMS usuario clave app remitente fecha enviar="0|1"><MENSAJE id movil>text</MENSAJE>...</SMS>
'   reply:   <RESPUESTA resultado="1|0" saldo movil comentario><MENSAJE id movil enviado="1|0"/>...</RESPUESTA>
Imports System.Collections.Generic
Imports System.Net
Imports System.Xml

Namespace Global.dcXMLSend

    Public Class XMLSendClassClass
        Public Usuario As String = ""
        Public Clave As String = ""
        Public URL As String = ""
        Public SendParam As String = ""
        Public EnviarTodo As Boolean
        Public App As String = ""
        Public ReadOnly XMLMensajes As New XMLMensajes
        Public RXAutentificacion As New RXAutentificacion
        ''' <summary>The messages of the last post that the gateway sent.</summary>
        Public RXMensajes As New XMLMensajes

        ''' <summary>
        ''' Posts the queued messages and empties the queue. With enviar False the gateway only
        ''' checks the account and tells its credit; nothing is sent. A failed post leaves
        ''' RXAutentificacion refused, with the error as Comentario.
        ''' </summary>
        Public Sub SendXML(ByVal remitente As String, ByVal fecha As String, ByVal enviar As Boolean)
            Dim doc As New XmlDocument()
            Dim root As XmlElement = doc.CreateElement("SMS")
            root.SetAttribute("usuario", Usuario)
            root.SetAttribute("clave", Clave)
            root.SetAttribute("app", App)
            root.SetAttribute("remitente", remitente)
            root.SetAttribute("fecha", fecha)
            root.SetAttribute("enviar", If(enviar, "1", "0"))
            doc.AppendChild(root)
            For Each m As XMLMensaje In XMLMensajes
                Dim e As XmlElement = doc.CreateElement("MENSAJE")
                e.SetAttribute("id", m.Id)
                e.SetAttribute("movil", m.Movil)
                e.InnerText = m.Texto
                root.AppendChild(e)
            Next
            XMLMensajes.Clear()
            RXAutentificacion = New RXAutentificacion
            RXMensajes = New XMLMensajes
            Try
                Using web As New WebClient()
                    web.Encoding = System.Text.Encoding.UTF8
                    web.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                    Dim reply As New XmlDocument()
                    reply.LoadXml(web.UploadString(URL, SendParam & Uri.EscapeDataString(doc.OuterXml)))
                    Dim r As XmlElement = reply.DocumentElement
                    RXAutentificacion.Resultado = r.GetAttribute("resultado")
                    RXAutentificacion.Saldo = r.GetAttribute("saldo")
                    RXAutentificacion.Movil = r.GetAttribute("movil")
                    RXAutentificacion.Comentario = r.GetAttribute("comentario")
                    For Each m As XmlElement In r.GetElementsByTagName("MENSAJE")
                        If m.GetAttribute("enviado") = "1" Then RXMensajes.Add(m.GetAttribute("id"), m.GetAttribute("movil"), "")
                    Next
                End Using
            Catch ex As Exception
                RXAutentificacion.Resultado = "0"
                RXAutentificacion.Comentario = ex.Message
            End Try
        End Sub
    End Class

    Public Class XMLMensaje
        Public Id, Movil, Texto As String
    End Class

    Public Class XMLMensajes
        Inherits List(Of XMLMensaje)

        Public Overloads Sub Add(ByVal id As String, ByVal movil As String, ByVal texto As String)
            Add(New XMLMensaje With {.Id = id, .Movil = movil, .Texto = texto})
        End Sub
    End Class

    Public Class RXAutentificacion
        Public Resultado As String = ""
        Public Saldo As String = "0"
        Public Movil As String = ""
        Public Comentario As String = ""
    End Class

End Namespace
