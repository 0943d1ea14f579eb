Imports libsmstv

''' <summary>
''' Sends one text to every number that wrote to the profile (its received mensajes, blacklisted
''' numbers and direct messages left out), with the sender account of "Plataformas Globales", and
''' records the send in respuestas and respuestasmovil as the manual send does.
''' </summary>
Public Class usrSendSMS
    Inherits System.Windows.Forms.UserControl

    Private _idWindow As Long

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property idWindow() As Long
        Get
            Return _idWindow
        End Get
        Set(ByVal Value As Long)
            _idWindow = Value
        End Set
    End Property

    Private Sub txtMensaje_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMensaje.TextChanged
        btnEnviar.Enabled = txtMensaje.Text <> ""
        lblCaracteres.Text = txtMensaje.MaxLength - txtMensaje.Text.Length
    End Sub

    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        Dim user As String = usrWindow.getClaveValor("RemitenteUser"), pass As String = usrWindow.getClaveValor("RemitentePass"), remitenteConfig As String = usrWindow.getClaveValor("RemitenteRem")
        If pass <> "" Then pass = New clsCrypt(clsCrypt.Providers.TripleDES).Decrypt(pass, "<clave-remitente>")
        If user = "" Or pass = "" Then
            MsgBox("Debe rellenar el nombre de usuario y contraseña de acceso a la plataforma SMS.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim db As New clsBBDD
        Dim mensajes As dataset2 = db.Consulta("select * from mensajes where movil Not in (select movil from listanegra)")
        Dim lista As New Collection
        For Each r As DataRow In mensajes.Tables(0).Rows
            If r("idwindow") = _idWindow AndAlso Not r("directo") AndAlso Not lista.Contains(r("movil")) Then lista.Add(r("movil"), r("movil"))
        Next
        If lista.Count = 0 Then
            MsgBox("Ningún móvil ha enviado mensajes a este perfil.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Se procederá a enviar " & lista.Count & " mensajes." & vbCrLf & "¿Desea enviarlos?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then Exit Sub

        Dim sms As New clsSendSMS(user, pass)
        If Not sms.Autenticado().EstaAutenticado Then
            MsgBox("Error de acceso a la plataforma." & vbCrLf & "Err:" & sms.Autenticado().Mensaje, MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The sender as the manual send picks it: "2|" the account's mobile, "3|text" that text.
        Dim remitente As String = ""
        If remitenteConfig.StartsWith("2|") Then remitente = Mid(sms.MovilRegistrado, sms.MovilRegistrado.Length - 8)
        If remitenteConfig.StartsWith("3|") Then remitente = remitenteConfig.Substring(2)

        Me.Cursor = Cursors.WaitCursor
        Dim enviados As Collection = sms.Send(remitente, lista, txtMensaje.Text)
        Dim marcar As New ArrayList(enviados)
        For Each r As DataRow In mensajes.Tables(0).Rows
            If r("idwindow") = _idWindow AndAlso marcar.Contains(r("movil")) Then r("contestado") = True
        Next
        mensajes.DB.Actualizar()

        With New clsBBDD
            Dim respuestas As dataset2 = .Consulta("Select * from respuestas")
            Dim respuesta As DataRow = respuestas.Tables(0).NewRow
            respuesta("idwindow") = _idWindow
            respuesta("fecha") = Now
            respuesta("texto") = txtMensaje.Text
            respuesta("log") = "Mensaje enviado a los móviles del perfil" & vbCrLf & _
                "Mensaje: Se han enviado " & enviados.Count & " mensajes." & vbCrLf & _
                "Saldo actual " & sms.LastSaldo & " credito/s."
            respuestas.Tables(0).Rows.Add(respuesta)
            respuestas.DB.Actualizar()
            Dim id As Object = .Consulta("select max(idrespuesta) as lastid from respuestas").Tables(0).Rows(0).Item(0)
            Dim moviles As dataset2 = .Consulta("select * from respuestasmovil")
            For Each movil As String In enviados
                moviles.Tables(0).Rows.Add(id, movil)
            Next
            moviles.DB.Actualizar()
        End With
        Me.Cursor = Cursors.Default
        MsgBox("Se han enviado " & enviados.Count & " mensajes." & vbCrLf & "Saldo actual " & sms.LastSaldo & " credito/s.", MsgBoxStyle.Information)
    End Sub
End Class
