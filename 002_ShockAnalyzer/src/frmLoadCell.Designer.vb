<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadCell
	Inherits System.Windows.Forms.Form
#Region "Código generado por el Diseñador de Windows Forms "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Llamada requerida por el Diseñador de Windows Forms.
		InitializeComponent()
	End Sub
	'Form reemplaza a Dispose para limpiar la lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents txtZero As System.Windows.Forms.TextBox
	Friend WithEvents btnZero As System.Windows.Forms.Button
	Friend WithEvents step1 As System.Windows.Forms.TabPage
	Friend WithEvents step2 As System.Windows.Forms.TabPage
	Public WithEvents lblstep1 As System.Windows.Forms.Label
	Public WithEvents lbltext_step1 As System.Windows.Forms.Label
	Public WithEvents lblstep2 As System.Windows.Forms.Label
	Public WithEvents lbltext_step2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents txtFactor As System.Windows.Forms.TextBox
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents lblLoadCell As System.Windows.Forms.Label
	Friend WithEvents btnCalibrate As System.Windows.Forms.Button
	Friend WithEvents txtWeight As System.Windows.Forms.TextBox
	Friend WithEvents btnNext As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents txtVFD As System.Windows.Forms.TextBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents tab As System.Windows.Forms.TabControl

	'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
	'Puede modificarse usando el Diseñador de Windows Forms.
	'No lo modifique con el editor de código.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoadCell))
		Me.lblstep1 = New System.Windows.Forms.Label
		Me.lbltext_step1 = New System.Windows.Forms.Label
		Me.lblstep2 = New System.Windows.Forms.Label
		Me.lbltext_step2 = New System.Windows.Forms.Label
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.PictureBox2 = New System.Windows.Forms.PictureBox
		Me.txtZero = New System.Windows.Forms.TextBox
		Me.btnZero = New System.Windows.Forms.Button
		Me.tab = New System.Windows.Forms.TabControl
		Me.step1 = New System.Windows.Forms.TabPage
		Me.btnNext = New System.Windows.Forms.Button
		Me.Label4 = New System.Windows.Forms.Label
		Me.step2 = New System.Windows.Forms.TabPage
		Me.btnOK = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me.txtFactor = New System.Windows.Forms.TextBox
		Me.btnCalibrate = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtWeight = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblLoadCell = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Label6 = New System.Windows.Forms.Label
		Me.txtVFD = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tab.SuspendLayout()
		Me.step1.SuspendLayout()
		Me.step2.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblstep1
		'
		Me.lblstep1.AutoSize = True
		Me.lblstep1.BackColor = System.Drawing.SystemColors.Control
		Me.lblstep1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblstep1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblstep1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblstep1.Location = New System.Drawing.Point(140, 27)
		Me.lblstep1.Name = "lblstep1"
		Me.lblstep1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblstep1.Size = New System.Drawing.Size(67, 20)
		Me.lblstep1.TabIndex = 8
		Me.lblstep1.Tag = "128"
		Me.lblstep1.Text = "Step 1:"
		Me.lblstep1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lbltext_step1
		'
		Me.lbltext_step1.BackColor = System.Drawing.SystemColors.Control
		Me.lbltext_step1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbltext_step1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbltext_step1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbltext_step1.Location = New System.Drawing.Point(140, 58)
		Me.lbltext_step1.Name = "lbltext_step1"
		Me.lbltext_step1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbltext_step1.Size = New System.Drawing.Size(358, 26)
		Me.lbltext_step1.TabIndex = 9
		Me.lbltext_step1.Tag = "129"
		Me.lbltext_step1.Text = "Please set your load cell without load. And press button set to zero."
		'
		'lblstep2
		'
		Me.lblstep2.AutoSize = True
		Me.lblstep2.BackColor = System.Drawing.SystemColors.Control
		Me.lblstep2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblstep2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblstep2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblstep2.Location = New System.Drawing.Point(140, 27)
		Me.lblstep2.Name = "lblstep2"
		Me.lblstep2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblstep2.Size = New System.Drawing.Size(67, 20)
		Me.lblstep2.TabIndex = 10
		Me.lblstep2.Tag = "132"
		Me.lblstep2.Text = "Step 2:"
		Me.lblstep2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lbltext_step2
		'
		Me.lbltext_step2.AutoSize = True
		Me.lbltext_step2.BackColor = System.Drawing.SystemColors.Control
		Me.lbltext_step2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbltext_step2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbltext_step2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbltext_step2.Location = New System.Drawing.Point(140, 58)
		Me.lbltext_step2.Name = "lbltext_step2"
		Me.lbltext_step2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbltext_step2.Size = New System.Drawing.Size(374, 13)
		Me.lbltext_step2.TabIndex = 11
		Me.lbltext_step2.Tag = "133"
		Me.lbltext_step2.Text = "Put a Calibration Weight at the end of the Load Cell. Press Button to Calibrate."
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(25, 26)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(82, 208)
		Me.PictureBox1.TabIndex = 12
		Me.PictureBox1.TabStop = False
		'
		'PictureBox2
		'
		Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
		Me.PictureBox2.Location = New System.Drawing.Point(28, 26)
		Me.PictureBox2.Name = "PictureBox2"
		Me.PictureBox2.Size = New System.Drawing.Size(82, 152)
		Me.PictureBox2.TabIndex = 13
		Me.PictureBox2.TabStop = False
		'
		'txtZero
		'
		Me.txtZero.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.txtZero.Location = New System.Drawing.Point(314, 156)
		Me.txtZero.Name = "txtZero"
		Me.txtZero.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.txtZero.Size = New System.Drawing.Size(66, 20)
		Me.txtZero.TabIndex = 14
		Me.txtZero.Text = "0"
		'
		'btnZero
		'
		Me.btnZero.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.btnZero.Image = CType(resources.GetObject("btnZero.Image"), System.Drawing.Image)
		Me.btnZero.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.btnZero.Location = New System.Drawing.Point(269, 98)
		Me.btnZero.Name = "btnZero"
		Me.btnZero.Size = New System.Drawing.Size(75, 38)
		Me.btnZero.TabIndex = 15
		Me.btnZero.Tag = "127"
		Me.btnZero.Text = "Set to Zero"
		Me.btnZero.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btnZero.UseVisualStyleBackColor = False
		'
		'tab
		'
		Me.tab.Controls.Add(Me.step1)
		Me.tab.Controls.Add(Me.step2)
		Me.tab.Location = New System.Drawing.Point(12, 9)
		Me.tab.Name = "tab"
		Me.tab.SelectedIndex = 0
		Me.tab.Size = New System.Drawing.Size(532, 308)
		Me.tab.TabIndex = 16
		'
		'step1
		'
		Me.step1.Controls.Add(Me.Label7)
		Me.step1.Controls.Add(Me.Label6)
		Me.step1.Controls.Add(Me.txtVFD)
		Me.step1.Controls.Add(Me.btnNext)
		Me.step1.Controls.Add(Me.Label4)
		Me.step1.Controls.Add(Me.PictureBox2)
		Me.step1.Controls.Add(Me.lbltext_step1)
		Me.step1.Controls.Add(Me.lblstep1)
		Me.step1.Controls.Add(Me.btnZero)
		Me.step1.Controls.Add(Me.txtZero)
		Me.step1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.step1.Location = New System.Drawing.Point(4, 22)
		Me.step1.Name = "step1"
		Me.step1.Size = New System.Drawing.Size(524, 282)
		Me.step1.TabIndex = 0
		Me.step1.Tag = "128"
		Me.step1.Text = "Step 1"
		Me.step1.UseVisualStyleBackColor = True
		'
		'btnNext
		'
		Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.btnNext.Location = New System.Drawing.Point(432, 228)
		Me.btnNext.Name = "btnNext"
		Me.btnNext.Size = New System.Drawing.Size(75, 40)
		Me.btnNext.TabIndex = 20
		Me.btnNext.Tag = "125"
		Me.btnNext.Text = "Next"
		Me.btnNext.UseVisualStyleBackColor = False
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(232, 159)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(76, 13)
		Me.Label4.TabIndex = 16
		Me.Label4.Tag = "130"
		Me.Label4.Text = "Load Cell Zero"
		'
		'step2
		'
		Me.step2.Controls.Add(Me.btnOK)
		Me.step2.Controls.Add(Me.Label5)
		Me.step2.Controls.Add(Me.txtFactor)
		Me.step2.Controls.Add(Me.btnCalibrate)
		Me.step2.Controls.Add(Me.Label3)
		Me.step2.Controls.Add(Me.txtWeight)
		Me.step2.Controls.Add(Me.Label2)
		Me.step2.Controls.Add(Me.PictureBox1)
		Me.step2.Controls.Add(Me.lbltext_step2)
		Me.step2.Controls.Add(Me.lblstep2)
		Me.step2.Location = New System.Drawing.Point(4, 22)
		Me.step2.Name = "step2"
		Me.step2.Size = New System.Drawing.Size(524, 282)
		Me.step2.TabIndex = 1
		Me.step2.Tag = "132"
		Me.step2.Text = "Step 2"
		Me.step2.UseVisualStyleBackColor = True
		'
		'btnOK
		'
		Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOK.ForeColor = System.Drawing.Color.Black
		Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
		Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.btnOK.Location = New System.Drawing.Point(446, 223)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.Size = New System.Drawing.Size(75, 56)
		Me.btnOK.TabIndex = 20
		Me.btnOK.Tag = "79"
		Me.btnOK.Text = "OK"
		Me.btnOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(220, 194)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(84, 13)
		Me.Label5.TabIndex = 18
		Me.Label5.Tag = "136"
		Me.Label5.Text = "Load Cell Factor"
		'
		'txtFactor
		'
		Me.txtFactor.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.txtFactor.Location = New System.Drawing.Point(310, 191)
		Me.txtFactor.Name = "txtFactor"
		Me.txtFactor.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.txtFactor.Size = New System.Drawing.Size(66, 20)
		Me.txtFactor.TabIndex = 17
		Me.txtFactor.Text = "0"
		'
		'btnCalibrate
		'
		Me.btnCalibrate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.btnCalibrate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.btnCalibrate.Location = New System.Drawing.Point(287, 136)
		Me.btnCalibrate.Name = "btnCalibrate"
		Me.btnCalibrate.Size = New System.Drawing.Size(75, 38)
		Me.btnCalibrate.TabIndex = 16
		Me.btnCalibrate.Tag = "135"
		Me.btnCalibrate.Text = "Calibrate"
		Me.btnCalibrate.UseVisualStyleBackColor = False
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(378, 104)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(20, 13)
		Me.Label3.TabIndex = 15
		Me.Label3.Tag = ""
		Me.Label3.Text = "Kg"
		'
		'txtWeight
		'
		Me.txtWeight.Location = New System.Drawing.Point(313, 102)
		Me.txtWeight.Name = "txtWeight"
		Me.txtWeight.Size = New System.Drawing.Size(63, 20)
		Me.txtWeight.TabIndex = 14
		Me.txtWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(220, 104)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(83, 13)
		Me.Label2.TabIndex = 13
		Me.Label2.Tag = "134"
		Me.Label2.Text = "Reference load:"
		'
		'lblLoadCell
		'
		Me.lblLoadCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblLoadCell.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblLoadCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblLoadCell.ForeColor = System.Drawing.Color.Blue
		Me.lblLoadCell.Location = New System.Drawing.Point(20, 320)
		Me.lblLoadCell.Name = "lblLoadCell"
		Me.lblLoadCell.Size = New System.Drawing.Size(100, 40)
		Me.lblLoadCell.TabIndex = 17
		Me.lblLoadCell.Text = "0"
		Me.lblLoadCell.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(130, 332)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(72, 13)
		Me.Label1.TabIndex = 18
		Me.Label1.Tag = "131"
		Me.Label1.Text = "Load Cell (kg)"
		'
		'Timer1
		'
		Me.Timer1.Enabled = True
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(28, 204)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(208, 60)
		Me.Label6.TabIndex = 22
		Me.Label6.Tag = ""
		Me.Label6.Text = "Note: it is recommended that VFD has a minimum output during the calibration to c" & _
			"ompensate the error that VFD may add to load cell. But motor should not move!."
		'
		'txtVFD
		'
		Me.txtVFD.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.txtVFD.Location = New System.Drawing.Point(242, 228)
		Me.txtVFD.Name = "txtVFD"
		Me.txtVFD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.txtVFD.Size = New System.Drawing.Size(66, 20)
		Me.txtVFD.TabIndex = 21
		Me.txtVFD.Text = "0"
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(314, 231)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(79, 13)
		Me.Label7.TabIndex = 23
		Me.Label7.Tag = ""
		Me.Label7.Text = "PWM (0..1023)"
		'
		'frmLoadCell
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(552, 366)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblLoadCell)
		Me.Controls.Add(Me.tab)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Name = "frmLoadCell"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Tag = "137"
		Me.Text = "LOAD CELL WIZARD"
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tab.ResumeLayout(False)
		Me.step1.ResumeLayout(False)
		Me.step1.PerformLayout()
		Me.step2.ResumeLayout(False)
		Me.step2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
