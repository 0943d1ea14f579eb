Partial Public Class usrVisorMultimedia
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents AxMediaPlayer1 As AxMediaPlayer.AxMediaPlayer
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents PictureBox1 As PictureBox
    Private components As System.ComponentModel.IContainer

    ' Requerido por el Diseñador de Windows Forms
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            Timer1.Dispose()

        End If

        MyBase.Dispose(disposing)

    End Sub

    ' NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    ' Se puede modificar mediante el Diseñador de Windows Forms.
    ' No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(usrVisorMultimedia))
        Me.PictureBox1 = New PictureBox
        Me.Timer1 = New System.Timers.Timer
        Me.AxMediaPlayer1 = New AxMediaPlayer.AxMediaPlayer
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMediaPlayer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(280, 304)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.SynchronizingObject = Me
        '
        'AxMediaPlayer1
        '
        Me.AxMediaPlayer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxMediaPlayer1.Name = "AxMediaPlayer1"
        Me.AxMediaPlayer1.OcxState = CType(resources.GetObject("AxMediaPlayer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMediaPlayer1.Size = New System.Drawing.Size(280, 304)
        Me.AxMediaPlayer1.TabIndex = 1
        '
        'usrVisorMultimedia
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1, Me.AxMediaPlayer1})
        Me.Name = "usrVisorMultimedia"
        Me.Size = New System.Drawing.Size(280, 304)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMediaPlayer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
