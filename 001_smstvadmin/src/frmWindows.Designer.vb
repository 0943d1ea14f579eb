<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWindows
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

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UsrPresentacion1 As smstv_admin.usrPresentacion
    Friend WithEvents UsrGancho1 As smstv_admin.usrGancho
    Friend WithEvents Usrpublicidad1 As smstv_admin.usrpublicidad
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents SegDelayGancho As System.Windows.Forms.NumericUpDown
    Friend WithEvents PorcentGancho As System.Windows.Forms.TrackBar
    Friend WithEvents MinAntiguoMensaje As System.Windows.Forms.NumericUpDown
    Friend WithEvents MinPublicidad As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents txtWordClave As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMensajeDirecto As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents btnEnviarMensajeDirecto As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents usrHistorico1 As smstv_admin.usrHistorico
    Friend WithEvents UsrMensajes1 As smstv_admin.usrMensajes
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbObtenerMensajes As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TiempoVueltaActividad As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtListamoviles As System.Windows.Forms.TextBox
    Friend WithEvents TiempoInactividad As System.Windows.Forms.NumericUpDown
    Friend WithEvents TiempoRefresco As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnEnviarSMS As System.Windows.Forms.Button
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TiempoMultimedia As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblCaracteres As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmbTipoPresentacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents UsrPresentacionScroll1 As smstv_admin.usrPresentacionScroll
    Friend WithEvents UsrSendSMS1 As smstv_admin.usrSendSMS
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkVerFecha As System.Windows.Forms.CheckBox
    Friend WithEvents chkVerMovil As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents UsrMultimedia1 As smstv_admin.usrMultimedia
    Friend WithEvents UsrPresentacionEstatico1 As smstv_admin.usrPresentacionEstatico

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.UsrPresentacionEstatico1 = New smstv_admin.usrPresentacionEstatico
        Me.UsrPresentacion1 = New smstv_admin.usrPresentacion
        Me.UsrPresentacionScroll1 = New smstv_admin.usrPresentacionScroll
        Me.cmbTipoPresentacion = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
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
        Me.PorcentGancho = New System.Windows.Forms.TrackBar
        Me.MinAntiguoMensaje = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SegDelayGancho = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.UsrMensajes1 = New smstv_admin.usrMensajes
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.usrHistorico1 = New smstv_admin.usrHistorico
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.lblCaracteres = New System.Windows.Forms.Label
        Me.btnEnviarSMS = New System.Windows.Forms.Button
        Me.txtListamoviles = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.UsrGancho1 = New smstv_admin.usrGancho
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnEnviarMensajeDirecto = New System.Windows.Forms.Button
        Me.txtMensajeDirecto = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.Usrpublicidad1 = New smstv_admin.usrpublicidad
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.UsrSendSMS1 = New smstv_admin.usrSendSMS
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btnVerify = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtWordClave = New System.Windows.Forms.TextBox
        Me.txtPassWord = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.UsrMultimedia1 = New smstv_admin.usrMultimedia
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.TiempoVueltaActividad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiempoInactividad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiempoRefresco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiempoMultimedia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.MinPublicidad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PorcentGancho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinAntiguoMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SegDelayGancho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAccept
        '
        Me.btnAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAccept.Location = New System.Drawing.Point(332, 320)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(64, 24)
        Me.btnAccept.TabIndex = 4
        Me.btnAccept.Text = "&Aceptar"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(476, 320)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancelar"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(404, 320)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 24)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "A&plicar"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage6, Me.TabPage5, Me.TabPage10, Me.TabPage9, Me.TabPage4, Me.TabPage7, Me.TabPage8, Me.TabPage2, Me.TabPage3})
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(528, 304)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrPresentacionEstatico1, Me.UsrPresentacion1, Me.UsrPresentacionScroll1, Me.cmbTipoPresentacion, Me.Label17})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(520, 278)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Presentación"
        '
        'UsrPresentacionEstatico1
        '
        Me.UsrPresentacionEstatico1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPresentacionEstatico1.BackColor1 = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.UsrPresentacionEstatico1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UsrPresentacionEstatico1.BackColorAlternate = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.UsrPresentacionEstatico1.BackImage = ""
        Me.UsrPresentacionEstatico1.CabeceraAltura = 0
        Me.UsrPresentacionEstatico1.CabeceraBackColor = System.Drawing.SystemColors.Control
        Me.UsrPresentacionEstatico1.FontColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPresentacionEstatico1.FontColorLogo = System.Drawing.Color.WhiteSmoke
        Me.UsrPresentacionEstatico1.FontIsBoldName = True
        Me.UsrPresentacionEstatico1.FontName = "Arial"
        Me.UsrPresentacionEstatico1.FontSize = 22
        Me.UsrPresentacionEstatico1.FontSizeLogo = 22
        Me.UsrPresentacionEstatico1.HeightLogo = 100
        Me.UsrPresentacionEstatico1.HeightLogoPie = 16
        Me.UsrPresentacionEstatico1.IsAlternate = False
        Me.UsrPresentacionEstatico1.Location = New System.Drawing.Point(8, 40)
        Me.UsrPresentacionEstatico1.Name = "UsrPresentacionEstatico1"
        Me.UsrPresentacionEstatico1.NumWindows = 5
        Me.UsrPresentacionEstatico1.Size = New System.Drawing.Size(504, 232)
        Me.UsrPresentacionEstatico1.TabIndex = 7
        Me.UsrPresentacionEstatico1.TextoLogoPie = ""
        Me.UsrPresentacionEstatico1.TiempoExposicion = 20
        Me.UsrPresentacionEstatico1.TXTDefault = ""
        Me.UsrPresentacionEstatico1.TXTLogo = ""
        Me.UsrPresentacionEstatico1.Visible = False
        Me.UsrPresentacionEstatico1.WidthPercent = 98
        '
        'UsrPresentacion1
        '
        Me.UsrPresentacion1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPresentacion1.BackColor1 = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.UsrPresentacion1.BackColor2 = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.UsrPresentacion1.BackImage = ""
        Me.UsrPresentacion1.Delay = 5
        Me.UsrPresentacion1.FontColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPresentacion1.FontColorLogo = System.Drawing.Color.WhiteSmoke
        Me.UsrPresentacion1.FontIsBoldName = True
        Me.UsrPresentacion1.FontName = "Arial"
        Me.UsrPresentacion1.FontSize = 22
        Me.UsrPresentacion1.LeftText = 120
        Me.UsrPresentacion1.Location = New System.Drawing.Point(8, 40)
        Me.UsrPresentacion1.Name = "UsrPresentacion1"
        Me.UsrPresentacion1.Size = New System.Drawing.Size(504, 232)
        Me.UsrPresentacion1.SizeLogo = 22
        Me.UsrPresentacion1.SizePie = 22
        Me.UsrPresentacion1.TabIndex = 6
        Me.UsrPresentacion1.TextoLogo = ""
        Me.UsrPresentacion1.TextoPie = ""
        Me.UsrPresentacion1.TXTDefault = ""
        Me.UsrPresentacion1.WidthPercent = 98
        '
        'UsrPresentacionScroll1
        '
        Me.UsrPresentacionScroll1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPresentacionScroll1.AutoScroll = True
        Me.UsrPresentacionScroll1.BackColor1 = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.UsrPresentacionScroll1.BackColor2 = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.UsrPresentacionScroll1.BackColorAlternate = System.Drawing.Color.FromArgb(0, 0, 192)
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
        Me.UsrPresentacionScroll1.Location = New System.Drawing.Point(8, 48)
        Me.UsrPresentacionScroll1.Name = "UsrPresentacionScroll1"
        Me.UsrPresentacionScroll1.Size = New System.Drawing.Size(504, 224)
        Me.UsrPresentacionScroll1.TabIndex = 5
        Me.UsrPresentacionScroll1.TextoLogoPie = ""
        Me.UsrPresentacionScroll1.TXTDefault = ""
        Me.UsrPresentacionScroll1.TXTLogo = ""
        Me.UsrPresentacionScroll1.Velocity = 1
        Me.UsrPresentacionScroll1.WidthPercent = 98
        '
        'cmbTipoPresentacion
        '
        Me.cmbTipoPresentacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoPresentacion.Location = New System.Drawing.Point(144, 16)
        Me.cmbTipoPresentacion.Name = "cmbTipoPresentacion"
        Me.cmbTipoPresentacion.Size = New System.Drawing.Size(152, 21)
        Me.cmbTipoPresentacion.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 16)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Tipo de presentación:"
        '
        'TabPage6
        '
        Me.TabPage6.AutoScroll = True
        Me.TabPage6.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox5, Me.GroupBox2, Me.GroupBox1})
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(520, 278)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Avanzado"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbObtenerMensajes, Me.chkVerMovil, Me.chkVerFecha, Me.CheckBox2, Me.TiempoVueltaActividad, Me.Label13, Me.TiempoInactividad, Me.Label12, Me.TiempoRefresco, Me.Label11, Me.TiempoMultimedia, Me.Label18, Me.Label19})
        Me.GroupBox5.Location = New System.Drawing.Point(8, 208)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(360, 240)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Comportamiento"
        '
        'cmbObtenerMensajes
        '
        Me.cmbObtenerMensajes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbObtenerMensajes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbObtenerMensajes.Location = New System.Drawing.Point(232, 48)
        Me.cmbObtenerMensajes.Name = "cmbObtenerMensajes"
        Me.cmbObtenerMensajes.Size = New System.Drawing.Size(112, 21)
        Me.cmbObtenerMensajes.TabIndex = 11
        '
        'chkVerMovil
        '
        Me.chkVerMovil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVerMovil.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVerMovil.Location = New System.Drawing.Point(16, 176)
        Me.chkVerMovil.Name = "chkVerMovil"
        Me.chkVerMovil.Size = New System.Drawing.Size(280, 16)
        Me.chkVerMovil.TabIndex = 4
        Me.chkVerMovil.Text = "Mostrar nº móvil en el mensaje:"
        '
        'chkVerFecha
        '
        Me.chkVerFecha.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVerFecha.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVerFecha.Location = New System.Drawing.Point(16, 152)
        Me.chkVerFecha.Name = "chkVerFecha"
        Me.chkVerFecha.Size = New System.Drawing.Size(280, 16)
        Me.chkVerFecha.TabIndex = 4
        Me.chkVerFecha.Text = "Mostrar Fecha/hora recepción en el mensaje:"
        '
        'CheckBox2
        '
        Me.CheckBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox2.Location = New System.Drawing.Point(16, 120)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(280, 32)
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox2.Text = "No procesar mensajes pendientes de Mostrar en pantalla al arrancar la aplicación SMS Tv"
        '
        'TiempoVueltaActividad
        '
        Me.TiempoVueltaActividad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TiempoVueltaActividad.Location = New System.Drawing.Point(280, 96)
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
        Me.Label13.Location = New System.Drawing.Point(16, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(304, 16)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Nùmero de mensajes para volver a iniciar:"
        '
        'TiempoInactividad
        '
        Me.TiempoInactividad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TiempoInactividad.Location = New System.Drawing.Point(280, 72)
        Me.TiempoInactividad.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.TiempoInactividad.Name = "TiempoInactividad"
        Me.TiempoInactividad.Size = New System.Drawing.Size(64, 20)
        Me.TiempoInactividad.TabIndex = 1
        Me.TiempoInactividad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 72)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(304, 18)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Tiempo de apagado por inactividad (segundos):"
        '
        'TiempoRefresco
        '
        Me.TiempoRefresco.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TiempoRefresco.Location = New System.Drawing.Point(280, 24)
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
        Me.TiempoMultimedia.Location = New System.Drawing.Point(280, 200)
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
        Me.Label18.Location = New System.Drawing.Point(16, 200)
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
        Me.GroupBox2.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 56)
        Me.GroupBox2.TabIndex = 4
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
        Me.MinPublicidad.Location = New System.Drawing.Point(280, 24)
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
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.PorcentGancho, Me.MinAntiguoMensaje, Me.Label5, Me.Label4, Me.Label3, Me.SegDelayGancho, Me.Label2})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(488, 128)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mensajes"
        '
        'PorcentGancho
        '
        Me.PorcentGancho.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PorcentGancho.Location = New System.Drawing.Point(16, 48)
        Me.PorcentGancho.Maximum = 3
        Me.PorcentGancho.Minimum = 1
        Me.PorcentGancho.Name = "PorcentGancho"
        Me.PorcentGancho.Size = New System.Drawing.Size(456, 42)
        Me.PorcentGancho.TabIndex = 7
        Me.PorcentGancho.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.PorcentGancho.Value = 2
        '
        'MinAntiguoMensaje
        '
        Me.MinAntiguoMensaje.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinAntiguoMensaje.Location = New System.Drawing.Point(408, 96)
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
        Me.Label4.Location = New System.Drawing.Point(408, 24)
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
        'SegDelayGancho
        '
        Me.SegDelayGancho.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SegDelayGancho.Location = New System.Drawing.Point(432, -32)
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
        Me.Label2.Location = New System.Drawing.Point(16, -40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 40)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Segundos transcurridos sin mensajes hasta que aparezca un gancho o mensaje antiguo:"
        Me.Label2.Visible = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrMensajes1})
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(520, 278)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Histórico"
        '
        'UsrMensajes1
        '
        Me.UsrMensajes1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrMensajes1.Name = "UsrMensajes1"
        Me.UsrMensajes1.Size = New System.Drawing.Size(520, 278)
        Me.UsrMensajes1.TabIndex = 1
        '
        'TabPage10
        '
        Me.TabPage10.Controls.AddRange(New System.Windows.Forms.Control() {Me.usrHistorico1})
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(520, 278)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "Histórico Envíos"
        '
        'usrHistorico1
        '
        Me.usrHistorico1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrHistorico1.Name = "usrHistorico1"
        Me.usrHistorico1.Size = New System.Drawing.Size(520, 278)
        Me.usrHistorico1.TabIndex = 0
        '
        'TabPage9
        '
        Me.TabPage9.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaracteres, Me.btnEnviarSMS, Me.txtListamoviles, Me.Label1, Me.TextBox1, Me.Label15})
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(520, 278)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Envíos SMS Manuales"
        '
        'lblCaracteres
        '
        Me.lblCaracteres.ForeColor = System.Drawing.Color.Gray
        Me.lblCaracteres.Location = New System.Drawing.Point(152, 104)
        Me.lblCaracteres.Name = "lblCaracteres"
        Me.lblCaracteres.Size = New System.Drawing.Size(248, 16)
        Me.lblCaracteres.TabIndex = 33
        '
        'btnEnviarSMS
        '
        Me.btnEnviarSMS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnviarSMS.Enabled = False
        Me.btnEnviarSMS.Location = New System.Drawing.Point(440, 200)
        Me.btnEnviarSMS.Name = "btnEnviarSMS"
        Me.btnEnviarSMS.Size = New System.Drawing.Size(72, 24)
        Me.btnEnviarSMS.TabIndex = 36
        Me.btnEnviarSMS.Text = "Enviar"
        '
        'txtListamoviles
        '
        Me.txtListamoviles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtListamoviles.Location = New System.Drawing.Point(8, 40)
        Me.txtListamoviles.Multiline = True
        Me.txtListamoviles.Name = "txtListamoviles"
        Me.txtListamoviles.Size = New System.Drawing.Size(504, 40)
        Me.txtListamoviles.TabIndex = 35
        Me.txtListamoviles.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 16)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Lista de móviles (separados por punto y coma):"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(8, 128)
        Me.TextBox1.MaxLength = 160
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(504, 64)
        Me.TextBox1.TabIndex = 32
        Me.TextBox1.Text = ""
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 104)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(152, 16)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "Mensaje (Máximo 160 cars.):"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox3, Me.GroupBox4})
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(520, 278)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Mensajes"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrGancho1})
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(520, 150)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mensajes Fijos"
        '
        'UsrGancho1
        '
        Me.UsrGancho1.Activo = True
        Me.UsrGancho1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrGancho1.Location = New System.Drawing.Point(3, 16)
        Me.UsrGancho1.Name = "UsrGancho1"
        Me.UsrGancho1.Size = New System.Drawing.Size(514, 131)
        Me.UsrGancho1.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnEnviarMensajeDirecto, Me.txtMensajeDirecto, Me.Label10})
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox4.Location = New System.Drawing.Point(0, 150)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(520, 128)
        Me.GroupBox4.TabIndex = 4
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
        'TabPage7
        '
        Me.TabPage7.Controls.AddRange(New System.Windows.Forms.Control() {Me.Usrpublicidad1})
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(520, 278)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Publicidad"
        '
        'Usrpublicidad1
        '
        Me.Usrpublicidad1.Activo = False
        Me.Usrpublicidad1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Usrpublicidad1.Name = "Usrpublicidad1"
        Me.Usrpublicidad1.Size = New System.Drawing.Size(520, 278)
        Me.Usrpublicidad1.TabIndex = 0
        '
        'TabPage8
        '
        Me.TabPage8.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrSendSMS1})
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(520, 278)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Envíos SMS Masivos"
        '
        'UsrSendSMS1
        '
        Me.UsrSendSMS1.AutoScroll = True
        Me.UsrSendSMS1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrSendSMS1.Name = "UsrSendSMS1"
        Me.UsrSendSMS1.Size = New System.Drawing.Size(520, 278)
        Me.UsrSendSMS1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnVerify, Me.Label14, Me.txtWordClave, Me.txtPassWord, Me.txtUserName, Me.Label9, Me.Label8, Me.Label7})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(520, 278)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Acceso Plataforma SMS"
        '
        'btnVerify
        '
        Me.btnVerify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVerify.Location = New System.Drawing.Point(440, 136)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(72, 32)
        Me.btnVerify.TabIndex = 15
        Me.btnVerify.Text = "Verificar Acceso"
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label14.Location = New System.Drawing.Point(152, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(216, 40)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Escriba la palabra clave de donde quiera obtener sus mensajes, Concurso, Sorteo, Categoría o SMSTV"
        '
        'txtWordClave
        '
        Me.txtWordClave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWordClave.Location = New System.Drawing.Point(152, 64)
        Me.txtWordClave.Name = "txtWordClave"
        Me.txtWordClave.Size = New System.Drawing.Size(360, 20)
        Me.txtWordClave.TabIndex = 13
        Me.txtWordClave.Text = ""
        '
        'txtPassWord
        '
        Me.txtPassWord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassWord.Location = New System.Drawing.Point(152, 40)
        Me.txtPassWord.Name = "txtPassWord"
        Me.txtPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassWord.Size = New System.Drawing.Size(360, 20)
        Me.txtPassWord.TabIndex = 11
        Me.txtPassWord.Text = ""
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(152, 16)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(360, 20)
        Me.txtUserName.TabIndex = 8
        Me.txtUserName.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(128, 16)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Palabra Clave:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 16)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Contraseña:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Nombre de Usuario:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.UsrMultimedia1})
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(520, 278)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "MultiMédia"
        '
        'UsrMultimedia1
        '
        Me.UsrMultimedia1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrMultimedia1.HayMultimedia = False
        Me.UsrMultimedia1.Name = "UsrMultimedia1"
        Me.UsrMultimedia1.Size = New System.Drawing.Size(520, 278)
        Me.UsrMultimedia1.TabIndex = 0
        '
        'frmWindows
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 349)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1, Me.btnAccept, Me.btnCancel, Me.Button1})
        Me.Name = "frmWindows"
        Me.Text = "Perfil "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.TiempoVueltaActividad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiempoInactividad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiempoRefresco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiempoMultimedia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.MinPublicidad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PorcentGancho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinAntiguoMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SegDelayGancho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
