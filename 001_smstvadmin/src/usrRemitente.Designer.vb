Partial Class usrRemitente
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtRemitente = New System.Windows.Forms.TextBox
        Me.rbR3 = New System.Windows.Forms.RadioButton
        Me.rbR2 = New System.Windows.Forms.RadioButton
        Me.rbR1 = New System.Windows.Forms.RadioButton
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'txtRemitente
        '
        Me.txtRemitente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemitente.Enabled = False
        Me.txtRemitente.Location = New System.Drawing.Point(168, 120)
        Me.txtRemitente.MaxLength = 200
        Me.txtRemitente.Name = "txtRemitente"
        Me.txtRemitente.Size = New System.Drawing.Size(176, 20)
        Me.txtRemitente.TabIndex = 3
        Me.txtRemitente.Text = ""
        '
        'rbR3
        '
        Me.rbR3.Location = New System.Drawing.Point(8, 120)
        Me.rbR3.Name = "rbR3"
        Me.rbR3.Size = New System.Drawing.Size(168, 16)
        Me.rbR3.TabIndex = 3
        Me.rbR3.Text = "Remitente texto Registrado"
        '
        'rbR2
        '
        Me.rbR2.Location = New System.Drawing.Point(8, 96)
        Me.rbR2.Name = "rbR2"
        Me.rbR2.Size = New System.Drawing.Size(168, 16)
        Me.rbR2.TabIndex = 3
        Me.rbR2.Text = "Remitente Móvil Registrado"
        '
        'rbR1
        '
        Me.rbR1.Checked = True
        Me.rbR1.Location = New System.Drawing.Point(8, 72)
        Me.rbR1.Name = "rbR1"
        Me.rbR1.Size = New System.Drawing.Size(144, 16)
        Me.rbR1.TabIndex = 3
        Me.rbR1.TabStop = True
        Me.rbR1.Text = "Remitente Melbeto"
        '
        'txtPass
        '
        Me.txtPass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPass.Location = New System.Drawing.Point(124, 32)
        Me.txtPass.MaxLength = 200
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(220, 20)
        Me.txtPass.TabIndex = 1
        Me.txtPass.Text = ""
        '
        'txtUser
        '
        Me.txtUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUser.Location = New System.Drawing.Point(124, 8)
        Me.txtUser.MaxLength = 200
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(220, 20)
        Me.txtUser.TabIndex = 0
        Me.txtUser.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 16)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Contraseña:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Nombre de Usuario:"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(256, 56)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Verificar saldo"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.Location = New System.Drawing.Point(264, 152)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(96, 16)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Recargar Saldo"
        '
        'usrRemitente
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LinkLabel1, Me.txtRemitente, Me.txtPass, Me.txtUser, Me.Label7, Me.Label6, Me.Button2, Me.rbR3, Me.rbR2, Me.rbR1})
        Me.Name = "usrRemitente"
        Me.Size = New System.Drawing.Size(352, 176)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rbR2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rbR1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents rbR3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents txtRemitente As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button

End Class
