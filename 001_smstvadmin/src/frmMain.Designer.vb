<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents usrListaNegra1 As smstv_admin.usrListaNegra
    Friend WithEvents usrFiltros1 As smstv_admin.usrFiltros
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtBBDD As System.Windows.Forms.TextBox
    Friend WithEvents bntBBDD As System.Windows.Forms.Button
    Friend WithEvents btnResetPassBBDD As System.Windows.Forms.Button
    Friend WithEvents txtPassAccess As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As smstv_admin.usrListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents lblInfoRemitente As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAplicar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UsrRemitente1 As smstv_admin.usrRemitente
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As smstv_admin.usrMelbetoInfo

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.bntBBDD = New System.Windows.Forms.Button()
        Me.btnResetPassBBDD = New System.Windows.Forms.Button()
        Me.txtPassAccess = New System.Windows.Forms.TextBox()
        Me.txtBBDD = New System.Windows.Forms.TextBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ListView1 = New smstv_admin.usrListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInfoRemitente = New System.Windows.Forms.Label()
        Me.UsrRemitente1 = New smstv_admin.usrRemitente()
        Me.usrListaNegra1 = New smstv_admin.usrListaNegra()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.usrFiltros1 = New smstv_admin.usrFiltros()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAplicar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New smstv_admin.usrMelbetoInfo()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(728, 560)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(720, 531)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Inicio"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.UsrRemitente1)
        Me.TabPage6.Controls.Add(Me.lblInfoRemitente)
        Me.TabPage6.Controls.Add(Me.Label1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(720, 531)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Plataformas Globales"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.usrListaNegra1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(720, 531)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Lista Negra"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(146, 27)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(570, 504)
        Me.Panel2.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.bntBBDD)
        Me.TabPage2.Controls.Add(Me.btnResetPassBBDD)
        Me.TabPage2.Controls.Add(Me.txtPassAccess)
        Me.TabPage2.Controls.Add(Me.txtBBDD)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(720, 531)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Administrar Base de Datos"
        '
        'bntBBDD
        '
        Me.bntBBDD.Location = New System.Drawing.Point(480, 8)
        Me.bntBBDD.Name = "bntBBDD"
        Me.bntBBDD.Size = New System.Drawing.Size(40, 23)
        Me.bntBBDD.TabIndex = 27
        Me.bntBBDD.Text = "..."
        '
        'btnResetPassBBDD
        '
        Me.btnResetPassBBDD.Location = New System.Drawing.Point(200, 64)
        Me.btnResetPassBBDD.Name = "btnResetPassBBDD"
        Me.btnResetPassBBDD.Size = New System.Drawing.Size(152, 23)
        Me.btnResetPassBBDD.TabIndex = 21
        Me.btnResetPassBBDD.Text = "Cambiar Contraseña"
        '
        'txtPassAccess
        '
        Me.txtPassAccess.Location = New System.Drawing.Point(8, 64)
        Me.txtPassAccess.Name = "txtPassAccess"
        Me.txtPassAccess.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassAccess.Size = New System.Drawing.Size(184, 21)
        Me.txtPassAccess.TabIndex = 20
        '
        'txtBBDD
        '
        Me.txtBBDD.Location = New System.Drawing.Point(8, 8)
        Me.txtBBDD.Name = "txtBBDD"
        Me.txtBBDD.Size = New System.Drawing.Size(464, 21)
        Me.txtBBDD.TabIndex = 19
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "melbeto.ico")
        Me.ImageList2.Images.SetKeyName(1, "logo.ico")
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Splitter1)
        Me.TabPage3.Controls.Add(Me.Panel2)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.ListView1)
        Me.TabPage3.Controls.Add(Me.ToolBar1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(720, 531)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Perfiles"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(143, 27)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 504)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label16.Location = New System.Drawing.Point(0, 27)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(143, 504)
        Me.Label16.TabIndex = 4
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ListView1.LargeImageList = Me.ImageList2
        Me.ListView1.Location = New System.Drawing.Point(0, 27)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(143, 504)
        Me.ListView1.TabIndex = 5
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Perfil"
        Me.ColumnHeader1.Width = 140
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton4, Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(16, 16)
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(720, 27)
        Me.ToolBar1.TabIndex = 3
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Enabled = False
        Me.ToolBarButton4.ImageIndex = 3
        Me.ToolBarButton4.Tag = "4"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Tag = "1"
        Me.ToolBarButton1.ToolTipText = "Nuevo"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Enabled = False
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton2.Tag = "2"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Enabled = False
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Tag = "3"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(720, 24)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Remitente de Mensajes"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfoRemitente
        '
        Me.lblInfoRemitente.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfoRemitente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblInfoRemitente.Location = New System.Drawing.Point(0, 0)
        Me.lblInfoRemitente.Name = "lblInfoRemitente"
        Me.lblInfoRemitente.Size = New System.Drawing.Size(720, 27)
        Me.lblInfoRemitente.TabIndex = 4
        '
        'UsrRemitente1
        '
        Me.UsrRemitente1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UsrRemitente1.Location = New System.Drawing.Point(0, 0)
        Me.UsrRemitente1.Name = "UsrRemitente1"
        Me.UsrRemitente1.Size = New System.Drawing.Size(570, 208)
        Me.UsrRemitente1.TabIndex = 6
        '
        'usrListaNegra1
        '
        Me.usrListaNegra1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrListaNegra1.Location = New System.Drawing.Point(0, 0)
        Me.usrListaNegra1.Name = "usrListaNegra1"
        Me.usrListaNegra1.Size = New System.Drawing.Size(712, 523)
        Me.usrListaNegra1.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.usrFiltros1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(720, 531)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Filtros"
        '
        'usrFiltros1
        '
        Me.usrFiltros1.Location = New System.Drawing.Point(8, 32)
        Me.usrFiltros1.Name = "usrFiltros1"
        Me.usrFiltros1.Size = New System.Drawing.Size(616, 240)
        Me.usrFiltros1.TabIndex = 4
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(664, 576)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(72, 23)
        Me.btnCancelar.TabIndex = 18
        Me.btnCancelar.Text = "Cancelar"
        '
        'btnAplicar
        '
        Me.btnAplicar.Location = New System.Drawing.Point(599, 576)
        Me.btnAplicar.Name = "btnAplicar"
        Me.btnAplicar.Size = New System.Drawing.Size(61, 23)
        Me.btnAplicar.TabIndex = 17
        Me.btnAplicar.Text = "Aplicar"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(535, 576)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 23)
        Me.btnAceptar.TabIndex = 16
        Me.btnAceptar.Text = "Aceptar"
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(720, 531)
        Me.Panel1.TabIndex = 0
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(742, 608)
        Me.Controls.Add(Me.btnAplicar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SMS Tv - Administración"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
