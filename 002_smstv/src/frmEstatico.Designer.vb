Option Explicit On 
Partial Class frmEstatico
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

    Friend WithEvents pnLogo As System.Windows.Forms.Panel
    Friend WithEvents pnMultimedia As System.Windows.Forms.Panel
    Friend WithEvents UsrVisorMultimedia1 As smstv.usrVisorMultimedia
    Friend WithEvents pnMensajes As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents TimerVentanas As System.Timers.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnLogo = New System.Windows.Forms.Panel
        Me.pnMultimedia = New System.Windows.Forms.Panel
        Me.UsrVisorMultimedia1 = New smstv.usrVisorMultimedia
        Me.pnMensajes = New System.Windows.Forms.Panel
        Me.Timer1 = New System.Timers.Timer
        Me.TimerVentanas = New System.Timers.Timer
        Me.pnMultimedia.SuspendLayout()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimerVentanas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnLogo
        '
        Me.pnLogo.BackColor = System.Drawing.Color.LightGray
        Me.pnLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnLogo.Location = New System.Drawing.Point(0, 264)
        Me.pnLogo.Name = "pnLogo"
        Me.pnLogo.Size = New System.Drawing.Size(368, 80)
        Me.pnLogo.TabIndex = 0
        '
        'pnMultimedia
        '
        Me.pnMultimedia.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrVisorMultimedia1})
        Me.pnMultimedia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnMultimedia.Name = "pnMultimedia"
        Me.pnMultimedia.Size = New System.Drawing.Size(368, 56)
        Me.pnMultimedia.TabIndex = 1
        '
        'UsrVisorMultimedia1
        '
        Me.UsrVisorMultimedia1.BackColor = System.Drawing.Color.Black
        Me.UsrVisorMultimedia1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrVisorMultimedia1.Name = "UsrVisorMultimedia1"
        Me.UsrVisorMultimedia1.Size = New System.Drawing.Size(368, 56)
        Me.UsrVisorMultimedia1.TabIndex = 0
        Me.UsrVisorMultimedia1.TiempoImagen = 0
        Me.UsrVisorMultimedia1.Visible = False
        '
        'pnMensajes
        '
        Me.pnMensajes.BackColor = System.Drawing.Color.Silver
        Me.pnMensajes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMensajes.Location = New System.Drawing.Point(0, 56)
        Me.pnMensajes.Name = "pnMensajes"
        Me.pnMensajes.Size = New System.Drawing.Size(368, 208)
        Me.pnMensajes.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        Me.Timer1.SynchronizingObject = Me
        '
        'TimerVentanas
        '
        Me.TimerVentanas.Interval = 60000
        Me.TimerVentanas.SynchronizingObject = Me
        '
        'frmEstatico
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(368, 344)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnMensajes, Me.pnMultimedia, Me.pnLogo})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmEstatico"
        Me.Text = "frmScroll"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnMultimedia.ResumeLayout(False)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimerVentanas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
