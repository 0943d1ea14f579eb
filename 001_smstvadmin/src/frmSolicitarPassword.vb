''' <summary>
''' Asks for the database password. Aceptar raises ChangePass with the text typed; closing the
''' window any other way raises Cerrar.
''' </summary>
Public Class frmSolicitarPassword
    Public Event ChangePass(ByVal pass As String)
    Public Event Cerrar()

    Private aceptado As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        aceptado = True
        ' The owner checks the password while this dialog is still open, and may open the next
        ' attempt from inside the event.
        RaiseEvent ChangePass(txtPassword.Text)
        Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    Private Sub frmSolicitarPassword_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not aceptado Then RaiseEvent Cerrar()
    End Sub
End Class
