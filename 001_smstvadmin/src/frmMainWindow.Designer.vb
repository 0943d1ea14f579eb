Partial Class frmMainWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents txtPassAccess As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnResetPassBBDD As System.Windows.Forms.Button
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents bntBBDD As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtBBDD As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UsrPresentacion1 As smstv_admin.usrPresentacion
    Friend WithEvents UsrFiltros1 As smstv_admin.usrFiltros
    Friend WithEvents UsrGancho1 As smstv_admin.usrGancho
    Friend WithEvents Usrpublicidad1 As smstv_admin.usrpublicidad
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UsrListaNegra1 As smstv_admin.usrListaNegra
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents SegDelayGancho As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents PorcentGancho As AxMSComctlLib.AxSlider
    Friend WithEvents MinAntiguoMensaje As System.Windows.Forms.NumericUpDown
    Friend WithEvents MinPublicidad As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents txtWordClave As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbObtenerMensajes As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtMensajeDirecto As System.Windows.Forms.TextBox
    Friend WithEvents btnEnviarMensajeDirecto As System.Windows.Forms.Button
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TiempoMultimedia As System.Windows.Forms.NumericUpDown
    Friend WithEvents UsrMensajes1 As smstv_admin.usrMensajes
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents UsrMultimedia1 As smstv_admin.usrMultimedia
    Friend WithEvents Panel1 As smstv_admin.usrMelbetoInfo
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents TiempoVueltaActividad As System.Windows.Forms.NumericUpDown
    Friend WithEvents TiempoInactividad As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents TiempoRefresco As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVerMovil As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkVerFecha As System.Windows.Forms.CheckBox
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents UsrPresentacionScroll1 As smstv_admin.usrPresentacionScroll
    Friend WithEvents cmbTipoPresentacion As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMainWindow))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAccept = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label15 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.bntBBDD = New System.Windows.Forms.Button
        Me.txtBBDD = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btnResetPassBBDD = New System.Windows.Forms.Button
        Me.txtPassAccess = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmbObtenerMensajes = New System.Windows.Forms.ComboBox
        Me.chkVerMovil = New System.Windows.Forms.CheckBox
        Me.chkVerFecha = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.TiempoVueltaActividad = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.TiempoInactividad = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.TiempoRefresco = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.TiempoMultimedia = New System.Windows.Forms.NumericUpDown
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.MinPublicidad = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.MinAntiguoMensaje = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PorcentGancho = New AxMSComctlLib.AxSlider
        Me.SegDelayGancho = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.UsrPresentacionScroll1 = New smstv_admin.usrPresentacionScroll
        Me.cmbTipoPresentacion = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.UsrPresentacion1 = New smstv_admin.usrPresentacion
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.UsrMensajes1 = New smstv_admin.usrMensajes
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.Panel1 = New smstv_admin.usrMelbetoInfo
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.btnVerify = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtWordClave = New System.Windows.Forms.TextBox
        Me.txtPassWord = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.UsrMultimedia1 = New smstv_admin.usrMultimedia
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.UsrListaNegra1 = New smstv_admin.usrListaNegra
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.UsrFiltros1 = New smstv_admin.usrFiltros
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.UsrGancho1 = New smstv_admin.usrGancho
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnEnviarMensajeDirecto = New System.Windows.Forms.Button
        Me.txtMensajeDirecto = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Usrpublicidad1 = New smstv_admin.usrpublicidad
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.TiempoVueltaActividad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiempoInactividad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiempoRefresco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiempoMultimedia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.MinPublicidad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MinAntiguoMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PorcentGancho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SegDelayGancho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(472, 552)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancelar"
        '
        'btnAccept
        '
        Me.btnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAccept.Location = New System.Drawing.Point(328, 552)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(64, 24)
        Me.btnAccept.TabIndex = 1
        Me.btnAccept.Text = "&Aceptar"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage3, Me.TabPage6, Me.TabPage2, Me.TabPage8, Me.TabPage9, Me.TabPage7, Me.TabPage11, Me.TabPage10, Me.TabPage5, Me.TabPage4})
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(528, 530)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label15, Me.CheckBox1, Me.bntBBDD, Me.txtBBDD, Me.Label1})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(520, 504)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label15.Location = New System.Drawing.Point(120, 83)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(288, 61)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Esta opción le permite hacer visible o invisible la ventana de mensajes . En el m" & _
            "odo invisible se seguirán recibiendo los mensajes y se volverán a mostrar cuando" & _
            " active de nuevo esta opción"
        '
        'CheckBox1
        '
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(104, 56)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(304, 24)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Activar Servicio"
        '
        'bntBBDD
        '
        Me.bntBBDD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bntBBDD.Location = New System.Drawing.Point(480, 28)
        Me.bntBBDD.Name = "bntBBDD"
        Me.bntBBDD.Size = New System.Drawing.Size(32, 24)
        Me.bntBBDD.TabIndex = 1
        Me.bntBBDD.Text = "..."
        '
        'txtBBDD
        '
        Me.txtBBDD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBBDD.Location = New System.Drawing.Point(104, 28)
        Me.txtBBDD.Name = "txtBBDD"
        Me.txtBBDD.Size = New System.Drawing.Size(368, 20)
        Me.txtBBDD.TabIndex = 0
        Me.txtBBDD.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Base de Datos:"
        '
        'TabPage6
        '
        Me.TabPage6.AutoScroll = True
        Me.TabPage6.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox6, Me.GroupBox5, Me.GroupBox2, Me.GroupBox1})
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(520, 504)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Avanzado"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnResetPassBBDD, Me.txtPassAccess, Me.Label16})
        Me.GroupBox6.Location = New System.Drawing.Point(8, 496)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(376, 64)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Control de Acceso"
        '
        'btnResetPassBBDD
        '
        Me.btnResetPassBBDD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetPassBBDD.Location = New System.Drawing.Point(312, 32)
        Me.btnResetPassBBDD.Name = "btnResetPassBBDD"
        Me.btnResetPassBBDD.Size = New System.Drawing.Size(56, 24)
        Me.btnResetPassBBDD.TabIndex = 2
        Me.btnResetPassBBDD.Text = "Cambiar"
        '
        'txtPassAccess
        '
        Me.txtPassAccess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassAccess.Location = New System.Drawing.Point(224, 32)
        Me.txtPassAccess.MaxLength = 20
        Me.txtPassAccess.Name = "txtPassAccess"
        Me.txtPassAccess.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassAccess.Size = New System.Drawing.Size(80, 20)
        Me.txtPassAccess.TabIndex = 1
        Me.txtPassAccess.Text = ""
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(200, 16)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Contraseña de acceso a la aplicacion:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbObtenerMensajes, Me.chkVerMovil, Me.chkVerFecha, Me.CheckBox2, Me.TiempoVueltaActividad, Me.Label13, Me.TiempoInactividad, Me.Label12, Me.TiempoRefresco, Me.Label11, Me.TiempoMultimedia, Me.Label18, Me.Label19})
        Me.GroupBox5.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(376, 264)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Comportamiento"
        '
        'cmbObtenerMensajes
        '
        Me.cmbObtenerMensajes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbObtenerMensajes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbObtenerMensajes.Location = New System.Drawing.Point(248, 48)
        Me.cmbObtenerMensajes.Name = "cmbObtenerMensajes"
        Me.cmbObtenerMensajes.Size = New System.Drawing.Size(112, 20)
        Me.cmbObtenerMensajes.TabIndex = 11
        '
        'chkVerMovil
        '
        Me.chkVerMovil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVerMovil.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVerMovil.Location = New System.Drawing.Point(16, 208)
        Me.chkVerMovil.Name = "chkVerMovil"
        Me.chkVerMovil.Size = New System.Drawing.Size(296, 16)
        Me.chkVerMovil.TabIndex = 4
        Me.chkVerMovil.Text = "Mostrar nº móvil en el mensaje:"
        '
        'chkVerFecha
        '
        Me.chkVerFecha.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVerFecha.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVerFecha.Location = New System.Drawing.Point(16, 184)
        Me.chkVerFecha.Name = "chkVerFecha"
        Me.chkVerFecha.Size = New System.Drawing.Size(296, 16)
        Me.chkVerFecha.TabIndex = 4
        Me.chkVerFecha.Text = "Mostrar Fecha/hora recepción en el mensaje:"
        '
        'CheckBox2
        '
        Me.CheckBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox2.Location = New System.Drawing.Point(16, 152)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(296, 32)
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox2.Text = "No procesar mensajes pendientes de Mostrar en pantalla al arrancar la aplicación " & _
            "SMS Tv"
        '
        'TiempoVueltaActividad
        '
        Me.TiempoVueltaActividad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TiempoVueltaActividad.Location = New System.Drawing.Point(296, 128)
        Me.TiempoVueltaActividad.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.TiempoVueltaActividad.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TiempoVueltaActividad.Name = "TiempoVueltaActividad"
        Me.TiempoVueltaActividad.Size = New System.Drawing.Size(64, 20)
        Me.TiempoVueltaActividad.TabIndex = 2
        Me.TiempoVueltaActividad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TiempoVueltaActividad.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 128)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(304, 16)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Nùmero de mensajes para volver a iniciar:"
        '
        'TiempoInactividad
        '
        Me.TiempoInactividad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TiempoInactividad.Location = New System.Drawing.Point(296, 104)
        Me.TiempoInactividad.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.TiempoInactividad.Name = "TiempoInactividad"
        Me.TiempoInactividad.Size = New System.Drawing.Size(64, 20)
        Me.TiempoInactividad.TabIndex = 1
        Me.TiempoInactividad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 104)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(304, 18)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Tiempo de apagado por inactividad (segundos):"
        '
        'TiempoRefresco
        '
        Me.TiempoRefresco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TiempoRefresco.Location = New System.Drawing.Point(296, 24)
        Me.TiempoRefresco.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.TiempoRefresco.Minimum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.TiempoRefresco.Name = "TiempoRefresco"
        Me.TiempoRefresco.Size = New System.Drawing.Size(64, 20)
        Me.TiempoRefresco.TabIndex = 0
        Me.TiempoRefresco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TiempoRefresco.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(328, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Tiempo de refresco de mensajes con Plataforma (segundos):"
        '
        'TiempoMultimedia
        '
        Me.TiempoMultimedia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TiempoMultimedia.Location = New System.Drawing.Point(296, 232)
        Me.TiempoMultimedia.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.TiempoMultimedia.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.TiempoMultimedia.Name = "TiempoMultimedia"
        Me.TiempoMultimedia.Size = New System.Drawing.Size(64, 20)
        Me.TiempoMultimedia.TabIndex = 2
        Me.TiempoMultimedia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TiempoMultimedia.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(16, 232)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(328, 16)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Nùmero de segundos que se muestra una imagen multimédia:"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(16, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(328, 16)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Al iniciar el Visor, obtener los mensajes:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton2, Me.RadioButton1, Me.MinPublicidad, Me.Label6})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 152)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(376, 56)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Publicidad"
        '
        'RadioButton2
        '
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(16, 80)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(128, 16)
        Me.RadioButton2.TabIndex = 9
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Por orden"
        Me.RadioButton2.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(128, 16)
        Me.RadioButton1.TabIndex = 8
        Me.RadioButton1.Text = "Aleatorio"
        Me.RadioButton1.Visible = False
        '
        'MinPublicidad
        '
        Me.MinPublicidad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinPublicidad.Location = New System.Drawing.Point(296, 24)
        Me.MinPublicidad.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.MinPublicidad.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MinPublicidad.Name = "MinPublicidad"
        Me.MinPublicidad.Size = New System.Drawing.Size(64, 20)
        Me.MinPublicidad.TabIndex = 7
        Me.MinPublicidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MinPublicidad.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(232, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Cada cuantos minutos aparece publicidad:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.MinAntiguoMensaje, Me.Label5, Me.Label4, Me.Label3, Me.PorcentGancho, Me.SegDelayGancho, Me.Label2})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(376, 128)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mensajes"
        '
        'MinAntiguoMensaje
        '
        Me.MinAntiguoMensaje.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinAntiguoMensaje.Location = New System.Drawing.Point(296, 96)
        Me.MinAntiguoMensaje.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.MinAntiguoMensaje.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MinAntiguoMensaje.Name = "MinAntiguoMensaje"
        Me.MinAntiguoMensaje.Size = New System.Drawing.Size(64, 20)
        Me.MinAntiguoMensaje.TabIndex = 6
        Me.MinAntiguoMensaje.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MinAntiguoMensaje.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(264, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Nº Ultimos Mensajes antiguos a mostrar:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(296, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Men ant."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Men Fijo"
        '
        'PorcentGancho
        '
        Me.PorcentGancho.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PorcentGancho.ContainingControl = Me
        Me.PorcentGancho.Location = New System.Drawing.Point(40, 40)
        Me.PorcentGancho.Name = "PorcentGancho"
        Me.PorcentGancho.OcxState = CType(resources.GetObject("PorcentGancho.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PorcentGancho.Size = New System.Drawing.Size(288, 42)
        Me.PorcentGancho.TabIndex = 0
        '
        'SegDelayGancho
        '
        Me.SegDelayGancho.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SegDelayGancho.Location = New System.Drawing.Point(296, 40)
        Me.SegDelayGancho.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.SegDelayGancho.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SegDelayGancho.Name = "SegDelayGancho"
        Me.SegDelayGancho.Size = New System.Drawing.Size(64, 20)
        Me.SegDelayGancho.TabIndex = 1
        Me.SegDelayGancho.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SegDelayGancho.Value = New Decimal(New Integer() {60, 0, 0, 0})
        Me.SegDelayGancho.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 32)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Segundos transcurridos sin mensajes hasta que aparezca un gancho o mensaje antiguo" & _
            ":"
        Me.Label2.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrPresentacionScroll1, Me.cmbTipoPresentacion, Me.Label17, Me.UsrPresentacion1})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(520, 504)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Presentacion Ventana"
        '
        'UsrPresentacionScroll1
        '
        Me.UsrPresentacionScroll1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UsrPresentacionScroll1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UsrPresentacionScroll1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UsrPresentacionScroll1.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UsrPresentacionScroll1.BackImage = ""
        Me.UsrPresentacionScroll1.CabeceraAltura = 0
        Me.UsrPresentacionScroll1.CabeceraBackColor = System.Drawing.SystemColors.Control
        Me.UsrPresentacionScroll1.FontColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPresentacionScroll1.FontColorLogo = System.Drawing.Color.WhiteSmoke
        Me.UsrPresentacionScroll1.FontIsBoldName = True
        Me.UsrPresentacionScroll1.FontName = "Arial"
        Me.UsrPresentacionScroll1.FontSize = 22
        Me.UsrPresentacionScroll1.FontSizeLogo = 22
        Me.UsrPresentacionScroll1.HeightLogo = 100
        Me.UsrPresentacionScroll1.HeightLogoPie = 16
        Me.UsrPresentacionScroll1.HeightWin = 100
        Me.UsrPresentacionScroll1.IsAlternate = False
        Me.UsrPresentacionScroll1.Location = New System.Drawing.Point(8, 56)
        Me.UsrPresentacionScroll1.Name = "UsrPresentacionScroll1"
        Me.UsrPresentacionScroll1.Size = New System.Drawing.Size(504, 458)
        Me.UsrPresentacionScroll1.TabIndex = 3
        Me.UsrPresentacionScroll1.TextoLogoPie = ""
        Me.UsrPresentacionScroll1.TXTDefault = ""
        Me.UsrPresentacionScroll1.TXTLogo = ""
        Me.UsrPresentacionScroll1.Velocity = 1
        Me.UsrPresentacionScroll1.WidthPercent = 98
        '
        'cmbTipoPresentacion
        '
        Me.cmbTipoPresentacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoPresentacion.Location = New System.Drawing.Point(144, 8)
        Me.cmbTipoPresentacion.Name = "cmbTipoPresentacion"
        Me.cmbTipoPresentacion.Size = New System.Drawing.Size(152, 21)
        Me.cmbTipoPresentacion.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 16)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "Tipo de presentación:"
        '
        'UsrPresentacion1
        '
        Me.UsrPresentacion1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UsrPresentacion1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UsrPresentacion1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UsrPresentacion1.BackImage = ""
        Me.UsrPresentacion1.Delay = 5
        Me.UsrPresentacion1.FontColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPresentacion1.FontColorLogo = System.Drawing.Color.WhiteSmoke
        Me.UsrPresentacion1.FontIsBoldName = True
        Me.UsrPresentacion1.FontName = "Arial"
        Me.UsrPresentacion1.FontSize = 22
        Me.UsrPresentacion1.LeftText = 120
        Me.UsrPresentacion1.Location = New System.Drawing.Point(8, 32)
        Me.UsrPresentacion1.Name = "UsrPresentacion1"
        Me.UsrPresentacion1.Size = New System.Drawing.Size(504, 466)
        Me.UsrPresentacion1.SizeLogo = 22
        Me.UsrPresentacion1.SizePie = 22
        Me.UsrPresentacion1.TabIndex = 0
        Me.UsrPresentacion1.TextoLogo = ""
        Me.UsrPresentacion1.TextoPie = ""
        Me.UsrPresentacion1.TXTDefault = ""
        Me.UsrPresentacion1.WidthPercent = 98
        '
        'TabPage8
        '
        Me.TabPage8.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrMensajes1})
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(520, 504)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Historico"
        '
        'UsrMensajes1
        '
        Me.UsrMensajes1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrMensajes1.Name = "UsrMensajes1"
        Me.UsrMensajes1.Size = New System.Drawing.Size(520, 504)
        Me.UsrMensajes1.TabIndex = 0
        '
        'TabPage9
        '
        Me.TabPage9.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1})
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(520, 504)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Info"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(16, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(488, 474)
        Me.Panel1.TabIndex = 0
        '
        'TabPage7
        '
        Me.TabPage7.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnVerify, Me.Label14, Me.txtWordClave, Me.txtPassWord, Me.txtUserName, Me.Label9, Me.Label8, Me.Label7})
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(520, 504)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Acceso Plataforma SMS"
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(144, 144)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(72, 32)
        Me.btnVerify.TabIndex = 7
        Me.btnVerify.Text = "Verificar Acceso"
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label14.Location = New System.Drawing.Point(144, 90)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(216, 40)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Escriba la palabra clave de donde quiera obtener sus mensajes, Concurso, Sorteo, " & _
            "Categoría o SMSTV"
        '
        'txtWordClave
        '
        Me.txtWordClave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWordClave.Location = New System.Drawing.Point(144, 64)
        Me.txtWordClave.Name = "txtWordClave"
        Me.txtWordClave.Size = New System.Drawing.Size(368, 20)
        Me.txtWordClave.TabIndex = 5
        Me.txtWordClave.Text = ""
        '
        'txtPassWord
        '
        Me.txtPassWord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassWord.Location = New System.Drawing.Point(144, 40)
        Me.txtPassWord.Name = "txtPassWord"
        Me.txtPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassWord.Size = New System.Drawing.Size(368, 20)
        Me.txtPassWord.TabIndex = 1
        Me.txtPassWord.Text = ""
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(144, 16)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(368, 20)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtUserName, "Escriba su nombre de usuario en la Plataforma")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(128, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Palabra Clave:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 16)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Contraseña:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Nombre de Usuario:"
        '
        'TabPage11
        '
        Me.TabPage11.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrMultimedia1})
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(520, 504)
        Me.TabPage11.TabIndex = 10
        Me.TabPage11.Text = "MultiMédia"
        '
        'UsrMultimedia1
        '
        Me.UsrMultimedia1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrMultimedia1.HayMultimedia = False
        Me.UsrMultimedia1.Name = "UsrMultimedia1"
        Me.UsrMultimedia1.Size = New System.Drawing.Size(520, 504)
        Me.UsrMultimedia1.TabIndex = 0
        '
        'TabPage10
        '
        Me.TabPage10.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrListaNegra1})
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(520, 504)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "Lista Negra"
        '
        'UsrListaNegra1
        '
        Me.UsrListaNegra1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrListaNegra1.Name = "UsrListaNegra1"
        Me.UsrListaNegra1.Size = New System.Drawing.Size(520, 504)
        Me.UsrListaNegra1.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrFiltros1})
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(520, 504)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Filtros"
        '
        'UsrFiltros1
        '
        Me.UsrFiltros1.Activo = False
        Me.UsrFiltros1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrFiltros1.Name = "UsrFiltros1"
        Me.UsrFiltros1.Size = New System.Drawing.Size(520, 504)
        Me.UsrFiltros1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox3, Me.GroupBox4})
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(520, 504)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Mensajes"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrGancho1})
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(520, 376)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mensajes Fijos"
        '
        'UsrGancho1
        '
        Me.UsrGancho1.Activo = True
        Me.UsrGancho1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrGancho1.Location = New System.Drawing.Point(3, 16)
        Me.UsrGancho1.Name = "UsrGancho1"
        Me.UsrGancho1.Size = New System.Drawing.Size(514, 357)
        Me.UsrGancho1.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnEnviarMensajeDirecto, Me.txtMensajeDirecto, Me.Label10})
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox4.Location = New System.Drawing.Point(0, 376)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(520, 128)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Mensajes Directos"
        '
        'btnEnviarMensajeDirecto
        '
        Me.btnEnviarMensajeDirecto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnviarMensajeDirecto.Location = New System.Drawing.Point(440, 96)
        Me.btnEnviarMensajeDirecto.Name = "btnEnviarMensajeDirecto"
        Me.btnEnviarMensajeDirecto.Size = New System.Drawing.Size(72, 24)
        Me.btnEnviarMensajeDirecto.TabIndex = 2
        Me.btnEnviarMensajeDirecto.Text = "Enviar"
        '
        'txtMensajeDirecto
        '
        Me.txtMensajeDirecto.AcceptsReturn = True
        Me.txtMensajeDirecto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMensajeDirecto.Location = New System.Drawing.Point(64, 24)
        Me.txtMensajeDirecto.MaxLength = 255
        Me.txtMensajeDirecto.Multiline = True
        Me.txtMensajeDirecto.Name = "txtMensajeDirecto"
        Me.txtMensajeDirecto.Size = New System.Drawing.Size(448, 64)
        Me.txtMensajeDirecto.TabIndex = 1
        Me.txtMensajeDirecto.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Mensaje:"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Usrpublicidad1})
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(520, 504)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Publicidad"
        '
        'Usrpublicidad1
        '
        Me.Usrpublicidad1.Activo = False
        Me.Usrpublicidad1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Usrpublicidad1.Name = "Usrpublicidad1"
        Me.Usrpublicidad1.Size = New System.Drawing.Size(520, 504)
        Me.Usrpublicidad1.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "mdb"
        Me.OpenFileDialog1.Filter = "mdb|*.mdb"
        Me.OpenFileDialog1.Title = "Seleccion la Base de Datos de SMS Tv Melbeto"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(400, 552)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 24)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "A&plicar"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmMainWindow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 585)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1, Me.btnAccept, Me.btnCancel, Me.Button1})
        Me.Name = "frmMainWindow"
        Me.Text = "SMS TV - Admin"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.TiempoVueltaActividad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiempoInactividad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiempoRefresco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiempoMultimedia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.MinPublicidad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.MinAntiguoMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PorcentGancho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SegDelayGancho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
