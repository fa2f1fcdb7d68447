<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpringTest
	Inherits System.Windows.Forms.Form

	'Form reemplaza a Dispose para limpiar la lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer

	'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
	'Se puede modificar usando el Diseñador de Windows Forms.  
	'No lo modifique con el editor de código.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.txtcontador = New System.Windows.Forms.TextBox
		Me.tmrSpringTest = New System.Windows.Forms.Timer(Me.components)
		Me.lblcontador = New System.Windows.Forms.Label
		Me.springImage = New System.Windows.Forms.PictureBox
		Me.lblOffset = New System.Windows.Forms.Label
		Me.txtOffset = New System.Windows.Forms.TextBox
		Me.lblSlope = New System.Windows.Forms.Label
		Me.txtSlope = New System.Windows.Forms.TextBox
		Me.cmdClose = New System.Windows.Forms.Button
		Me.tmrClose = New System.Windows.Forms.Timer(Me.components)
		Me.lblForceUnits = New System.Windows.Forms.Label
		Me.lblUnitsSlope = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtStatus = New System.Windows.Forms.TextBox
		CType(Me.springImage, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'txtcontador
		'
		Me.txtcontador.Location = New System.Drawing.Point(215, 15)
		Me.txtcontador.Name = "txtcontador"
		Me.txtcontador.Size = New System.Drawing.Size(59, 20)
		Me.txtcontador.TabIndex = 1
		Me.txtcontador.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'tmrSpringTest
		'
		Me.tmrSpringTest.Interval = 300
		'
		'lblcontador
		'
		Me.lblcontador.AutoSize = True
		Me.lblcontador.Location = New System.Drawing.Point(159, 18)
		Me.lblcontador.Name = "lblcontador"
		Me.lblcontador.Size = New System.Drawing.Size(47, 13)
		Me.lblcontador.TabIndex = 2
		Me.lblcontador.Text = "Samples"
		Me.lblcontador.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'springImage
		'
		Me.springImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
		Me.springImage.BackColor = System.Drawing.Color.Black
		Me.springImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.springImage.Location = New System.Drawing.Point(0, 42)
		Me.springImage.Name = "springImage"
		Me.springImage.Size = New System.Drawing.Size(1010, 530)
		Me.springImage.TabIndex = 0
		Me.springImage.TabStop = False
		'
		'lblOffset
		'
		Me.lblOffset.AutoSize = True
		Me.lblOffset.Location = New System.Drawing.Point(328, 18)
		Me.lblOffset.Name = "lblOffset"
		Me.lblOffset.Size = New System.Drawing.Size(68, 13)
		Me.lblOffset.TabIndex = 4
		Me.lblOffset.Tag = "211"
		Me.lblOffset.Text = "Spring Offset"
		Me.lblOffset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtOffset
		'
		Me.txtOffset.Location = New System.Drawing.Point(400, 15)
		Me.txtOffset.Name = "txtOffset"
		Me.txtOffset.Size = New System.Drawing.Size(74, 20)
		Me.txtOffset.TabIndex = 3
		Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblSlope
		'
		Me.lblSlope.AutoSize = True
		Me.lblSlope.Location = New System.Drawing.Point(517, 18)
		Me.lblSlope.Name = "lblSlope"
		Me.lblSlope.Size = New System.Drawing.Size(67, 13)
		Me.lblSlope.TabIndex = 6
		Me.lblSlope.Tag = "212"
		Me.lblSlope.Text = "Spring Slope"
		Me.lblSlope.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtSlope
		'
		Me.txtSlope.Location = New System.Drawing.Point(587, 16)
		Me.txtSlope.Name = "txtSlope"
		Me.txtSlope.Size = New System.Drawing.Size(74, 20)
		Me.txtSlope.TabIndex = 5
		Me.txtSlope.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'cmdClose
		'
		Me.cmdClose.Enabled = False
		Me.cmdClose.Location = New System.Drawing.Point(932, 13)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(75, 23)
		Me.cmdClose.TabIndex = 7
		Me.cmdClose.Text = "Close"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'tmrClose
		'
		Me.tmrClose.Interval = 2000
		'
		'lblForceUnits
		'
		Me.lblForceUnits.AutoSize = True
		Me.lblForceUnits.Location = New System.Drawing.Point(480, 18)
		Me.lblForceUnits.Name = "lblForceUnits"
		Me.lblForceUnits.Size = New System.Drawing.Size(20, 13)
		Me.lblForceUnits.TabIndex = 8
		Me.lblForceUnits.Text = "Kg"
		Me.lblForceUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblUnitsSlope
		'
		Me.lblUnitsSlope.AutoSize = True
		Me.lblUnitsSlope.Location = New System.Drawing.Point(667, 18)
		Me.lblUnitsSlope.Name = "lblUnitsSlope"
		Me.lblUnitsSlope.Size = New System.Drawing.Size(41, 13)
		Me.lblUnitsSlope.TabIndex = 9
		Me.lblUnitsSlope.Text = "Kg/mm"
		Me.lblUnitsSlope.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(37, 13)
		Me.Label1.TabIndex = 10
		Me.Label1.Text = "Status"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtStatus
		'
		Me.txtStatus.BackColor = System.Drawing.Color.Gray
		Me.txtStatus.Location = New System.Drawing.Point(55, 15)
		Me.txtStatus.Name = "txtStatus"
		Me.txtStatus.Size = New System.Drawing.Size(93, 20)
		Me.txtStatus.TabIndex = 11
		'
		'frmSpringTest
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(1013, 577)
		Me.Controls.Add(Me.txtStatus)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblUnitsSlope)
		Me.Controls.Add(Me.lblForceUnits)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.lblSlope)
		Me.Controls.Add(Me.txtSlope)
		Me.Controls.Add(Me.lblOffset)
		Me.Controls.Add(Me.txtOffset)
		Me.Controls.Add(Me.lblcontador)
		Me.Controls.Add(Me.txtcontador)
		Me.Controls.Add(Me.springImage)
		Me.KeyPreview = True
		Me.Name = "frmSpringTest"
		Me.Text = "Spring Test"
		CType(Me.springImage, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents springImage As System.Windows.Forms.PictureBox
    Friend WithEvents txtcontador As System.Windows.Forms.TextBox
	Friend WithEvents tmrSpringTest As System.Windows.Forms.Timer
    Friend WithEvents lblcontador As System.Windows.Forms.Label
    Friend WithEvents lblOffset As System.Windows.Forms.Label
    Friend WithEvents txtOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblSlope As System.Windows.Forms.Label
    Friend WithEvents txtSlope As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
	Friend WithEvents tmrClose As System.Windows.Forms.Timer
	Friend WithEvents lblForceUnits As System.Windows.Forms.Label
	Friend WithEvents lblUnitsSlope As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtStatus As System.Windows.Forms.TextBox
End Class
