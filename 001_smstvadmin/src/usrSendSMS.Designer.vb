Partial Class usrSendSMS
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMensaje As System.Windows.Forms.TextBox
    Friend WithEvents lblCaracteres As System.Windows.Forms.Label
    Friend WithEvents btnEnviar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMensaje = New System.Windows.Forms.TextBox()
        Me.lblCaracteres = New System.Windows.Forms.Label()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(420, 32)
        Me.Label1.Text = "Mensaje que se enviará a todos los móviles que han enviado SMS a este perfil (salvo los de la lista negra):"
        Me.txtMensaje.Location = New System.Drawing.Point(8, 44)
        Me.txtMensaje.MaxLength = 160
        Me.txtMensaje.Multiline = True
        Me.txtMensaje.Name = "txtMensaje"
        Me.txtMensaje.Size = New System.Drawing.Size(420, 72)
        Me.txtMensaje.TabIndex = 0
        Me.lblCaracteres.Location = New System.Drawing.Point(8, 124)
        Me.lblCaracteres.Name = "lblCaracteres"
        Me.lblCaracteres.Size = New System.Drawing.Size(60, 20)
        Me.btnEnviar.Enabled = False
        Me.btnEnviar.Location = New System.Drawing.Point(348, 122)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(80, 24)
        Me.btnEnviar.TabIndex = 1
        Me.btnEnviar.Text = "&Enviar"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtMensaje, Me.lblCaracteres, Me.btnEnviar})
        Me.Name = "usrSendSMS"
        Me.Size = New System.Drawing.Size(440, 160)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
