' A user control that collects SMS platform credentials and a sender choice, and encodes that
' choice as an option number and a pipe. The check button builds a clsSendSMS from the typed user
' and password. If authentication succeeds, it shows the balance and raises Acceptado so the host
' can go on. All three radio buttons share one handler, which enables the custom sender box only
' for the third option.
Imports libsmstv

Public Class usrRemitente

    Inherits System.Windows.Forms.UserControl

    Public Event Acceptado()

    Public Property Usuario() As String
        Get
            Return txtUser.Text
        End Get
        Set(ByVal value As String)
            txtUser.Text = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return txtPass.Text
        End Get
        Set(ByVal value As String)
            txtPass.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The value is the option number, a pipe, then custom text for option 3 only; for example,
    ''' option 3 with "Tienda" gives "3|Tienda".
    ''' </summary>
    Public Property Remitente() As String
        Get
            If rbR1.Checked = True Then Return "1|"
            If rbR2.Checked = True Then Return "2|"
            If rbR3.Checked = True Then Return "3|" & txtRemitente.Text
        End Get
        Set(ByVal value As String)
            ' Only the part before the first pipe picks the option, and any other leading value
            ' leaves the controls unchanged.
            If value.Split("|"c)(0) = "1" Then
                rbR1.Checked = True
                Return
            End If
            If value.Split("|"c)(0) = "2" Then
                rbR2.Checked = True
                Return
            End If
            If value.Split("|"c)(0) = "3" Then
                rbR3.Checked = True
                ' For option 3, the text after the first pipe is loaded into the sender box.
                txtRemitente.Text = value.Split("|"c)(1)
                Return
            End If
        End Set
    End Property

    Private Sub usrRemitente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Fields holding only whitespace count as empty, so no login is attempted.
        If txtUser.Text.Trim = "" Or txtPass.Text.Trim = "" Then
            MsgBox("Debe rellenar el nombre de usuario y contraseña de acceso a la plataforma SMS.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            Return
        End If


        Dim sms As New clsSendSMS(txtUser.Text, txtPass.Text)

        ' Acceptado is raised only after authentication succeeds.
        If sms.Autenticado().EstaAutenticado Then

            MsgBox("Su saldo actual es de " & sms.LastSaldo & " creditos", MsgBoxStyle.OkOnly)
            RaiseEvent Acceptado()
        Else
            MsgBox("Error de acceso a la plataforma." & vbCrLf & "Err:" & sms.Autenticado.Mensaje, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
            Return
        End If


    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the recharge page through the Windows shell, which hands it to the system's
        ' default handler.
        Dim WSH As Object = CreateObject("WScript.Shell")
        WSH.run("https://seguro.melbeto.es/informacion/recarga_sms.php")
    End Sub

    Private Sub rbR3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbR3.CheckedChanged, rbR2.CheckedChanged, rbR1.CheckedChanged
        ' This runs for all three buttons, so the box is enabled exactly while option 3 is
        ' checked.
        txtRemitente.Enabled = rbR3.Checked
    End Sub

End Class
