Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents UsrTexto1 As libsmstv.usrTexto
    Friend WithEvents tmPresentText As System.Timers.Timer
    Friend WithEvents UsrVisorMultimedia1 As smstv.usrVisorMultimedia
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.UsrTexto1 = New libsmstv.usrTexto
        Me.Timer1 = New System.Timers.Timer
        Me.tmPresentText = New System.Timers.Timer
        Me.UsrVisorMultimedia1 = New smstv.usrVisorMultimedia
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmPresentText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UsrTexto1
        '
        Me.UsrTexto1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrTexto1.BackColor = System.Drawing.Color.Black
        Me.UsrTexto1.Location = New System.Drawing.Point(16, 136)
        Me.UsrTexto1.Name = "UsrTexto1"
        Me.UsrTexto1.Size = New System.Drawing.Size(264, 128)
        Me.UsrTexto1.TabIndex = 0
        Me.UsrTexto1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        Me.Timer1.SynchronizingObject = Me
        '
        'tmPresentText
        '
        Me.tmPresentText.AutoReset = False
        Me.tmPresentText.SynchronizingObject = Me
        '
        'UsrVisorMultimedia1
        '
        Me.UsrVisorMultimedia1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrVisorMultimedia1.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.UsrVisorMultimedia1.Location = New System.Drawing.Point(16, 16)
        Me.UsrVisorMultimedia1.Name = "UsrVisorMultimedia1"
        Me.UsrVisorMultimedia1.Size = New System.Drawing.Size(264, 112)
        Me.UsrVisorMultimedia1.TabIndex = 1
        Me.UsrVisorMultimedia1.TiempoImagen = 0
        Me.UsrVisorMultimedia1.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrTexto1, Me.UsrVisorMultimedia1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmPresentText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
