<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmConfiguracion
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdAceptar As System.Windows.Forms.Button
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents txtDientes As System.Windows.Forms.TextBox
    Public WithEvents _frame_2 As System.Windows.Forms.GroupBox
	Public WithEvents txtMaxLength As System.Windows.Forms.TextBox
	Public WithEvents txtConRod As System.Windows.Forms.TextBox
	Public WithEvents txtDyno As System.Windows.Forms.TextBox
	Public WithEvents _lblEtiqueta_10 As System.Windows.Forms.Label
	Public WithEvents _lblEtiqueta_0 As System.Windows.Forms.Label
	Public WithEvents _lblEtiqueta_9 As System.Windows.Forms.Label
	Public WithEvents _lblEtiqueta_1 As System.Windows.Forms.Label
	Public WithEvents _frame_0 As System.Windows.Forms.GroupBox
	Public WithEvents _pic_1 As System.Windows.Forms.PictureBox
	Public WithEvents _pic_0 As System.Windows.Forms.PictureBox
	Public WithEvents _optType_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optType_1 As System.Windows.Forms.RadioButton
	Public WithEvents _frame_1 As System.Windows.Forms.GroupBox
    Public WithEvents tab_Machine As System.Windows.Forms.TabPage
    Public WithEvents cmbIdioma As System.Windows.Forms.ComboBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkApaisado As System.Windows.Forms.CheckBox
    Public WithEvents chkprint_colors As System.Windows.Forms.CheckBox
    Public WithEvents _frame_6 As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents tab_Options As System.Windows.Forms.TabPage
    Public WithEvents cmdGrabarColor As System.Windows.Forms.Button
    Public WithEvents tab_Colours As System.Windows.Forms.TabPage
    Public WithEvents pestaña As System.Windows.Forms.TabControl
    Public WithEvents txtOffset As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _lblEtiqueta_8 As System.Windows.Forms.Label
    Public WithEvents chkInvert As System.Windows.Forms.CheckBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtThickness As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents cmbDirection As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Public WithEvents optDetailed As System.Windows.Forms.RadioButton
    Public WithEvents optScreenshot As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents optEvery As System.Windows.Forms.RadioButton
    Public WithEvents optMaximum As System.Windows.Forms.RadioButton
    Public WithEvents chkTemperature As System.Windows.Forms.CheckBox
    Friend WithEvents picHoles As System.Windows.Forms.PictureBox
    Public WithEvents lblRPM As System.Windows.Forms.Label
    Public WithEvents txtRPM As System.Windows.Forms.TextBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents cmbOffset As System.Windows.Forms.ComboBox
    Public WithEvents txtThermo As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tab_VFD As System.Windows.Forms.TabPage
    Public WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Public WithEvents cmbShockPosition As System.Windows.Forms.ComboBox
    Public WithEvents _lblPosicion As System.Windows.Forms.Label
    Public WithEvents cmdTestStop As System.Windows.Forms.Button
    Public WithEvents txtTeethToStop As System.Windows.Forms.TextBox
    Public WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents cmdTestPID As System.Windows.Forms.Button
    Public WithEvents txtTestRPM As System.Windows.Forms.TextBox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents cmbKi As System.Windows.Forms.ComboBox
    Public WithEvents cmbKp As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdTestMin As System.Windows.Forms.Button
    Public WithEvents cmdTestMax As System.Windows.Forms.Button
    Public WithEvents txtMinPWM As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents txtMaxRPM As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents chkAutoSave As System.Windows.Forms.CheckBox
    Public WithEvents cmbCOM As System.Windows.Forms.ComboBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents txtPosToStop As System.Windows.Forms.TextBox
    Friend WithEvents optStopPosition3 As System.Windows.Forms.RadioButton
    Friend WithEvents optStopPosition1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents optStopPosition4 As System.Windows.Forms.RadioButton
    Friend WithEvents optStopPosition2 As System.Windows.Forms.RadioButton
    Friend WithEvents optStopPosition0 As System.Windows.Forms.RadioButton
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents cmbTemp As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents cmbVel As System.Windows.Forms.ComboBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents cmbForce As System.Windows.Forms.ComboBox
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents txtCompMs As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracion))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtMaxLength = New System.Windows.Forms.TextBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.pestaña = New System.Windows.Forms.TabControl
        Me.tab_Machine = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbOffset = New System.Windows.Forms.ComboBox
        Me.txtThermo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me._frame_0 = New System.Windows.Forms.GroupBox
        Me.cmbDirection = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkInvert = New System.Windows.Forms.CheckBox
        Me.txtOffset = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtConRod = New System.Windows.Forms.TextBox
        Me.txtDyno = New System.Windows.Forms.TextBox
        Me._lblEtiqueta_10 = New System.Windows.Forms.Label
        Me._lblEtiqueta_0 = New System.Windows.Forms.Label
        Me._lblEtiqueta_9 = New System.Windows.Forms.Label
        Me._lblEtiqueta_8 = New System.Windows.Forms.Label
        Me._lblEtiqueta_1 = New System.Windows.Forms.Label
        Me._frame_2 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDientes = New System.Windows.Forms.TextBox
        Me._frame_1 = New System.Windows.Forms.GroupBox
        Me._pic_1 = New System.Windows.Forms.PictureBox
        Me._pic_0 = New System.Windows.Forms.PictureBox
        Me._optType_0 = New System.Windows.Forms.RadioButton
        Me._optType_1 = New System.Windows.Forms.RadioButton
        Me.tab_VFD = New System.Windows.Forms.TabPage
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.optStopPosition0 = New System.Windows.Forms.RadioButton
        Me.optStopPosition4 = New System.Windows.Forms.RadioButton
        Me.optStopPosition2 = New System.Windows.Forms.RadioButton
        Me.optStopPosition3 = New System.Windows.Forms.RadioButton
        Me.optStopPosition1 = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtPosToStop = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbShockPosition = New System.Windows.Forms.ComboBox
        Me._lblPosicion = New System.Windows.Forms.Label
        Me.cmdTestStop = New System.Windows.Forms.Button
        Me.txtTeethToStop = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmdTestPID = New System.Windows.Forms.Button
        Me.txtTestRPM = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.cmbKi = New System.Windows.Forms.ComboBox
        Me.cmbKp = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdTestMin = New System.Windows.Forms.Button
        Me.cmdTestMax = New System.Windows.Forms.Button
        Me.txtMinPWM = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtMaxRPM = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.tab_Options = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtCompMs = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.optEvery = New System.Windows.Forms.RadioButton
        Me.optMaximum = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.optDetailed = New System.Windows.Forms.RadioButton
        Me.optScreenshot = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.chkAutoSave = New System.Windows.Forms.CheckBox
        Me.cmbCOM = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbIdioma = New System.Windows.Forms.ComboBox
        Me._frame_6 = New System.Windows.Forms.GroupBox
        Me.chkTemperature = New System.Windows.Forms.CheckBox
        Me.chkApaisado = New System.Windows.Forms.CheckBox
        Me.chkprint_colors = New System.Windows.Forms.CheckBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.cmbTemp = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmbVel = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbForce = New System.Windows.Forms.ComboBox
        Me.tab_Colours = New System.Windows.Forms.TabPage
        Me.txtThickness = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.grd = New System.Windows.Forms.DataGridView
        Me.cmdGrabarColor = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblRPM = New System.Windows.Forms.Label
        Me.txtRPM = New System.Windows.Forms.TextBox
        Me.picHoles = New System.Windows.Forms.PictureBox
        Me.cmdAceptar = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pestaña.SuspendLayout()
        Me.tab_Machine.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me._frame_0.SuspendLayout()
        Me._frame_2.SuspendLayout()
        Me._frame_1.SuspendLayout()
        CType(Me._pic_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._pic_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_VFD.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tab_Options.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._frame_6.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.tab_Colours.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHoles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMaxLength
        '
        Me.txtMaxLength.AcceptsReturn = True
        Me.txtMaxLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxLength.Location = New System.Drawing.Point(276, 46)
        Me.txtMaxLength.MaxLength = 0
        Me.txtMaxLength.Name = "txtMaxLength"
        Me.txtMaxLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxLength.Size = New System.Drawing.Size(43, 20)
        Me.txtMaxLength.TabIndex = 3
        Me.txtMaxLength.Text = "0"
        Me.txtMaxLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtMaxLength, "Maximo tiempo en segundos")
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Image1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(14, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(454, 92)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "SHOCK ANALYZER V1.7"
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(10, 20)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(432, 66)
        Me.Image1.TabIndex = 0
        Me.Image1.TabStop = False
        '
        'pestaña
        '
        Me.pestaña.Controls.Add(Me.tab_Machine)
        Me.pestaña.Controls.Add(Me.tab_VFD)
        Me.pestaña.Controls.Add(Me.tab_Options)
        Me.pestaña.Controls.Add(Me.tab_Colours)
        Me.pestaña.ItemSize = New System.Drawing.Size(42, 18)
        Me.pestaña.Location = New System.Drawing.Point(8, 102)
        Me.pestaña.Name = "pestaña"
        Me.pestaña.SelectedIndex = 1
        Me.pestaña.Size = New System.Drawing.Size(460, 336)
        Me.pestaña.TabIndex = 1
        '
        'tab_Machine
        '
        Me.tab_Machine.Controls.Add(Me.GroupBox1)
        Me.tab_Machine.Controls.Add(Me._frame_0)
        Me.tab_Machine.Controls.Add(Me._frame_2)
        Me.tab_Machine.Controls.Add(Me._frame_1)
        Me.tab_Machine.Location = New System.Drawing.Point(4, 22)
        Me.tab_Machine.Name = "tab_Machine"
        Me.tab_Machine.Size = New System.Drawing.Size(452, 310)
        Me.tab_Machine.TabIndex = 0
        Me.tab_Machine.Text = "Machine"
        Me.tab_Machine.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.cmbOffset)
        Me.GroupBox1.Controls.Add(Me.txtThermo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(233, 217)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(211, 83)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "87"
        Me.GroupBox1.Text = "Scales"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(6, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(67, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Tag = "160"
        Me.Label10.Text = "Offset Adjust"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbOffset
        '
        Me.cmbOffset.BackColor = System.Drawing.SystemColors.Window
        Me.cmbOffset.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbOffset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOffset.Enabled = False
        Me.cmbOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbOffset.Location = New System.Drawing.Point(87, 51)
        Me.cmbOffset.Name = "cmbOffset"
        Me.cmbOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbOffset.Size = New System.Drawing.Size(56, 21)
        Me.cmbOffset.TabIndex = 12
        '
        'txtThermo
        '
        Me.txtThermo.AcceptsReturn = True
        Me.txtThermo.BackColor = System.Drawing.SystemColors.Window
        Me.txtThermo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtThermo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtThermo.Location = New System.Drawing.Point(87, 25)
        Me.txtThermo.MaxLength = 0
        Me.txtThermo.Name = "txtThermo"
        Me.txtThermo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtThermo.Size = New System.Drawing.Size(89, 20)
        Me.txtThermo.TabIndex = 11
        Me.txtThermo.Text = "1"
        Me.txtThermo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Tag = "89"
        Me.Label3.Text = "Thermocouple"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_frame_0
        '
        Me._frame_0.BackColor = System.Drawing.SystemColors.Control
        Me._frame_0.Controls.Add(Me.cmbDirection)
        Me._frame_0.Controls.Add(Me.Label11)
        Me._frame_0.Controls.Add(Me.chkInvert)
        Me._frame_0.Controls.Add(Me.txtOffset)
        Me._frame_0.Controls.Add(Me.txtMaxLength)
        Me._frame_0.Controls.Add(Me.Label1)
        Me._frame_0.Controls.Add(Me.Label4)
        Me._frame_0.Controls.Add(Me.txtConRod)
        Me._frame_0.Controls.Add(Me.txtDyno)
        Me._frame_0.Controls.Add(Me._lblEtiqueta_10)
        Me._frame_0.Controls.Add(Me._lblEtiqueta_0)
        Me._frame_0.Controls.Add(Me._lblEtiqueta_9)
        Me._frame_0.Controls.Add(Me._lblEtiqueta_8)
        Me._frame_0.Controls.Add(Me._lblEtiqueta_1)
        Me._frame_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frame_0.Location = New System.Drawing.Point(10, 7)
        Me._frame_0.Name = "_frame_0"
        Me._frame_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._frame_0.Size = New System.Drawing.Size(434, 130)
        Me._frame_0.TabIndex = 6
        Me._frame_0.TabStop = False
        Me._frame_0.Tag = "71"
        Me._frame_0.Text = "Machine"
        '
        'cmbDirection
        '
        Me.cmbDirection.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDirection.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDirection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDirection.Items.AddRange(New Object() {"CounterWise", "ClockWise"})
        Me.cmbDirection.Location = New System.Drawing.Point(100, 98)
        Me.cmbDirection.Name = "cmbDirection"
        Me.cmbDirection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDirection.Size = New System.Drawing.Size(110, 21)
        Me.cmbDirection.TabIndex = 30
        Me.cmbDirection.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(12, 101)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Tag = "116"
        Me.Label11.Text = "Direction"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label11.Visible = False
        '
        'chkInvert
        '
        Me.chkInvert.BackColor = System.Drawing.SystemColors.Control
        Me.chkInvert.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInvert.Location = New System.Drawing.Point(255, 101)
        Me.chkInvert.Name = "chkInvert"
        Me.chkInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInvert.Size = New System.Drawing.Size(116, 15)
        Me.chkInvert.TabIndex = 5
        Me.chkInvert.Tag = "109"
        Me.chkInvert.Text = "Invert Load Cell"
        Me.chkInvert.UseVisualStyleBackColor = False
        Me.chkInvert.Visible = False
        '
        'txtOffset
        '
        Me.txtOffset.AcceptsReturn = True
        Me.txtOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOffset.Location = New System.Drawing.Point(100, 72)
        Me.txtOffset.MaxLength = 0
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOffset.Size = New System.Drawing.Size(43, 20)
        Me.txtOffset.TabIndex = 4
        Me.txtOffset.Text = "0"
        Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(145, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "deg"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Tag = "86"
        Me.Label4.Text = "Sensor Offset"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtConRod
        '
        Me.txtConRod.AcceptsReturn = True
        Me.txtConRod.BackColor = System.Drawing.SystemColors.Window
        Me.txtConRod.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtConRod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtConRod.Location = New System.Drawing.Point(100, 46)
        Me.txtConRod.MaxLength = 0
        Me.txtConRod.Name = "txtConRod"
        Me.txtConRod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtConRod.Size = New System.Drawing.Size(43, 20)
        Me.txtConRod.TabIndex = 2
        Me.txtConRod.Text = "0"
        Me.txtConRod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDyno
        '
        Me.txtDyno.AcceptsReturn = True
        Me.txtDyno.BackColor = System.Drawing.SystemColors.Window
        Me.txtDyno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDyno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDyno.Location = New System.Drawing.Point(100, 20)
        Me.txtDyno.MaxLength = 0
        Me.txtDyno.Name = "txtDyno"
        Me.txtDyno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDyno.Size = New System.Drawing.Size(303, 20)
        Me.txtDyno.TabIndex = 1
        '
        '_lblEtiqueta_10
        '
        Me._lblEtiqueta_10.AutoSize = True
        Me._lblEtiqueta_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_10.Location = New System.Drawing.Point(325, 49)
        Me._lblEtiqueta_10.Name = "_lblEtiqueta_10"
        Me._lblEtiqueta_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_10.Size = New System.Drawing.Size(30, 13)
        Me._lblEtiqueta_10.TabIndex = 15
        Me._lblEtiqueta_10.Text = "turns"
        '
        '_lblEtiqueta_0
        '
        Me._lblEtiqueta_0.AutoSize = True
        Me._lblEtiqueta_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_0.Location = New System.Drawing.Point(185, 49)
        Me._lblEtiqueta_0.Name = "_lblEtiqueta_0"
        Me._lblEtiqueta_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_0.Size = New System.Drawing.Size(87, 13)
        Me._lblEtiqueta_0.TabIndex = 14
        Me._lblEtiqueta_0.Tag = "27"
        Me._lblEtiqueta_0.Text = "Max Test Length"
        Me._lblEtiqueta_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblEtiqueta_9
        '
        Me._lblEtiqueta_9.AutoSize = True
        Me._lblEtiqueta_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_9.Location = New System.Drawing.Point(148, 49)
        Me._lblEtiqueta_9.Name = "_lblEtiqueta_9"
        Me._lblEtiqueta_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_9.Size = New System.Drawing.Size(23, 13)
        Me._lblEtiqueta_9.TabIndex = 12
        Me._lblEtiqueta_9.Text = "mm"
        '
        '_lblEtiqueta_8
        '
        Me._lblEtiqueta_8.AutoSize = True
        Me._lblEtiqueta_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_8.Location = New System.Drawing.Point(12, 49)
        Me._lblEtiqueta_8.Name = "_lblEtiqueta_8"
        Me._lblEtiqueta_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_8.Size = New System.Drawing.Size(84, 13)
        Me._lblEtiqueta_8.TabIndex = 11
        Me._lblEtiqueta_8.Tag = "13"
        Me._lblEtiqueta_8.Text = "Connecting Rod"
        Me._lblEtiqueta_8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblEtiqueta_1
        '
        Me._lblEtiqueta_1.AutoSize = True
        Me._lblEtiqueta_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_1.Location = New System.Drawing.Point(11, 22)
        Me._lblEtiqueta_1.Name = "_lblEtiqueta_1"
        Me._lblEtiqueta_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_1.Size = New System.Drawing.Size(61, 13)
        Me._lblEtiqueta_1.TabIndex = 7
        Me._lblEtiqueta_1.Tag = "37"
        Me._lblEtiqueta_1.Text = "Dyno name"
        Me._lblEtiqueta_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_frame_2
        '
        Me._frame_2.BackColor = System.Drawing.SystemColors.Control
        Me._frame_2.Controls.Add(Me.Label6)
        Me._frame_2.Controls.Add(Me.txtDientes)
        Me._frame_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frame_2.Location = New System.Drawing.Point(233, 143)
        Me._frame_2.Name = "_frame_2"
        Me._frame_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._frame_2.Size = New System.Drawing.Size(211, 68)
        Me._frame_2.TabIndex = 3
        Me._frame_2.TabStop = False
        Me._frame_2.Tag = "8"
        Me._frame_2.Text = "Number of teeth (+1)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(6, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Tag = "8"
        Me.Label6.Text = "Teeth"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDientes
        '
        Me.txtDientes.AcceptsReturn = True
        Me.txtDientes.BackColor = System.Drawing.SystemColors.Window
        Me.txtDientes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDientes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDientes.Location = New System.Drawing.Point(87, 28)
        Me.txtDientes.MaxLength = 0
        Me.txtDientes.Name = "txtDientes"
        Me.txtDientes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDientes.Size = New System.Drawing.Size(43, 20)
        Me.txtDientes.TabIndex = 12
        Me.txtDientes.Text = "120"
        Me.txtDientes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_frame_1
        '
        Me._frame_1.BackColor = System.Drawing.SystemColors.Control
        Me._frame_1.Controls.Add(Me._pic_1)
        Me._frame_1.Controls.Add(Me._pic_0)
        Me._frame_1.Controls.Add(Me._optType_0)
        Me._frame_1.Controls.Add(Me._optType_1)
        Me._frame_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frame_1.Location = New System.Drawing.Point(10, 143)
        Me._frame_1.Name = "_frame_1"
        Me._frame_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._frame_1.Size = New System.Drawing.Size(211, 157)
        Me._frame_1.TabIndex = 16
        Me._frame_1.TabStop = False
        Me._frame_1.Tag = "5"
        Me._frame_1.Text = "Mechanism"
        '
        '_pic_1
        '
        Me._pic_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer))
        Me._pic_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._pic_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._pic_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._pic_1.Image = CType(resources.GetObject("_pic_1.Image"), System.Drawing.Image)
        Me._pic_1.Location = New System.Drawing.Point(136, 84)
        Me._pic_1.Name = "_pic_1"
        Me._pic_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pic_1.Size = New System.Drawing.Size(69, 65)
        Me._pic_1.TabIndex = 20
        Me._pic_1.TabStop = False
        '
        '_pic_0
        '
        Me._pic_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(96, Byte), Integer))
        Me._pic_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._pic_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._pic_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._pic_0.Image = CType(resources.GetObject("_pic_0.Image"), System.Drawing.Image)
        Me._pic_0.Location = New System.Drawing.Point(136, 12)
        Me._pic_0.Name = "_pic_0"
        Me._pic_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pic_0.Size = New System.Drawing.Size(69, 65)
        Me._pic_0.TabIndex = 19
        Me._pic_0.TabStop = False
        '
        '_optType_0
        '
        Me._optType_0.BackColor = System.Drawing.SystemColors.Control
        Me._optType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optType_0.Location = New System.Drawing.Point(16, 18)
        Me._optType_0.Name = "_optType_0"
        Me._optType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optType_0.Size = New System.Drawing.Size(117, 45)
        Me._optType_0.TabIndex = 8
        Me._optType_0.TabStop = True
        Me._optType_0.Tag = "6"
        Me._optType_0.Text = "Piston Crank"
        Me._optType_0.UseVisualStyleBackColor = False
        '
        '_optType_1
        '
        Me._optType_1.BackColor = System.Drawing.SystemColors.Control
        Me._optType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optType_1.Location = New System.Drawing.Point(16, 86)
        Me._optType_1.Name = "_optType_1"
        Me._optType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optType_1.Size = New System.Drawing.Size(117, 41)
        Me._optType_1.TabIndex = 9
        Me._optType_1.TabStop = True
        Me._optType_1.Tag = "7"
        Me._optType_1.Text = "Scotch Yoke Slider"
        Me._optType_1.UseVisualStyleBackColor = False
        '
        'tab_VFD
        '
        Me.tab_VFD.Controls.Add(Me.GroupBox9)
        Me.tab_VFD.Controls.Add(Me.GroupBox4)
        Me.tab_VFD.Controls.Add(Me.GroupBox2)
        Me.tab_VFD.Location = New System.Drawing.Point(4, 22)
        Me.tab_VFD.Name = "tab_VFD"
        Me.tab_VFD.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_VFD.Size = New System.Drawing.Size(452, 310)
        Me.tab_VFD.TabIndex = 3
        Me.tab_VFD.Text = "VFD"
        Me.tab_VFD.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox9.Controls.Add(Me.optStopPosition0)
        Me.GroupBox9.Controls.Add(Me.optStopPosition4)
        Me.GroupBox9.Controls.Add(Me.optStopPosition2)
        Me.GroupBox9.Controls.Add(Me.optStopPosition3)
        Me.GroupBox9.Controls.Add(Me.optStopPosition1)
        Me.GroupBox9.Controls.Add(Me.PictureBox1)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.txtPosToStop)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Controls.Add(Me.cmbShockPosition)
        Me.GroupBox9.Controls.Add(Me._lblPosicion)
        Me.GroupBox9.Controls.Add(Me.cmdTestStop)
        Me.GroupBox9.Controls.Add(Me.txtTeethToStop)
        Me.GroupBox9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox9.Location = New System.Drawing.Point(6, 190)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox9.Size = New System.Drawing.Size(440, 114)
        Me.GroupBox9.TabIndex = 30
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Tag = "159"
        Me.GroupBox9.Text = "Stop Position"
        Me.GroupBox9.Visible = False
        '
        'optStopPosition0
        '
        Me.optStopPosition0.AutoSize = True
        Me.optStopPosition0.Location = New System.Drawing.Point(80, 8)
        Me.optStopPosition0.Name = "optStopPosition0"
        Me.optStopPosition0.Size = New System.Drawing.Size(100, 17)
        Me.optStopPosition0.TabIndex = 59
        Me.optStopPosition0.TabStop = True
        Me.optStopPosition0.Tag = ""
        Me.optStopPosition0.Text = "ANY, Just Stop!"
        Me.optStopPosition0.UseVisualStyleBackColor = True
        '
        'optStopPosition4
        '
        Me.optStopPosition4.AutoSize = True
        Me.optStopPosition4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optStopPosition4.Location = New System.Drawing.Point(24, 55)
        Me.optStopPosition4.Name = "optStopPosition4"
        Me.optStopPosition4.Size = New System.Drawing.Size(43, 17)
        Me.optStopPosition4.TabIndex = 58
        Me.optStopPosition4.TabStop = True
        Me.optStopPosition4.Tag = "167"
        Me.optStopPosition4.Text = "Left"
        Me.optStopPosition4.UseVisualStyleBackColor = True
        '
        'optStopPosition2
        '
        Me.optStopPosition2.AutoSize = True
        Me.optStopPosition2.Location = New System.Drawing.Point(108, 55)
        Me.optStopPosition2.Name = "optStopPosition2"
        Me.optStopPosition2.Size = New System.Drawing.Size(50, 17)
        Me.optStopPosition2.TabIndex = 57
        Me.optStopPosition2.TabStop = True
        Me.optStopPosition2.Tag = "165"
        Me.optStopPosition2.Text = "Right"
        Me.optStopPosition2.UseVisualStyleBackColor = True
        '
        'optStopPosition3
        '
        Me.optStopPosition3.AutoSize = True
        Me.optStopPosition3.Location = New System.Drawing.Point(80, 85)
        Me.optStopPosition3.Name = "optStopPosition3"
        Me.optStopPosition3.Size = New System.Drawing.Size(58, 17)
        Me.optStopPosition3.TabIndex = 56
        Me.optStopPosition3.TabStop = True
        Me.optStopPosition3.Tag = "166"
        Me.optStopPosition3.Text = "Bottom"
        Me.optStopPosition3.UseVisualStyleBackColor = True
        '
        'optStopPosition1
        '
        Me.optStopPosition1.AutoSize = True
        Me.optStopPosition1.Location = New System.Drawing.Point(80, 26)
        Me.optStopPosition1.Name = "optStopPosition1"
        Me.optStopPosition1.Size = New System.Drawing.Size(44, 17)
        Me.optStopPosition1.TabIndex = 55
        Me.optStopPosition1.TabStop = True
        Me.optStopPosition1.Tag = "164"
        Me.optStopPosition1.Text = "Top"
        Me.optStopPosition1.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Machine
        Me.PictureBox1.Location = New System.Drawing.Point(69, 47)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 35)
        Me.PictureBox1.TabIndex = 54
        Me.PictureBox1.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(169, 81)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(104, 13)
        Me.Label16.TabIndex = 53
        Me.Label16.Tag = "169"
        Me.Label16.Text = "Pos to Begin to Stop"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPosToStop
        '
        Me.txtPosToStop.AcceptsReturn = True
        Me.txtPosToStop.BackColor = System.Drawing.Color.Silver
        Me.txtPosToStop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPosToStop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPosToStop.Location = New System.Drawing.Point(287, 78)
        Me.txtPosToStop.MaxLength = 0
        Me.txtPosToStop.Name = "txtPosToStop"
        Me.txtPosToStop.ReadOnly = True
        Me.txtPosToStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPosToStop.Size = New System.Drawing.Size(35, 20)
        Me.txtPosToStop.TabIndex = 52
        Me.txtPosToStop.Text = "0"
        Me.txtPosToStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(169, 28)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(109, 13)
        Me.Label13.TabIndex = 51
        Me.Label13.Tag = "168"
        Me.Label13.Text = "# Teeth to Slowdown"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbShockPosition
        '
        Me.cmbShockPosition.BackColor = System.Drawing.SystemColors.Window
        Me.cmbShockPosition.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbShockPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShockPosition.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbShockPosition.Location = New System.Drawing.Point(287, 51)
        Me.cmbShockPosition.Name = "cmbShockPosition"
        Me.cmbShockPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbShockPosition.Size = New System.Drawing.Size(47, 21)
        Me.cmbShockPosition.TabIndex = 48
        '
        '_lblPosicion
        '
        Me._lblPosicion.AutoSize = True
        Me._lblPosicion.BackColor = System.Drawing.SystemColors.Control
        Me._lblPosicion.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPosicion.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPosicion.Location = New System.Drawing.Point(169, 54)
        Me._lblPosicion.Name = "_lblPosicion"
        Me._lblPosicion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPosicion.Size = New System.Drawing.Size(78, 13)
        Me._lblPosicion.TabIndex = 49
        Me._lblPosicion.Tag = "21"
        Me._lblPosicion.Text = "Shock Position"
        Me._lblPosicion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdTestStop
        '
        Me.cmdTestStop.BackColor = System.Drawing.Color.Green
        Me.cmdTestStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTestStop.ForeColor = System.Drawing.Color.White
        Me.cmdTestStop.Location = New System.Drawing.Point(328, 75)
        Me.cmdTestStop.Name = "cmdTestStop"
        Me.cmdTestStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTestStop.Size = New System.Drawing.Size(50, 25)
        Me.cmdTestStop.TabIndex = 47
        Me.cmdTestStop.Tag = "146"
        Me.cmdTestStop.Text = "Test"
        Me.cmdTestStop.UseVisualStyleBackColor = False
        '
        'txtTeethToStop
        '
        Me.txtTeethToStop.AcceptsReturn = True
        Me.txtTeethToStop.BackColor = System.Drawing.SystemColors.Window
        Me.txtTeethToStop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTeethToStop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTeethToStop.Location = New System.Drawing.Point(287, 25)
        Me.txtTeethToStop.MaxLength = 0
        Me.txtTeethToStop.Name = "txtTeethToStop"
        Me.txtTeethToStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTeethToStop.Size = New System.Drawing.Size(56, 20)
        Me.txtTeethToStop.TabIndex = 46
        Me.txtTeethToStop.Text = "15"
        Me.txtTeethToStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.cmdTestPID)
        Me.GroupBox4.Controls.Add(Me.txtTestRPM)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.cmbKi)
        Me.GroupBox4.Controls.Add(Me.cmbKp)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox4.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(438, 76)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Tag = "142"
        Me.GroupBox4.Text = "PID (Closed Loop)"
        '
        'cmdTestPID
        '
        Me.cmdTestPID.BackColor = System.Drawing.Color.Green
        Me.cmdTestPID.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTestPID.ForeColor = System.Drawing.Color.White
        Me.cmdTestPID.Location = New System.Drawing.Point(184, 42)
        Me.cmdTestPID.Name = "cmdTestPID"
        Me.cmdTestPID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTestPID.Size = New System.Drawing.Size(50, 25)
        Me.cmdTestPID.TabIndex = 47
        Me.cmdTestPID.Tag = "146"
        Me.cmdTestPID.Text = "Test"
        Me.cmdTestPID.UseVisualStyleBackColor = False
        '
        'txtTestRPM
        '
        Me.txtTestRPM.AcceptsReturn = True
        Me.txtTestRPM.BackColor = System.Drawing.SystemColors.Window
        Me.txtTestRPM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTestRPM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTestRPM.Location = New System.Drawing.Point(114, 45)
        Me.txtTestRPM.MaxLength = 0
        Me.txtTestRPM.Name = "txtTestRPM"
        Me.txtTestRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTestRPM.Size = New System.Drawing.Size(56, 20)
        Me.txtTestRPM.TabIndex = 45
        Me.txtTestRPM.Text = "0"
        Me.txtTestRPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(13, 49)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(55, 13)
        Me.Label25.TabIndex = 46
        Me.Label25.Tag = "170"
        Me.Label25.Text = "Test RPM"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKi
        '
        Me.cmbKi.BackColor = System.Drawing.SystemColors.Window
        Me.cmbKi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbKi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbKi.Items.AddRange(New Object() {"1", "1/2", "1/4", "1/8", "1/16"})
        Me.cmbKi.Location = New System.Drawing.Point(114, 20)
        Me.cmbKi.Name = "cmbKi"
        Me.cmbKi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbKi.Size = New System.Drawing.Size(56, 21)
        Me.cmbKi.TabIndex = 30
        '
        'cmbKp
        '
        Me.cmbKp.BackColor = System.Drawing.SystemColors.Window
        Me.cmbKp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbKp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbKp.Items.AddRange(New Object() {"0.25", "0.50", "0.75", "1.00", "1.25", "1.50", "2.00"})
        Me.cmbKp.Location = New System.Drawing.Point(27, 20)
        Me.cmbKp.Name = "cmbKp"
        Me.cmbKp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbKp.Size = New System.Drawing.Size(56, 21)
        Me.cmbKp.TabIndex = 29
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(93, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(16, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Tag = ""
        Me.Label5.Text = "Ki"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Tag = ""
        Me.Label2.Text = "Kp"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.cmdTestMin)
        Me.GroupBox2.Controls.Add(Me.cmdTestMax)
        Me.GroupBox2.Controls.Add(Me.txtMinPWM)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtMaxRPM)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(6, 88)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(440, 92)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Tag = "141"
        Me.GroupBox2.Text = "Variable Speed Drive (Open Loop)"
        '
        'cmdTestMin
        '
        Me.cmdTestMin.BackColor = System.Drawing.Color.Green
        Me.cmdTestMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTestMin.ForeColor = System.Drawing.Color.White
        Me.cmdTestMin.Location = New System.Drawing.Point(184, 53)
        Me.cmdTestMin.Name = "cmdTestMin"
        Me.cmdTestMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTestMin.Size = New System.Drawing.Size(50, 25)
        Me.cmdTestMin.TabIndex = 45
        Me.cmdTestMin.Tag = "146"
        Me.cmdTestMin.Text = "Test"
        Me.cmdTestMin.UseVisualStyleBackColor = False
        '
        'cmdTestMax
        '
        Me.cmdTestMax.BackColor = System.Drawing.Color.Green
        Me.cmdTestMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTestMax.ForeColor = System.Drawing.Color.White
        Me.cmdTestMax.Location = New System.Drawing.Point(184, 25)
        Me.cmdTestMax.Name = "cmdTestMax"
        Me.cmdTestMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTestMax.Size = New System.Drawing.Size(50, 25)
        Me.cmdTestMax.TabIndex = 44
        Me.cmdTestMax.Tag = "146"
        Me.cmdTestMax.Text = "Test"
        Me.cmdTestMax.UseVisualStyleBackColor = False
        '
        'txtMinPWM
        '
        Me.txtMinPWM.AcceptsReturn = True
        Me.txtMinPWM.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinPWM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinPWM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinPWM.Location = New System.Drawing.Point(114, 56)
        Me.txtMinPWM.MaxLength = 0
        Me.txtMinPWM.Name = "txtMinPWM"
        Me.txtMinPWM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinPWM.Size = New System.Drawing.Size(56, 20)
        Me.txtMinPWM.TabIndex = 27
        Me.txtMinPWM.Text = "0"
        Me.txtMinPWM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(13, 60)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(54, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Tag = "158"
        Me.Label8.Text = "Min PWM"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaxRPM
        '
        Me.txtMaxRPM.AcceptsReturn = True
        Me.txtMaxRPM.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxRPM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxRPM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxRPM.Location = New System.Drawing.Point(114, 28)
        Me.txtMaxRPM.MaxLength = 0
        Me.txtMaxRPM.Name = "txtMaxRPM"
        Me.txtMaxRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxRPM.Size = New System.Drawing.Size(56, 20)
        Me.txtMaxRPM.TabIndex = 6
        Me.txtMaxRPM.Text = "0"
        Me.txtMaxRPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(13, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Tag = "140"
        Me.Label7.Text = "Max Output RPM"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tab_Options
        '
        Me.tab_Options.Controls.Add(Me.Frame3)
        Me.tab_Options.Controls.Add(Me.GroupBox3)
        Me.tab_Options.Controls.Add(Me.GroupBox6)
        Me.tab_Options.Controls.Add(Me.GroupBox5)
        Me.tab_Options.Controls.Add(Me.Frame2)
        Me.tab_Options.Controls.Add(Me._frame_6)
        Me.tab_Options.Location = New System.Drawing.Point(4, 22)
        Me.tab_Options.Name = "tab_Options"
        Me.tab_Options.Size = New System.Drawing.Size(452, 310)
        Me.tab_Options.TabIndex = 1
        Me.tab_Options.Text = "Options"
        Me.tab_Options.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txtCompMs)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(233, 201)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(214, 106)
        Me.GroupBox3.TabIndex = 35
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Tag = ""
        Me.GroupBox3.Text = "Misc"
        Me.GroupBox3.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(167, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(20, 13)
        Me.Label18.TabIndex = 11
        Me.Label18.Tag = ""
        Me.Label18.Text = "ms"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCompMs
        '
        Me.txtCompMs.AcceptsReturn = True
        Me.txtCompMs.BackColor = System.Drawing.SystemColors.Window
        Me.txtCompMs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCompMs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCompMs.Location = New System.Drawing.Point(118, 16)
        Me.txtCompMs.MaxLength = 0
        Me.txtCompMs.Name = "txtCompMs"
        Me.txtCompMs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCompMs.Size = New System.Drawing.Size(43, 20)
        Me.txtCompMs.TabIndex = 10
        Me.txtCompMs.Text = "0"
        Me.txtCompMs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(12, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(101, 13)
        Me.Label21.TabIndex = 9
        Me.Label21.Tag = ""
        Me.Label21.Text = "Amp. Compensation"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox6.Controls.Add(Me.optEvery)
        Me.GroupBox6.Controls.Add(Me.optMaximum)
        Me.GroupBox6.Location = New System.Drawing.Point(233, 121)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(214, 74)
        Me.GroupBox6.TabIndex = 34
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Tag = "149"
        Me.GroupBox6.Text = "Peak Values"
        '
        'optEvery
        '
        Me.optEvery.AutoSize = True
        Me.optEvery.BackColor = System.Drawing.SystemColors.Control
        Me.optEvery.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEvery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEvery.Location = New System.Drawing.Point(57, 42)
        Me.optEvery.Name = "optEvery"
        Me.optEvery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEvery.Size = New System.Drawing.Size(77, 17)
        Me.optEvery.TabIndex = 25
        Me.optEvery.Tag = "163"
        Me.optEvery.Text = "Every Turn"
        Me.optEvery.UseVisualStyleBackColor = False
        '
        'optMaximum
        '
        Me.optMaximum.AutoSize = True
        Me.optMaximum.BackColor = System.Drawing.SystemColors.Control
        Me.optMaximum.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMaximum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaximum.Location = New System.Drawing.Point(57, 19)
        Me.optMaximum.Name = "optMaximum"
        Me.optMaximum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMaximum.Size = New System.Drawing.Size(69, 17)
        Me.optMaximum.TabIndex = 24
        Me.optMaximum.Tag = "162"
        Me.optMaximum.Text = "Maximum"
        Me.optMaximum.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.optDetailed)
        Me.GroupBox5.Controls.Add(Me.optScreenshot)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 121)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(214, 74)
        Me.GroupBox5.TabIndex = 33
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Tag = "120"
        Me.GroupBox5.Text = "Report Type:"
        '
        'optDetailed
        '
        Me.optDetailed.AutoSize = True
        Me.optDetailed.BackColor = System.Drawing.SystemColors.Control
        Me.optDetailed.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDetailed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDetailed.Location = New System.Drawing.Point(57, 42)
        Me.optDetailed.Name = "optDetailed"
        Me.optDetailed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDetailed.Size = New System.Drawing.Size(64, 17)
        Me.optDetailed.TabIndex = 23
        Me.optDetailed.Tag = "122"
        Me.optDetailed.Text = "Detailed"
        Me.optDetailed.UseVisualStyleBackColor = False
        '
        'optScreenshot
        '
        Me.optScreenshot.AutoSize = True
        Me.optScreenshot.BackColor = System.Drawing.SystemColors.Control
        Me.optScreenshot.Cursor = System.Windows.Forms.Cursors.Default
        Me.optScreenshot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optScreenshot.Location = New System.Drawing.Point(57, 19)
        Me.optScreenshot.Name = "optScreenshot"
        Me.optScreenshot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optScreenshot.Size = New System.Drawing.Size(79, 17)
        Me.optScreenshot.TabIndex = 21
        Me.optScreenshot.Tag = "121"
        Me.optScreenshot.Text = "Screenshot"
        Me.optScreenshot.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.chkAutoSave)
        Me.Frame2.Controls.Add(Me.cmbCOM)
        Me.Frame2.Controls.Add(Me.Label15)
        Me.Frame2.Controls.Add(Me.Label14)
        Me.Frame2.Controls.Add(Me.cmbIdioma)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(233, 11)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(214, 104)
        Me.Frame2.TabIndex = 23
        Me.Frame2.TabStop = False
        Me.Frame2.Tag = "161"
        Me.Frame2.Text = "Program"
        '
        'chkAutoSave
        '
        Me.chkAutoSave.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutoSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoSave.Location = New System.Drawing.Point(12, 74)
        Me.chkAutoSave.Name = "chkAutoSave"
        Me.chkAutoSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoSave.Size = New System.Drawing.Size(149, 16)
        Me.chkAutoSave.TabIndex = 30
        Me.chkAutoSave.Tag = "138"
        Me.chkAutoSave.Text = "Auto Save"
        Me.chkAutoSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.chkAutoSave.UseVisualStyleBackColor = False
        '
        'cmbCOM
        '
        Me.cmbCOM.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCOM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCOM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCOM.Location = New System.Drawing.Point(84, 46)
        Me.cmbCOM.Name = "cmbCOM"
        Me.cmbCOM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCOM.Size = New System.Drawing.Size(121, 21)
        Me.cmbCOM.TabIndex = 29
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(9, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 28
        Me.Label15.Tag = "123"
        Me.Label15.Text = "COM Port"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(9, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(55, 13)
        Me.Label14.TabIndex = 27
        Me.Label14.Tag = "73"
        Me.Label14.Text = "Language"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbIdioma
        '
        Me.cmbIdioma.BackColor = System.Drawing.SystemColors.Window
        Me.cmbIdioma.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbIdioma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIdioma.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbIdioma.Location = New System.Drawing.Point(84, 19)
        Me.cmbIdioma.Name = "cmbIdioma"
        Me.cmbIdioma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbIdioma.Size = New System.Drawing.Size(121, 21)
        Me.cmbIdioma.TabIndex = 16
        '
        '_frame_6
        '
        Me._frame_6.BackColor = System.Drawing.SystemColors.Control
        Me._frame_6.Controls.Add(Me.chkTemperature)
        Me._frame_6.Controls.Add(Me.chkApaisado)
        Me._frame_6.Controls.Add(Me.chkprint_colors)
        Me._frame_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frame_6.Location = New System.Drawing.Point(12, 11)
        Me._frame_6.Name = "_frame_6"
        Me._frame_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._frame_6.Size = New System.Drawing.Size(214, 104)
        Me._frame_6.TabIndex = 28
        Me._frame_6.TabStop = False
        Me._frame_6.Tag = "29"
        Me._frame_6.Text = "Print"
        '
        'chkTemperature
        '
        Me.chkTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.chkTemperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTemperature.Location = New System.Drawing.Point(36, 60)
        Me.chkTemperature.Name = "chkTemperature"
        Me.chkTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTemperature.Size = New System.Drawing.Size(149, 16)
        Me.chkTemperature.TabIndex = 15
        Me.chkTemperature.Tag = ""
        Me.chkTemperature.Text = "Print Temperature"
        Me.chkTemperature.UseVisualStyleBackColor = False
        '
        'chkApaisado
        '
        Me.chkApaisado.BackColor = System.Drawing.SystemColors.Control
        Me.chkApaisado.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkApaisado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkApaisado.Location = New System.Drawing.Point(36, 38)
        Me.chkApaisado.Name = "chkApaisado"
        Me.chkApaisado.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkApaisado.Size = New System.Drawing.Size(149, 16)
        Me.chkApaisado.TabIndex = 14
        Me.chkApaisado.Tag = "36"
        Me.chkApaisado.Text = "Landscape"
        Me.chkApaisado.UseVisualStyleBackColor = False
        '
        'chkprint_colors
        '
        Me.chkprint_colors.BackColor = System.Drawing.SystemColors.Control
        Me.chkprint_colors.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkprint_colors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkprint_colors.Location = New System.Drawing.Point(36, 19)
        Me.chkprint_colors.Name = "chkprint_colors"
        Me.chkprint_colors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkprint_colors.Size = New System.Drawing.Size(149, 16)
        Me.chkprint_colors.TabIndex = 13
        Me.chkprint_colors.Tag = "35"
        Me.chkprint_colors.Text = "Colour printer"
        Me.chkprint_colors.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Controls.Add(Me.cmbTemp)
        Me.Frame3.Controls.Add(Me.Label17)
        Me.Frame3.Controls.Add(Me.cmbVel)
        Me.Frame3.Controls.Add(Me.Label12)
        Me.Frame3.Controls.Add(Me.cmbForce)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(12, 201)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(432, 106)
        Me.Frame3.TabIndex = 31
        Me.Frame3.TabStop = False
        Me.Frame3.Tag = "3"
        Me.Frame3.Text = "Units"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(117, 74)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(67, 13)
        Me.Label19.TabIndex = 13
        Me.Label19.Tag = "75"
        Me.Label19.Text = "Temperature"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTemp
        '
        Me.cmbTemp.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTemp.Items.AddRange(New Object() {"ºC", "ºF"})
        Me.cmbTemp.Location = New System.Drawing.Point(227, 74)
        Me.cmbTemp.Name = "cmbTemp"
        Me.cmbTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTemp.Size = New System.Drawing.Size(76, 21)
        Me.cmbTemp.TabIndex = 12
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(117, 46)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(86, 13)
        Me.Label17.TabIndex = 11
        Me.Label17.Tag = "77"
        Me.Label17.Text = "Position / Speed"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVel
        '
        Me.cmbVel.BackColor = System.Drawing.SystemColors.Window
        Me.cmbVel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbVel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbVel.Items.AddRange(New Object() {"m/s", "mm/s", "inches/s"})
        Me.cmbVel.Location = New System.Drawing.Point(227, 46)
        Me.cmbVel.Name = "cmbVel"
        Me.cmbVel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbVel.Size = New System.Drawing.Size(75, 21)
        Me.cmbVel.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(117, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Tag = "57"
        Me.Label12.Text = "Force"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbForce
        '
        Me.cmbForce.BackColor = System.Drawing.SystemColors.Window
        Me.cmbForce.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbForce.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForce.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbForce.Items.AddRange(New Object() {"Newton (N)", "Kilo (Kg)", "Pound (Lb)"})
        Me.cmbForce.Location = New System.Drawing.Point(227, 19)
        Me.cmbForce.Name = "cmbForce"
        Me.cmbForce.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbForce.Size = New System.Drawing.Size(76, 21)
        Me.cmbForce.TabIndex = 8
        '
        'tab_Colours
        '
        Me.tab_Colours.Controls.Add(Me.txtThickness)
        Me.tab_Colours.Controls.Add(Me.Label9)
        Me.tab_Colours.Controls.Add(Me.grd)
        Me.tab_Colours.Controls.Add(Me.cmdGrabarColor)
        Me.tab_Colours.Location = New System.Drawing.Point(4, 22)
        Me.tab_Colours.Name = "tab_Colours"
        Me.tab_Colours.Size = New System.Drawing.Size(452, 310)
        Me.tab_Colours.TabIndex = 2
        Me.tab_Colours.Text = "Colours"
        Me.tab_Colours.UseVisualStyleBackColor = True
        '
        'txtThickness
        '
        Me.txtThickness.Location = New System.Drawing.Point(171, 233)
        Me.txtThickness.Name = "txtThickness"
        Me.txtThickness.Size = New System.Drawing.Size(33, 20)
        Me.txtThickness.TabIndex = 25
        Me.txtThickness.Text = "1"
        Me.txtThickness.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 236)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(156, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Tag = "124"
        Me.Label9.Text = "Line thickness (Average mode):"
        '
        'grd
        '
        Me.grd.AllowUserToAddRows = False
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Location = New System.Drawing.Point(3, 3)
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(437, 207)
        Me.grd.TabIndex = 22
        '
        'cmdGrabarColor
        '
        Me.cmdGrabarColor.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrabarColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGrabarColor.Enabled = False
        Me.cmdGrabarColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrabarColor.Image = CType(resources.GetObject("cmdGrabarColor.Image"), System.Drawing.Image)
        Me.cmdGrabarColor.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdGrabarColor.Location = New System.Drawing.Point(385, 216)
        Me.cmdGrabarColor.Name = "cmdGrabarColor"
        Me.cmdGrabarColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGrabarColor.Size = New System.Drawing.Size(55, 39)
        Me.cmdGrabarColor.TabIndex = 21
        Me.cmdGrabarColor.TabStop = False
        Me.cmdGrabarColor.Tag = "97"
        Me.cmdGrabarColor.Text = "&Grabar"
        Me.cmdGrabarColor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGrabarColor.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 300
        '
        'lblRPM
        '
        Me.lblRPM.AutoSize = True
        Me.lblRPM.BackColor = System.Drawing.SystemColors.Control
        Me.lblRPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRPM.Location = New System.Drawing.Point(363, 449)
        Me.lblRPM.Name = "lblRPM"
        Me.lblRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRPM.Size = New System.Drawing.Size(31, 13)
        Me.lblRPM.TabIndex = 47
        Me.lblRPM.Tag = ""
        Me.lblRPM.Text = "RPM"
        Me.lblRPM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRPM.Visible = False
        '
        'txtRPM
        '
        Me.txtRPM.AcceptsReturn = True
        Me.txtRPM.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtRPM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRPM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtRPM.Location = New System.Drawing.Point(407, 444)
        Me.txtRPM.MaxLength = 0
        Me.txtRPM.Name = "txtRPM"
        Me.txtRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRPM.Size = New System.Drawing.Size(56, 22)
        Me.txtRPM.TabIndex = 46
        Me.txtRPM.Text = "0"
        Me.txtRPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRPM.Visible = False
        '
        'picHoles
        '
        Me.picHoles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picHoles.Image = CType(resources.GetObject("picHoles.Image"), System.Drawing.Image)
        Me.picHoles.Location = New System.Drawing.Point(14, 444)
        Me.picHoles.Name = "picHoles"
        Me.picHoles.Size = New System.Drawing.Size(62, 50)
        Me.picHoles.TabIndex = 3
        Me.picHoles.TabStop = False
        Me.picHoles.Visible = False
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAceptar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAceptar.Image = CType(resources.GetObject("cmdAceptar.Image"), System.Drawing.Image)
        Me.cmdAceptar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAceptar.Location = New System.Drawing.Point(197, 444)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAceptar.Size = New System.Drawing.Size(73, 50)
        Me.cmdAceptar.TabIndex = 2
        Me.cmdAceptar.Tag = "79"
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAceptar.UseVisualStyleBackColor = False
        '
        'frmConfiguracion
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(475, 502)
        Me.Controls.Add(Me.lblRPM)
        Me.Controls.Add(Me.txtRPM)
        Me.Controls.Add(Me.picHoles)
        Me.Controls.Add(Me.cmdAceptar)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.pestaña)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfiguracion"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "47"
        Me.Text = "Configuration"
        Me.Frame1.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pestaña.ResumeLayout(False)
        Me.tab_Machine.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me._frame_0.ResumeLayout(False)
        Me._frame_0.PerformLayout()
        Me._frame_2.ResumeLayout(False)
        Me._frame_2.PerformLayout()
        Me._frame_1.ResumeLayout(False)
        CType(Me._pic_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._pic_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_VFD.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tab_Options.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me._frame_6.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.tab_Colours.ResumeLayout(False)
        Me.tab_Colours.PerformLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHoles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
