<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmData
#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmData))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnZero = New System.Windows.Forms.Button
        Me.cmdRemoveProfile = New System.Windows.Forms.Button
        Me.cmdAddProfile = New System.Windows.Forms.Button
        Me.cmdEmpezar = New System.Windows.Forms.Button
        Me.chkBorrar = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.txtTestName = New System.Windows.Forms.TextBox
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.cmbPosition = New System.Windows.Forms.ComboBox
        Me.txtStroke = New System.Windows.Forms.TextBox
        Me.txtAngle = New System.Windows.Forms.TextBox
        Me._lblEtiqueta_3 = New System.Windows.Forms.Label
        Me._lblEtiqueta_0 = New System.Windows.Forms.Label
        Me._lblPosicion = New System.Windows.Forms.Label
        Me._lblEtiqueta_2 = New System.Windows.Forms.Label
        Me._lblEtiqueta_4 = New System.Windows.Forms.Label
        Me.tmrRPM = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTemp = New System.Windows.Forms.TextBox
        Me.lblUnidad = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.grd = New System.Windows.Forms.DataGridView
        Me.speed = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.wait = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.record = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdRun = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRPM = New System.Windows.Forms.TextBox
        Me.optSpeed1 = New System.Windows.Forms.RadioButton
        Me.optSpeed0 = New System.Windows.Forms.RadioButton
        Me.lblFreq = New System.Windows.Forms.Label
        Me.lblSpeedUnit2 = New System.Windows.Forms.Label
        Me.txtSpeed = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblForceUnit2 = New System.Windows.Forms.Label
        Me.lblForceUnit1 = New System.Windows.Forms.Label
        Me.lblSpeedUnit = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPeakSpeed = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtPeakExtension = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPeakCompresion = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPeakRPM = New System.Windows.Forms.TextBox
        Me.cmbProfiles = New System.Windows.Forms.ComboBox
        Me.relRPM = New reloj
        Me.Label8 = New System.Windows.Forms.Label
        Me.Frame2.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnZero
        '
        Me.btnZero.BackColor = System.Drawing.SystemColors.Control
        Me.btnZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnZero.Image = CType(resources.GetObject("btnZero.Image"), System.Drawing.Image)
        Me.btnZero.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnZero.Location = New System.Drawing.Point(507, 232)
        Me.btnZero.Name = "btnZero"
        Me.btnZero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnZero.Size = New System.Drawing.Size(69, 27)
        Me.btnZero.TabIndex = 17
        Me.btnZero.Tag = "127"
        Me.btnZero.Text = "Zero"
        Me.btnZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnZero, "Zero Load Cell")
        Me.btnZero.UseVisualStyleBackColor = False
        '
        'cmdRemoveProfile
        '
        Me.cmdRemoveProfile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdRemoveProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveProfile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRemoveProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveProfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemoveProfile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRemoveProfile.Location = New System.Drawing.Point(300, 268)
        Me.cmdRemoveProfile.Name = "cmdRemoveProfile"
        Me.cmdRemoveProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemoveProfile.Size = New System.Drawing.Size(19, 21)
        Me.cmdRemoveProfile.TabIndex = 40
        Me.cmdRemoveProfile.Tag = ""
        Me.cmdRemoveProfile.Text = "-"
        Me.ToolTip1.SetToolTip(Me.cmdRemoveProfile, "Remove Profile")
        Me.cmdRemoveProfile.UseVisualStyleBackColor = False
        '
        'cmdAddProfile
        '
        Me.cmdAddProfile.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAddProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddProfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddProfile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddProfile.Location = New System.Drawing.Point(281, 268)
        Me.cmdAddProfile.Name = "cmdAddProfile"
        Me.cmdAddProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddProfile.Size = New System.Drawing.Size(19, 21)
        Me.cmdAddProfile.TabIndex = 41
        Me.cmdAddProfile.Tag = ""
        Me.cmdAddProfile.Text = "+"
        Me.ToolTip1.SetToolTip(Me.cmdAddProfile, "Remove Profile")
        Me.cmdAddProfile.UseVisualStyleBackColor = False
        '
        'cmdEmpezar
        '
        Me.cmdEmpezar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEmpezar.BackColor = System.Drawing.Color.Green
        Me.cmdEmpezar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEmpezar.ForeColor = System.Drawing.Color.White
        Me.cmdEmpezar.Location = New System.Drawing.Point(630, 441)
        Me.cmdEmpezar.Name = "cmdEmpezar"
        Me.cmdEmpezar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEmpezar.Size = New System.Drawing.Size(81, 33)
        Me.cmdEmpezar.TabIndex = 12
        Me.cmdEmpezar.Tag = "64"
        Me.cmdEmpezar.Text = "&Empezar"
        Me.cmdEmpezar.UseVisualStyleBackColor = False
        '
        'chkBorrar
        '
        Me.chkBorrar.BackColor = System.Drawing.SystemColors.Control
        Me.chkBorrar.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBorrar.Location = New System.Drawing.Point(13, 216)
        Me.chkBorrar.Name = "chkBorrar"
        Me.chkBorrar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBorrar.Size = New System.Drawing.Size(158, 17)
        Me.chkBorrar.TabIndex = 11
        Me.chkBorrar.Tag = "59"
        Me.chkBorrar.Text = "Borrar ensayos anteriores"
        Me.chkBorrar.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtTestName)
        Me.Frame2.Controls.Add(Me.txtComment)
        Me.Frame2.Controls.Add(Me.cmbPosition)
        Me.Frame2.Controls.Add(Me.txtStroke)
        Me.Frame2.Controls.Add(Me.chkBorrar)
        Me.Frame2.Controls.Add(Me.txtAngle)
        Me.Frame2.Controls.Add(Me._lblEtiqueta_3)
        Me.Frame2.Controls.Add(Me._lblEtiqueta_0)
        Me.Frame2.Controls.Add(Me._lblPosicion)
        Me.Frame2.Controls.Add(Me._lblEtiqueta_2)
        Me.Frame2.Controls.Add(Me._lblEtiqueta_4)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(6, 5)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(312, 237)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        Me.Frame2.Tag = "1"
        Me.Frame2.Text = "Test"
        '
        'txtTestName
        '
        Me.txtTestName.AcceptsReturn = True
        Me.txtTestName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTestName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTestName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTestName.Location = New System.Drawing.Point(60, 13)
        Me.txtTestName.MaxLength = 0
        Me.txtTestName.Name = "txtTestName"
        Me.txtTestName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTestName.Size = New System.Drawing.Size(236, 20)
        Me.txtTestName.TabIndex = 0
        '
        'txtComment
        '
        Me.txtComment.AcceptsReturn = True
        Me.txtComment.BackColor = System.Drawing.SystemColors.Window
        Me.txtComment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtComment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComment.Location = New System.Drawing.Point(14, 110)
        Me.txtComment.MaxLength = 0
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(280, 100)
        Me.txtComment.TabIndex = 4
        '
        'cmbPosition
        '
        Me.cmbPosition.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPosition.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPosition.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPosition.Location = New System.Drawing.Point(94, 40)
        Me.cmbPosition.Name = "cmbPosition"
        Me.cmbPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPosition.Size = New System.Drawing.Size(47, 21)
        Me.cmbPosition.TabIndex = 1
        '
        'txtStroke
        '
        Me.txtStroke.AcceptsReturn = True
        Me.txtStroke.BackColor = System.Drawing.SystemColors.Window
        Me.txtStroke.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStroke.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStroke.Location = New System.Drawing.Point(94, 67)
        Me.txtStroke.MaxLength = 0
        Me.txtStroke.Name = "txtStroke"
        Me.txtStroke.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStroke.Size = New System.Drawing.Size(44, 20)
        Me.txtStroke.TabIndex = 2
        Me.txtStroke.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAngle
        '
        Me.txtAngle.AcceptsReturn = True
        Me.txtAngle.BackColor = System.Drawing.SystemColors.Window
        Me.txtAngle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAngle.Location = New System.Drawing.Point(185, 67)
        Me.txtAngle.MaxLength = 0
        Me.txtAngle.Name = "txtAngle"
        Me.txtAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAngle.Size = New System.Drawing.Size(39, 20)
        Me.txtAngle.TabIndex = 3
        Me.txtAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblEtiqueta_3
        '
        Me._lblEtiqueta_3.AutoSize = True
        Me._lblEtiqueta_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_3.Location = New System.Drawing.Point(10, 16)
        Me._lblEtiqueta_3.Name = "_lblEtiqueta_3"
        Me._lblEtiqueta_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_3.Size = New System.Drawing.Size(35, 13)
        Me._lblEtiqueta_3.TabIndex = 10
        Me._lblEtiqueta_3.Tag = "14"
        Me._lblEtiqueta_3.Text = "Name"
        Me._lblEtiqueta_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblEtiqueta_0
        '
        Me._lblEtiqueta_0.AutoSize = True
        Me._lblEtiqueta_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_0.Location = New System.Drawing.Point(11, 94)
        Me._lblEtiqueta_0.Name = "_lblEtiqueta_0"
        Me._lblEtiqueta_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_0.Size = New System.Drawing.Size(56, 13)
        Me._lblEtiqueta_0.TabIndex = 9
        Me._lblEtiqueta_0.Tag = "10"
        Me._lblEtiqueta_0.Text = "Comments"
        Me._lblEtiqueta_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblPosicion
        '
        Me._lblPosicion.AutoSize = True
        Me._lblPosicion.BackColor = System.Drawing.SystemColors.Control
        Me._lblPosicion.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPosicion.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPosicion.Location = New System.Drawing.Point(11, 43)
        Me._lblPosicion.Name = "_lblPosicion"
        Me._lblPosicion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPosicion.Size = New System.Drawing.Size(78, 13)
        Me._lblPosicion.TabIndex = 8
        Me._lblPosicion.Tag = "21"
        Me._lblPosicion.Text = "Shock Position"
        Me._lblPosicion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblEtiqueta_2
        '
        Me._lblEtiqueta_2.AutoSize = True
        Me._lblEtiqueta_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_2.Location = New System.Drawing.Point(11, 70)
        Me._lblEtiqueta_2.Name = "_lblEtiqueta_2"
        Me._lblEtiqueta_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_2.Size = New System.Drawing.Size(38, 13)
        Me._lblEtiqueta_2.TabIndex = 7
        Me._lblEtiqueta_2.Tag = "12"
        Me._lblEtiqueta_2.Text = "Stroke"
        Me._lblEtiqueta_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblEtiqueta_4
        '
        Me._lblEtiqueta_4.AutoSize = True
        Me._lblEtiqueta_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_4.Location = New System.Drawing.Point(145, 70)
        Me._lblEtiqueta_4.Name = "_lblEtiqueta_4"
        Me._lblEtiqueta_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_4.Size = New System.Drawing.Size(34, 13)
        Me._lblEtiqueta_4.TabIndex = 6
        Me._lblEtiqueta_4.Tag = "74"
        Me._lblEtiqueta_4.Text = "Angle"
        Me._lblEtiqueta_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tmrRPM
        '
        Me.tmrRPM.Enabled = True
        Me.tmrRPM.Interval = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(325, 237)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Tag = "75"
        Me.Label1.Text = "Temp"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTemp
        '
        Me.txtTemp.AcceptsReturn = True
        Me.txtTemp.BackColor = System.Drawing.SystemColors.Window
        Me.txtTemp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemp.ForeColor = System.Drawing.Color.Red
        Me.txtTemp.Location = New System.Drawing.Point(365, 232)
        Me.txtTemp.MaxLength = 0
        Me.txtTemp.Name = "txtTemp"
        Me.txtTemp.ReadOnly = True
        Me.txtTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTemp.Size = New System.Drawing.Size(69, 29)
        Me.txtTemp.TabIndex = 15
        Me.txtTemp.Text = "0"
        Me.txtTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUnidad
        '
        Me.lblUnidad.AutoSize = True
        Me.lblUnidad.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnidad.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnidad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnidad.Location = New System.Drawing.Point(440, 243)
        Me.lblUnidad.Name = "lblUnidad"
        Me.lblUnidad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUnidad.Size = New System.Drawing.Size(18, 13)
        Me.lblUnidad.TabIndex = 16
        Me.lblUnidad.Tag = ""
        Me.lblUnidad.Text = "ºC"
        Me.lblUnidad.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(3, 248)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Tag = "117"
        Me.Label4.Text = "Test Sequence:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grd
        '
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.speed, Me.wait, Me.record})
        Me.grd.Location = New System.Drawing.Point(6, 299)
        Me.grd.Name = "grd"
        Me.grd.RowHeadersWidth = 25
        Me.grd.Size = New System.Drawing.Size(312, 170)
        Me.grd.TabIndex = 31
        '
        'speed
        '
        Me.speed.FillWeight = 90.0!
        Me.speed.HeaderText = "Speed (m/s)"
        Me.speed.Name = "speed"
        Me.speed.Width = 90
        '
        'wait
        '
        Me.wait.FillWeight = 90.0!
        Me.wait.HeaderText = "Wait (turns)"
        Me.wait.Name = "wait"
        Me.wait.Width = 90
        '
        'record
        '
        Me.record.HeaderText = "Record (turns)"
        Me.record.Name = "record"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdRun)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtRPM)
        Me.GroupBox1.Controls.Add(Me.optSpeed1)
        Me.GroupBox1.Controls.Add(Me.optSpeed0)
        Me.GroupBox1.Controls.Add(Me.lblFreq)
        Me.GroupBox1.Controls.Add(Me.lblSpeedUnit2)
        Me.GroupBox1.Controls.Add(Me.txtSpeed)
        Me.GroupBox1.Location = New System.Drawing.Point(325, 262)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(386, 131)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "145"
        Me.GroupBox1.Text = "Speed Check"
        '
        'cmdRun
        '
        Me.cmdRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRun.BackColor = System.Drawing.Color.Green
        Me.cmdRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRun.ForeColor = System.Drawing.Color.White
        Me.cmdRun.Location = New System.Drawing.Point(89, 84)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRun.Size = New System.Drawing.Size(56, 25)
        Me.cmdRun.TabIndex = 41
        Me.cmdRun.Tag = "146"
        Me.cmdRun.Text = "Test"
        Me.cmdRun.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(146, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(24, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Tag = ""
        Me.Label2.Text = "rpm"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRPM
        '
        Me.txtRPM.AcceptsReturn = True
        Me.txtRPM.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtRPM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRPM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtRPM.Location = New System.Drawing.Point(96, 56)
        Me.txtRPM.MaxLength = 0
        Me.txtRPM.Name = "txtRPM"
        Me.txtRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRPM.Size = New System.Drawing.Size(44, 22)
        Me.txtRPM.TabIndex = 37
        Me.txtRPM.Text = "0"
        Me.txtRPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'optSpeed1
        '
        Me.optSpeed1.AutoSize = True
        Me.optSpeed1.Location = New System.Drawing.Point(264, 70)
        Me.optSpeed1.Name = "optSpeed1"
        Me.optSpeed1.Size = New System.Drawing.Size(84, 17)
        Me.optSpeed1.TabIndex = 36
        Me.optSpeed1.TabStop = True
        Me.optSpeed1.Tag = "142"
        Me.optSpeed1.Text = "Closed Loop"
        Me.optSpeed1.UseVisualStyleBackColor = True
        '
        'optSpeed0
        '
        Me.optSpeed0.AutoSize = True
        Me.optSpeed0.Location = New System.Drawing.Point(264, 40)
        Me.optSpeed0.Name = "optSpeed0"
        Me.optSpeed0.Size = New System.Drawing.Size(78, 17)
        Me.optSpeed0.TabIndex = 35
        Me.optSpeed0.TabStop = True
        Me.optSpeed0.Tag = "148"
        Me.optSpeed0.Text = "Open Loop"
        Me.optSpeed0.UseVisualStyleBackColor = True
        '
        'lblFreq
        '
        Me.lblFreq.BackColor = System.Drawing.SystemColors.Control
        Me.lblFreq.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFreq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFreq.Location = New System.Drawing.Point(9, 23)
        Me.lblFreq.Name = "lblFreq"
        Me.lblFreq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFreq.Size = New System.Drawing.Size(84, 27)
        Me.lblFreq.TabIndex = 32
        Me.lblFreq.Tag = "16"
        Me.lblFreq.Text = "Speed"
        Me.lblFreq.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpeedUnit2
        '
        Me.lblSpeedUnit2.AutoSize = True
        Me.lblSpeedUnit2.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpeedUnit2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpeedUnit2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpeedUnit2.Location = New System.Drawing.Point(148, 31)
        Me.lblSpeedUnit2.Name = "lblSpeedUnit2"
        Me.lblSpeedUnit2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpeedUnit2.Size = New System.Drawing.Size(25, 13)
        Me.lblSpeedUnit2.TabIndex = 34
        Me.lblSpeedUnit2.Tag = ""
        Me.lblSpeedUnit2.Text = "m/s"
        Me.lblSpeedUnit2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSpeed
        '
        Me.txtSpeed.AcceptsReturn = True
        Me.txtSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpeed.ForeColor = System.Drawing.Color.Red
        Me.txtSpeed.Location = New System.Drawing.Point(96, 26)
        Me.txtSpeed.MaxLength = 0
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpeed.Size = New System.Drawing.Size(44, 22)
        Me.txtSpeed.TabIndex = 33
        Me.txtSpeed.Text = "0"
        Me.txtSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblForceUnit2)
        Me.GroupBox2.Controls.Add(Me.lblForceUnit1)
        Me.GroupBox2.Controls.Add(Me.lblSpeedUnit)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtPeakSpeed)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtPeakExtension)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtPeakCompresion)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtPeakRPM)
        Me.GroupBox2.Location = New System.Drawing.Point(582, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(129, 251)
        Me.GroupBox2.TabIndex = 36
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Tag = "149"
        Me.GroupBox2.Text = "Peak Values"
        '
        'lblForceUnit2
        '
        Me.lblForceUnit2.AutoSize = True
        Me.lblForceUnit2.BackColor = System.Drawing.SystemColors.Control
        Me.lblForceUnit2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblForceUnit2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblForceUnit2.Location = New System.Drawing.Point(94, 201)
        Me.lblForceUnit2.Name = "lblForceUnit2"
        Me.lblForceUnit2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblForceUnit2.Size = New System.Drawing.Size(15, 13)
        Me.lblForceUnit2.TabIndex = 49
        Me.lblForceUnit2.Tag = ""
        Me.lblForceUnit2.Text = "N"
        Me.lblForceUnit2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblForceUnit1
        '
        Me.lblForceUnit1.AutoSize = True
        Me.lblForceUnit1.BackColor = System.Drawing.SystemColors.Control
        Me.lblForceUnit1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblForceUnit1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblForceUnit1.Location = New System.Drawing.Point(94, 155)
        Me.lblForceUnit1.Name = "lblForceUnit1"
        Me.lblForceUnit1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblForceUnit1.Size = New System.Drawing.Size(15, 13)
        Me.lblForceUnit1.TabIndex = 48
        Me.lblForceUnit1.Tag = ""
        Me.lblForceUnit1.Text = "N"
        Me.lblForceUnit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSpeedUnit
        '
        Me.lblSpeedUnit.AutoSize = True
        Me.lblSpeedUnit.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpeedUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpeedUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpeedUnit.Location = New System.Drawing.Point(94, 108)
        Me.lblSpeedUnit.Name = "lblSpeedUnit"
        Me.lblSpeedUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpeedUnit.Size = New System.Drawing.Size(25, 13)
        Me.lblSpeedUnit.TabIndex = 47
        Me.lblSpeedUnit.Tag = ""
        Me.lblSpeedUnit.Text = "m/s"
        Me.lblSpeedUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(32, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 46
        Me.Label7.Tag = "16"
        Me.Label7.Text = "Speed"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeakSpeed
        '
        Me.txtPeakSpeed.AcceptsReturn = True
        Me.txtPeakSpeed.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtPeakSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeakSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeakSpeed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPeakSpeed.Location = New System.Drawing.Point(35, 103)
        Me.txtPeakSpeed.MaxLength = 0
        Me.txtPeakSpeed.Name = "txtPeakSpeed"
        Me.txtPeakSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeakSpeed.Size = New System.Drawing.Size(56, 22)
        Me.txtPeakSpeed.TabIndex = 45
        Me.txtPeakSpeed.Text = "0"
        Me.txtPeakSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(32, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 43
        Me.Label6.Tag = "143"
        Me.Label6.Text = "Extension"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeakExtension
        '
        Me.txtPeakExtension.AcceptsReturn = True
        Me.txtPeakExtension.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtPeakExtension.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeakExtension.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeakExtension.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPeakExtension.Location = New System.Drawing.Point(35, 150)
        Me.txtPeakExtension.MaxLength = 0
        Me.txtPeakExtension.Name = "txtPeakExtension"
        Me.txtPeakExtension.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeakExtension.Size = New System.Drawing.Size(56, 22)
        Me.txtPeakExtension.TabIndex = 42
        Me.txtPeakExtension.Text = "0"
        Me.txtPeakExtension.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(32, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Tag = "144"
        Me.Label5.Text = "Compression"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeakCompresion
        '
        Me.txtPeakCompresion.AcceptsReturn = True
        Me.txtPeakCompresion.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtPeakCompresion.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeakCompresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeakCompresion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPeakCompresion.Location = New System.Drawing.Point(35, 196)
        Me.txtPeakCompresion.MaxLength = 0
        Me.txtPeakCompresion.Name = "txtPeakCompresion"
        Me.txtPeakCompresion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeakCompresion.Size = New System.Drawing.Size(56, 22)
        Me.txtPeakCompresion.TabIndex = 40
        Me.txtPeakCompresion.Text = "0"
        Me.txtPeakCompresion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(32, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Tag = ""
        Me.Label3.Text = "RPM"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeakRPM
        '
        Me.txtPeakRPM.AcceptsReturn = True
        Me.txtPeakRPM.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtPeakRPM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeakRPM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeakRPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPeakRPM.Location = New System.Drawing.Point(35, 56)
        Me.txtPeakRPM.MaxLength = 0
        Me.txtPeakRPM.Name = "txtPeakRPM"
        Me.txtPeakRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeakRPM.Size = New System.Drawing.Size(56, 22)
        Me.txtPeakRPM.TabIndex = 38
        Me.txtPeakRPM.Text = "0"
        Me.txtPeakRPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbProfiles
        '
        Me.cmbProfiles.BackColor = System.Drawing.SystemColors.Window
        Me.cmbProfiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbProfiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbProfiles.Location = New System.Drawing.Point(8, 268)
        Me.cmbProfiles.Name = "cmbProfiles"
        Me.cmbProfiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbProfiles.Size = New System.Drawing.Size(267, 21)
        Me.cmbProfiles.TabIndex = 39
        '
        'relRPM
        '
        Me.relRPM.BackgroundImage = CType(resources.GetObject("relRPM.BackgroundImage"), System.Drawing.Image)
        Me.relRPM.Caption = Nothing
        Me.relRPM.Location = New System.Drawing.Point(325, 8)
        Me.relRPM.Max = CType(400, Single)
        Me.relRPM.Name = "relRPM"
        Me.relRPM.Size = New System.Drawing.Size(252, 218)
        Me.relRPM.TabIndex = 38
        Me.relRPM.Texto0 = "RPM"
        Me.relRPM.Texto1 = "Force"
        Me.relRPM.Value = "0"
        Me.relRPM.Value1 = Nothing
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(345, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Tag = ""
        Me.Label8.Text = "(Real Rime)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(713, 480)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmdAddProfile)
        Me.Controls.Add(Me.cmdRemoveProfile)
        Me.Controls.Add(Me.cmbProfiles)
        Me.Controls.Add(Me.relRPM)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnZero)
        Me.Controls.Add(Me.lblUnidad)
        Me.Controls.Add(Me.txtTemp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdEmpezar)
        Me.Controls.Add(Me.Frame2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.Name = "frmData"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "98"
        Me.Text = "Data"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdEmpezar As System.Windows.Forms.Button
    Public WithEvents chkBorrar As System.Windows.Forms.CheckBox
    Public WithEvents txtTestName As System.Windows.Forms.TextBox
    Public WithEvents txtComment As System.Windows.Forms.TextBox
    Public WithEvents cmbPosition As System.Windows.Forms.ComboBox
    Public WithEvents txtStroke As System.Windows.Forms.TextBox
    Public WithEvents txtAngle As System.Windows.Forms.TextBox
    Public WithEvents _lblEtiqueta_3 As System.Windows.Forms.Label
    Public WithEvents _lblEtiqueta_0 As System.Windows.Forms.Label
    Public WithEvents _lblEtiqueta_2 As System.Windows.Forms.Label
    Public WithEvents _lblEtiqueta_4 As System.Windows.Forms.Label
    Public WithEvents tmrRPM As System.Windows.Forms.Timer
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents relRPM As reloj
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtTemp As System.Windows.Forms.TextBox
    Public WithEvents lblUnidad As System.Windows.Forms.Label
    Public WithEvents _lblPosicion As System.Windows.Forms.Label
    Public WithEvents btnZero As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents speed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents wait As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents record As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optSpeed1 As System.Windows.Forms.RadioButton
    Friend WithEvents optSpeed0 As System.Windows.Forms.RadioButton
    Public WithEvents lblFreq As System.Windows.Forms.Label
    Public WithEvents lblSpeedUnit2 As System.Windows.Forms.Label
    Public WithEvents txtSpeed As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtRPM As System.Windows.Forms.TextBox
    Public WithEvents cmdRun As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtPeakExtension As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtPeakCompresion As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtPeakRPM As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtPeakSpeed As System.Windows.Forms.TextBox
    Public WithEvents lblForceUnit2 As System.Windows.Forms.Label
    Public WithEvents lblForceUnit1 As System.Windows.Forms.Label
    Public WithEvents cmbProfiles As System.Windows.Forms.ComboBox
    Public WithEvents cmdRemoveProfile As System.Windows.Forms.Button
    Public WithEvents cmdAddProfile As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents lblSpeedUnit As System.Windows.Forms.Label
#End Region
End Class
