<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistorico
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents txtTexto As System.Windows.Forms.TextBox
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents lstMoviles As System.Windows.Forms.ListBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.txtTexto = New System.Windows.Forms.TextBox()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.lstMoviles = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        Me.lblFecha.Location = New System.Drawing.Point(8, 8)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(260, 18)
        Me.txtTexto.Location = New System.Drawing.Point(8, 30)
        Me.txtTexto.Multiline = True
        Me.txtTexto.Name = "txtTexto"
        Me.txtTexto.ReadOnly = True
        Me.txtTexto.Size = New System.Drawing.Size(260, 60)
        Me.txtLog.Location = New System.Drawing.Point(8, 96)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.Size = New System.Drawing.Size(260, 90)
        Me.lstMoviles.Location = New System.Drawing.Point(276, 8)
        Me.lstMoviles.Name = "lstMoviles"
        Me.lstMoviles.Size = New System.Drawing.Size(140, 178)
        Me.ClientSize = New System.Drawing.Size(424, 196)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFecha, Me.txtTexto, Me.txtLog, Me.lstMoviles})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHistorico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Histórico de envío"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
