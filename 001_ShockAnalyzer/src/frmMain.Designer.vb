Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents tmrRun As System.Windows.Forms.Timer
    Public WithEvents fraX As System.Windows.Forms.Panel
    Public WithEvents cmdMenu_4 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_3 As System.Windows.Forms.Button
    Public WithEvents cmdConf As System.Windows.Forms.Button
    Public WithEvents cmdMenu_6 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_5 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_2 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_1 As System.Windows.Forms.Button
    Public WithEvents cmdMenu_0 As System.Windows.Forms.Button
    Public WithEvents _Line1_2 As System.Windows.Forms.Label
    Public WithEvents _Line1_1 As System.Windows.Forms.Label
    Public WithEvents _Line1_0 As System.Windows.Forms.Label
    Public WithEvents fraBotones As System.Windows.Forms.Panel
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents optX_FP As System.Windows.Forms.RadioButton
    Friend WithEvents optX_FVP As System.Windows.Forms.RadioButton
    Friend WithEvents optX_FV As System.Windows.Forms.RadioButton
    Friend WithEvents optX_FPT As System.Windows.Forms.RadioButton
    Friend WithEvents optX_FVT As System.Windows.Forms.RadioButton
    Friend WithEvents estado As System.Windows.Forms.StatusBar
    Public WithEvents mnArchivo As System.Windows.Forms.MenuItem
    Public WithEvents mnNuevo As System.Windows.Forms.MenuItem
    Public WithEvents mnAbrir As System.Windows.Forms.MenuItem
    Public WithEvents mnDir As System.Windows.Forms.MenuItem
    Public WithEvents mnGuardarComo As System.Windows.Forms.MenuItem
    Public WithEvents mnu0 As System.Windows.Forms.MenuItem
    Public WithEvents mnPreview As System.Windows.Forms.MenuItem
    Public WithEvents mnImprimir As System.Windows.Forms.MenuItem
    Public WithEvents mnu1 As System.Windows.Forms.MenuItem
    Public WithEvents mnSalir As System.Windows.Forms.MenuItem
    Public WithEvents mnEnsayo As System.Windows.Forms.MenuItem
    Public WithEvents mnRun As System.Windows.Forms.MenuItem
    Public WithEvents mnQuitar As System.Windows.Forms.MenuItem
    Public WithEvents mnBorrar As System.Windows.Forms.MenuItem
    Public WithEvents mnOpciones As System.Windows.Forms.MenuItem
    Public WithEvents mnConfiguracion As System.Windows.Forms.MenuItem
    Public WithEvents mnAyuda As System.Windows.Forms.MenuItem
    Public WithEvents mnAcerca As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnAuto As System.Windows.Forms.MenuItem
    Friend WithEvents popup As System.Windows.Forms.ContextMenu
    Public WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents pmRemove As System.Windows.Forms.MenuItem
    Friend WithEvents pmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnLoadCell As System.Windows.Forms.MenuItem
    Public WithEvents cmdMenu_9 As System.Windows.Forms.Button
    Public WithEvents cmdLoadCell As System.Windows.Forms.Button
    Friend WithEvents StatusBarPanel5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel6 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents chkAverage As System.Windows.Forms.CheckBox
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents popup2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents chkWidth As System.Windows.Forms.CheckBox
    Friend WithEvents chkThermocouple As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpring As System.Windows.Forms.CheckBox
    Friend WithEvents mnExportTestExcel As System.Windows.Forms.MenuItem
    Friend WithEvents chkCompensate As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvert As System.Windows.Forms.CheckBox
    Friend WithEvents chkAverageLoops As System.Windows.Forms.CheckBox
    Friend WithEvents mnExportSpeed As System.Windows.Forms.MenuItem
    Friend WithEvents chkTDC As System.Windows.Forms.Button
    Friend WithEvents tmrTCP As System.Windows.Forms.Timer
    Friend WithEvents tmrReadCommData As System.Windows.Forms.Timer
    Friend WithEvents mnImportExcel As System.Windows.Forms.MenuItem
    Friend WithEvents mnPass As System.Windows.Forms.MenuItem
    Friend WithEvents cmdUsers As System.Windows.Forms.Button
    Friend WithEvents optX_PFV As System.Windows.Forms.RadioButton
    Friend WithEvents pmSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents pmSpring As System.Windows.Forms.MenuItem
    Friend WithEvents fraRight As System.Windows.Forms.Panel
    Friend WithEvents chkPFVAvg As System.Windows.Forms.CheckBox
    Friend WithEvents mnMultiColor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Public WithEvents _lblEtiqueta_1 As System.Windows.Forms.Label
    Public WithEvents cmbViewSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents chkMulticolor As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnGlitchFilter As System.Windows.Forms.MenuItem
    Friend WithEvents picLineV As System.Windows.Forms.PictureBox
    Friend WithEvents picLineH As System.Windows.Forms.PictureBox
    Friend WithEvents txtLabel As System.Windows.Forms.TextBox
    Friend WithEvents picLineH2 As System.Windows.Forms.PictureBox
    Public WithEvents graph2 As System.Windows.Forms.PictureBox
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents chkBDC As System.Windows.Forms.Button
    Friend WithEvents lblpos As System.Windows.Forms.Label
    Friend WithEvents mnExportAllExcel As System.Windows.Forms.MenuItem
    Friend WithEvents pgb As System.Windows.Forms.ProgressBar
    Friend WithEvents chkDots As System.Windows.Forms.CheckBox
    Friend WithEvents mnRecent As System.Windows.Forms.MenuItem
    Friend WithEvents mnRecentFiles As System.Windows.Forms.MenuItem
    Public WithEvents graph As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkTDC = New System.Windows.Forms.Button
        Me.cmdMenu_0 = New System.Windows.Forms.Button
        Me.chkAverageLoops = New System.Windows.Forms.CheckBox
        Me.chkInvert = New System.Windows.Forms.CheckBox
        Me.chkCompensate = New System.Windows.Forms.CheckBox
        Me.chkSpring = New System.Windows.Forms.CheckBox
        Me.chkThermocouple = New System.Windows.Forms.CheckBox
        Me.chkWidth = New System.Windows.Forms.CheckBox
        Me.chkAverage = New System.Windows.Forms.CheckBox
        Me.optX_FVT = New System.Windows.Forms.RadioButton
        Me.optX_FPT = New System.Windows.Forms.RadioButton
        Me.optX_FV = New System.Windows.Forms.RadioButton
        Me.optX_FVP = New System.Windows.Forms.RadioButton
        Me.optX_FP = New System.Windows.Forms.RadioButton
        Me.optX_PFV = New System.Windows.Forms.RadioButton
        Me.chkMulticolor = New System.Windows.Forms.CheckBox
        Me.chkBDC = New System.Windows.Forms.Button
        Me.chkDots = New System.Windows.Forms.CheckBox
        Me.tmrRun = New System.Windows.Forms.Timer(Me.components)
        Me.fraX = New System.Windows.Forms.Panel
        Me.fraBotones = New System.Windows.Forms.Panel
        Me.lblpos = New System.Windows.Forms.Label
        Me.cmdLoadCell = New System.Windows.Forms.Button
        Me.cmdMenu_9 = New System.Windows.Forms.Button
        Me.cmdMenu_4 = New System.Windows.Forms.Button
        Me.cmdMenu_3 = New System.Windows.Forms.Button
        Me.cmdConf = New System.Windows.Forms.Button
        Me.cmdMenu_6 = New System.Windows.Forms.Button
        Me.cmdMenu_5 = New System.Windows.Forms.Button
        Me.cmdMenu_2 = New System.Windows.Forms.Button
        Me.cmdMenu_1 = New System.Windows.Forms.Button
        Me._Line1_2 = New System.Windows.Forms.Label
        Me._Line1_1 = New System.Windows.Forms.Label
        Me._Line1_0 = New System.Windows.Forms.Label
        Me.fraRight = New System.Windows.Forms.Panel
        Me._lblEtiqueta_1 = New System.Windows.Forms.Label
        Me.cmbViewSpeed = New System.Windows.Forms.ComboBox
        Me.cmdUsers = New System.Windows.Forms.Button
        Me.chkPFVAvg = New System.Windows.Forms.CheckBox
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.estado = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel6 = New System.Windows.Forms.StatusBarPanel
        Me.mnArchivo = New System.Windows.Forms.MenuItem
        Me.mnNuevo = New System.Windows.Forms.MenuItem
        Me.mnAbrir = New System.Windows.Forms.MenuItem
        Me.mnRecent = New System.Windows.Forms.MenuItem
        Me.mnRecentFiles = New System.Windows.Forms.MenuItem
        Me.mnDir = New System.Windows.Forms.MenuItem
        Me.mnGuardarComo = New System.Windows.Forms.MenuItem
        Me.mnExportTestExcel = New System.Windows.Forms.MenuItem
        Me.mnExportAllExcel = New System.Windows.Forms.MenuItem
        Me.mnExportSpeed = New System.Windows.Forms.MenuItem
        Me.mnImportExcel = New System.Windows.Forms.MenuItem
        Me.mnu0 = New System.Windows.Forms.MenuItem
        Me.mnPreview = New System.Windows.Forms.MenuItem
        Me.mnImprimir = New System.Windows.Forms.MenuItem
        Me.mnu1 = New System.Windows.Forms.MenuItem
        Me.mnSalir = New System.Windows.Forms.MenuItem
        Me.mnEnsayo = New System.Windows.Forms.MenuItem
        Me.mnRun = New System.Windows.Forms.MenuItem
        Me.mnQuitar = New System.Windows.Forms.MenuItem
        Me.mnBorrar = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnGlitchFilter = New System.Windows.Forms.MenuItem
        Me.mnMultiColor = New System.Windows.Forms.MenuItem
        Me.mnOpciones = New System.Windows.Forms.MenuItem
        Me.mnAuto = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnConfiguracion = New System.Windows.Forms.MenuItem
        Me.mnLoadCell = New System.Windows.Forms.MenuItem
        Me.mnAyuda = New System.Windows.Forms.MenuItem
        Me.mnAcerca = New System.Windows.Forms.MenuItem
        Me.mnPass = New System.Windows.Forms.MenuItem
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.popup = New System.Windows.Forms.ContextMenu
        Me.pmRemove = New System.Windows.Forms.MenuItem
        Me.pmDelete = New System.Windows.Forms.MenuItem
        Me.pmSeparator = New System.Windows.Forms.MenuItem
        Me.pmSpring = New System.Windows.Forms.MenuItem
        Me.grd = New System.Windows.Forms.DataGridView
        Me.popup2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tmrTCP = New System.Windows.Forms.Timer(Me.components)
        Me.tmrReadCommData = New System.Windows.Forms.Timer(Me.components)
        Me.graph = New System.Windows.Forms.PictureBox
        Me.picLineV = New System.Windows.Forms.PictureBox
        Me.picLineH = New System.Windows.Forms.PictureBox
        Me.txtLabel = New System.Windows.Forms.TextBox
        Me.picLineH2 = New System.Windows.Forms.PictureBox
        Me.graph2 = New System.Windows.Forms.PictureBox
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.pgb = New System.Windows.Forms.ProgressBar
        Me.fraX.SuspendLayout()
        Me.fraBotones.SuspendLayout()
        Me.fraRight.SuspendLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.graph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLineV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLineH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLineH2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.graph2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkTDC
        '
        Me.chkTDC.BackColor = System.Drawing.SystemColors.Control
        Me.chkTDC.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.chkTDC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkTDC.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTDC.Image = CType(resources.GetObject("chkTDC.Image"), System.Drawing.Image)
        Me.chkTDC.Location = New System.Drawing.Point(259, 8)
        Me.chkTDC.Name = "chkTDC"
        Me.chkTDC.Size = New System.Drawing.Size(36, 36)
        Me.chkTDC.TabIndex = 27
        Me.chkTDC.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.chkTDC, "Moves the machine slowly until TDC")
        Me.chkTDC.UseVisualStyleBackColor = False
        '
        'cmdMenu_0
        '
        Me.cmdMenu_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_0.Image = CType(resources.GetObject("cmdMenu_0.Image"), System.Drawing.Image)
        Me.cmdMenu_0.Location = New System.Drawing.Point(12, 8)
        Me.cmdMenu_0.Name = "cmdMenu_0"
        Me.cmdMenu_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_0.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_0.TabIndex = 2
        Me.cmdMenu_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdMenu_0, "Nuevo")
        Me.cmdMenu_0.UseVisualStyleBackColor = False
        '
        'chkAverageLoops
        '
        Me.chkAverageLoops.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAverageLoops.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkAverageLoops.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAverageLoops.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAverageLoops.Image = CType(resources.GetObject("chkAverageLoops.Image"), System.Drawing.Image)
        Me.chkAverageLoops.Location = New System.Drawing.Point(275, 8)
        Me.chkAverageLoops.Name = "chkAverageLoops"
        Me.chkAverageLoops.Size = New System.Drawing.Size(36, 36)
        Me.chkAverageLoops.TabIndex = 30
        Me.chkAverageLoops.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkAverageLoops, "Average curves")
        Me.chkAverageLoops.Visible = False
        '
        'chkInvert
        '
        Me.chkInvert.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkInvert.BackColor = System.Drawing.SystemColors.Control
        Me.chkInvert.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInvert.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkInvert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkInvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInvert.Image = CType(resources.GetObject("chkInvert.Image"), System.Drawing.Image)
        Me.chkInvert.Location = New System.Drawing.Point(131, 8)
        Me.chkInvert.Name = "chkInvert"
        Me.chkInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInvert.Size = New System.Drawing.Size(36, 36)
        Me.chkInvert.TabIndex = 29
        Me.chkInvert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkInvert, "Invert Load Cell")
        Me.chkInvert.UseVisualStyleBackColor = False
        '
        'chkCompensate
        '
        Me.chkCompensate.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkCompensate.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkCompensate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCompensate.Image = CType(resources.GetObject("chkCompensate.Image"), System.Drawing.Image)
        Me.chkCompensate.Location = New System.Drawing.Point(89, 8)
        Me.chkCompensate.Name = "chkCompensate"
        Me.chkCompensate.Size = New System.Drawing.Size(36, 36)
        Me.chkCompensate.TabIndex = 28
        Me.chkCompensate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkCompensate, "Compensate Spring")
        '
        'chkSpring
        '
        Me.chkSpring.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSpring.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkSpring.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSpring.Image = CType(resources.GetObject("chkSpring.Image"), System.Drawing.Image)
        Me.chkSpring.Location = New System.Drawing.Point(47, 8)
        Me.chkSpring.Name = "chkSpring"
        Me.chkSpring.Size = New System.Drawing.Size(36, 36)
        Me.chkSpring.TabIndex = 27
        Me.chkSpring.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkSpring, "Compensate Spring")
        '
        'chkThermocouple
        '
        Me.chkThermocouple.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkThermocouple.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkThermocouple.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkThermocouple.Image = CType(resources.GetObject("chkThermocouple.Image"), System.Drawing.Image)
        Me.chkThermocouple.Location = New System.Drawing.Point(5, 8)
        Me.chkThermocouple.Name = "chkThermocouple"
        Me.chkThermocouple.Size = New System.Drawing.Size(36, 36)
        Me.chkThermocouple.TabIndex = 26
        Me.chkThermocouple.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkThermocouple, "Draw Thermocouple")
        '
        'chkWidth
        '
        Me.chkWidth.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkWidth.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkWidth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkWidth.Image = CType(resources.GetObject("chkWidth.Image"), System.Drawing.Image)
        Me.chkWidth.Location = New System.Drawing.Point(314, 8)
        Me.chkWidth.Name = "chkWidth"
        Me.chkWidth.Size = New System.Drawing.Size(36, 36)
        Me.chkWidth.TabIndex = 25
        Me.chkWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkWidth, "Draw All Curves With Same Width")
        Me.chkWidth.Visible = False
        '
        'chkAverage
        '
        Me.chkAverage.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAverage.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkAverage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAverage.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAverage.Image = CType(resources.GetObject("chkAverage.Image"), System.Drawing.Image)
        Me.chkAverage.Location = New System.Drawing.Point(235, 8)
        Me.chkAverage.Name = "chkAverage"
        Me.chkAverage.Size = New System.Drawing.Size(36, 36)
        Me.chkAverage.TabIndex = 26
        Me.chkAverage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkAverage, "Average curves")
        '
        'optX_FVT
        '
        Me.optX_FVT.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FVT.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FVT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FVT.Image = CType(resources.GetObject("optX_FVT.Image"), System.Drawing.Image)
        Me.optX_FVT.Location = New System.Drawing.Point(194, 7)
        Me.optX_FVT.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FVT.Name = "optX_FVT"
        Me.optX_FVT.Size = New System.Drawing.Size(36, 36)
        Me.optX_FVT.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.optX_FVT, "Force and velocity vs time")
        '
        'optX_FPT
        '
        Me.optX_FPT.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FPT.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FPT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FPT.Image = CType(resources.GetObject("optX_FPT.Image"), System.Drawing.Image)
        Me.optX_FPT.Location = New System.Drawing.Point(158, 7)
        Me.optX_FPT.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FPT.Name = "optX_FPT"
        Me.optX_FPT.Size = New System.Drawing.Size(36, 36)
        Me.optX_FPT.TabIndex = 24
        Me.optX_FPT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.optX_FPT, "Force and position vs time")
        '
        'optX_FV
        '
        Me.optX_FV.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FV.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FV.Image = CType(resources.GetObject("optX_FV.Image"), System.Drawing.Image)
        Me.optX_FV.Location = New System.Drawing.Point(80, 8)
        Me.optX_FV.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FV.Name = "optX_FV"
        Me.optX_FV.Size = New System.Drawing.Size(36, 36)
        Me.optX_FV.TabIndex = 22
        Me.optX_FV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.optX_FV, "Force (all) vs velocity")
        '
        'optX_FVP
        '
        Me.optX_FVP.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FVP.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FVP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FVP.Image = CType(resources.GetObject("optX_FVP.Image"), System.Drawing.Image)
        Me.optX_FVP.Location = New System.Drawing.Point(44, 8)
        Me.optX_FVP.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FVP.Name = "optX_FVP"
        Me.optX_FVP.Size = New System.Drawing.Size(36, 36)
        Me.optX_FVP.TabIndex = 21
        Me.optX_FVP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.optX_FVP, "Force (all) vs velocity (absolute)")
        '
        'optX_FP
        '
        Me.optX_FP.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FP.Checked = True
        Me.optX_FP.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FP.Image = CType(resources.GetObject("optX_FP.Image"), System.Drawing.Image)
        Me.optX_FP.Location = New System.Drawing.Point(8, 8)
        Me.optX_FP.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FP.Name = "optX_FP"
        Me.optX_FP.Size = New System.Drawing.Size(36, 36)
        Me.optX_FP.TabIndex = 19
        Me.optX_FP.TabStop = True
        Me.optX_FP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.optX_FP, "Force vs position")
        '
        'optX_PFV
        '
        Me.optX_PFV.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_PFV.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optX_PFV.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_PFV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_PFV.Image = CType(resources.GetObject("optX_PFV.Image"), System.Drawing.Image)
        Me.optX_PFV.Location = New System.Drawing.Point(116, 8)
        Me.optX_PFV.Margin = New System.Windows.Forms.Padding(0)
        Me.optX_PFV.Name = "optX_PFV"
        Me.optX_PFV.Size = New System.Drawing.Size(36, 36)
        Me.optX_PFV.TabIndex = 23
        Me.optX_PFV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.optX_PFV, "Peak Force vs Velocity Summary")
        '
        'chkMulticolor
        '
        Me.chkMulticolor.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkMulticolor.BackColor = System.Drawing.SystemColors.Control
        Me.chkMulticolor.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMulticolor.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkMulticolor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMulticolor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMulticolor.Image = CType(resources.GetObject("chkMulticolor.Image"), System.Drawing.Image)
        Me.chkMulticolor.Location = New System.Drawing.Point(173, 8)
        Me.chkMulticolor.Name = "chkMulticolor"
        Me.chkMulticolor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMulticolor.Size = New System.Drawing.Size(36, 36)
        Me.chkMulticolor.TabIndex = 39
        Me.chkMulticolor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkMulticolor, "Multi Speed - Multi Colour")
        Me.chkMulticolor.UseVisualStyleBackColor = False
        '
        'chkBDC
        '
        Me.chkBDC.BackColor = System.Drawing.SystemColors.Control
        Me.chkBDC.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.chkBDC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBDC.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBDC.Image = CType(resources.GetObject("chkBDC.Image"), System.Drawing.Image)
        Me.chkBDC.Location = New System.Drawing.Point(301, 7)
        Me.chkBDC.Name = "chkBDC"
        Me.chkBDC.Size = New System.Drawing.Size(36, 36)
        Me.chkBDC.TabIndex = 40
        Me.chkBDC.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.chkBDC, "Moves the machine slowly until BDC")
        Me.chkBDC.UseVisualStyleBackColor = False
        '
        'chkDots
        '
        Me.chkDots.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkDots.BackColor = System.Drawing.SystemColors.Control
        Me.chkDots.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDots.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkDots.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDots.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDots.Image = CType(resources.GetObject("chkDots.Image"), System.Drawing.Image)
        Me.chkDots.Location = New System.Drawing.Point(215, 8)
        Me.chkDots.Name = "chkDots"
        Me.chkDots.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDots.Size = New System.Drawing.Size(36, 36)
        Me.chkDots.TabIndex = 41
        Me.chkDots.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkDots, "Multi Speed - Multi Colour")
        Me.chkDots.UseVisualStyleBackColor = False
        '
        'tmrRun
        '
        Me.tmrRun.Enabled = True
        Me.tmrRun.Interval = 1100
        '
        'fraX
        '
        Me.fraX.BackColor = System.Drawing.SystemColors.Control
        Me.fraX.Controls.Add(Me.optX_PFV)
        Me.fraX.Controls.Add(Me.chkAverageLoops)
        Me.fraX.Controls.Add(Me.chkWidth)
        Me.fraX.Controls.Add(Me.chkAverage)
        Me.fraX.Controls.Add(Me.optX_FVT)
        Me.fraX.Controls.Add(Me.optX_FPT)
        Me.fraX.Controls.Add(Me.optX_FV)
        Me.fraX.Controls.Add(Me.optX_FVP)
        Me.fraX.Controls.Add(Me.optX_FP)
        Me.fraX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraX.Location = New System.Drawing.Point(373, 0)
        Me.fraX.Name = "fraX"
        Me.fraX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraX.Size = New System.Drawing.Size(281, 48)
        Me.fraX.TabIndex = 14
        Me.fraX.Tag = "15"
        '
        'fraBotones
        '
        Me.fraBotones.BackColor = System.Drawing.SystemColors.Control
        Me.fraBotones.Controls.Add(Me.lblpos)
        Me.fraBotones.Controls.Add(Me.cmdLoadCell)
        Me.fraBotones.Controls.Add(Me.cmdMenu_9)
        Me.fraBotones.Controls.Add(Me.cmdMenu_4)
        Me.fraBotones.Controls.Add(Me.cmdMenu_3)
        Me.fraBotones.Controls.Add(Me.cmdConf)
        Me.fraBotones.Controls.Add(Me.cmdMenu_6)
        Me.fraBotones.Controls.Add(Me.cmdMenu_5)
        Me.fraBotones.Controls.Add(Me.cmdMenu_2)
        Me.fraBotones.Controls.Add(Me.cmdMenu_1)
        Me.fraBotones.Controls.Add(Me.cmdMenu_0)
        Me.fraBotones.Controls.Add(Me._Line1_2)
        Me.fraBotones.Controls.Add(Me._Line1_1)
        Me.fraBotones.Controls.Add(Me._Line1_0)
        Me.fraBotones.Controls.Add(Me.fraX)
        Me.fraBotones.Controls.Add(Me.fraRight)
        Me.fraBotones.Dock = System.Windows.Forms.DockStyle.Top
        Me.fraBotones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBotones.Location = New System.Drawing.Point(0, 0)
        Me.fraBotones.Name = "fraBotones"
        Me.fraBotones.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraBotones.Size = New System.Drawing.Size(1277, 48)
        Me.fraBotones.TabIndex = 1
        '
        'lblpos
        '
        Me.lblpos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblpos.BackColor = System.Drawing.Color.Black
        Me.lblpos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblpos.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpos.ForeColor = System.Drawing.Color.Lime
        Me.lblpos.Location = New System.Drawing.Point(1214, 6)
        Me.lblpos.Name = "lblpos"
        Me.lblpos.Size = New System.Drawing.Size(60, 37)
        Me.lblpos.TabIndex = 51
        Me.lblpos.Text = "0"
        Me.lblpos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblpos.Visible = False
        '
        'cmdLoadCell
        '
        Me.cmdLoadCell.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLoadCell.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoadCell.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLoadCell.Image = CType(resources.GetObject("cmdLoadCell.Image"), System.Drawing.Image)
        Me.cmdLoadCell.Location = New System.Drawing.Point(295, 8)
        Me.cmdLoadCell.Name = "cmdLoadCell"
        Me.cmdLoadCell.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLoadCell.Size = New System.Drawing.Size(32, 32)
        Me.cmdLoadCell.TabIndex = 25
        Me.cmdLoadCell.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLoadCell.UseVisualStyleBackColor = False
        '
        'cmdMenu_9
        '
        Me.cmdMenu_9.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_9.Image = CType(resources.GetObject("cmdMenu_9.Image"), System.Drawing.Image)
        Me.cmdMenu_9.Location = New System.Drawing.Point(334, 8)
        Me.cmdMenu_9.Name = "cmdMenu_9"
        Me.cmdMenu_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_9.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_9.TabIndex = 19
        Me.cmdMenu_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_9.UseVisualStyleBackColor = False
        '
        'cmdMenu_4
        '
        Me.cmdMenu_4.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_4.Image = CType(resources.GetObject("cmdMenu_4.Image"), System.Drawing.Image)
        Me.cmdMenu_4.Location = New System.Drawing.Point(148, 8)
        Me.cmdMenu_4.Name = "cmdMenu_4"
        Me.cmdMenu_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_4.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_4.TabIndex = 4
        Me.cmdMenu_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_4.UseVisualStyleBackColor = False
        '
        'cmdMenu_3
        '
        Me.cmdMenu_3.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_3.Image = CType(resources.GetObject("cmdMenu_3.Image"), System.Drawing.Image)
        Me.cmdMenu_3.Location = New System.Drawing.Point(108, 8)
        Me.cmdMenu_3.Name = "cmdMenu_3"
        Me.cmdMenu_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_3.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_3.TabIndex = 9
        Me.cmdMenu_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_3.UseVisualStyleBackColor = False
        '
        'cmdConf
        '
        Me.cmdConf.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConf.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConf.Image = CType(resources.GetObject("cmdConf.Image"), System.Drawing.Image)
        Me.cmdConf.Location = New System.Drawing.Point(262, 8)
        Me.cmdConf.Name = "cmdConf"
        Me.cmdConf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConf.Size = New System.Drawing.Size(32, 32)
        Me.cmdConf.TabIndex = 8
        Me.cmdConf.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConf.UseVisualStyleBackColor = False
        '
        'cmdMenu_6
        '
        Me.cmdMenu_6.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_6.Image = CType(resources.GetObject("cmdMenu_6.Image"), System.Drawing.Image)
        Me.cmdMenu_6.Location = New System.Drawing.Point(220, 8)
        Me.cmdMenu_6.Name = "cmdMenu_6"
        Me.cmdMenu_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_6.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_6.TabIndex = 7
        Me.cmdMenu_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_6.UseVisualStyleBackColor = False
        '
        'cmdMenu_5
        '
        Me.cmdMenu_5.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_5.Image = CType(resources.GetObject("cmdMenu_5.Image"), System.Drawing.Image)
        Me.cmdMenu_5.Location = New System.Drawing.Point(188, 8)
        Me.cmdMenu_5.Name = "cmdMenu_5"
        Me.cmdMenu_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_5.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_5.TabIndex = 6
        Me.cmdMenu_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_5.UseVisualStyleBackColor = False
        '
        'cmdMenu_2
        '
        Me.cmdMenu_2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_2.Image = CType(resources.GetObject("cmdMenu_2.Image"), System.Drawing.Image)
        Me.cmdMenu_2.Location = New System.Drawing.Point(76, 8)
        Me.cmdMenu_2.Name = "cmdMenu_2"
        Me.cmdMenu_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_2.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_2.TabIndex = 5
        Me.cmdMenu_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_2.UseVisualStyleBackColor = False
        '
        'cmdMenu_1
        '
        Me.cmdMenu_1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_1.Image = CType(resources.GetObject("cmdMenu_1.Image"), System.Drawing.Image)
        Me.cmdMenu_1.Location = New System.Drawing.Point(44, 8)
        Me.cmdMenu_1.Name = "cmdMenu_1"
        Me.cmdMenu_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_1.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_1.TabIndex = 3
        Me.cmdMenu_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_1.UseVisualStyleBackColor = False
        '
        '_Line1_2
        '
        Me._Line1_2.BackColor = System.Drawing.Color.Gray
        Me._Line1_2.Location = New System.Drawing.Point(256, 8)
        Me._Line1_2.Name = "_Line1_2"
        Me._Line1_2.Size = New System.Drawing.Size(1, 32)
        Me._Line1_2.TabIndex = 20
        '
        '_Line1_1
        '
        Me._Line1_1.BackColor = System.Drawing.Color.Gray
        Me._Line1_1.Location = New System.Drawing.Point(184, 8)
        Me._Line1_1.Name = "_Line1_1"
        Me._Line1_1.Size = New System.Drawing.Size(1, 32)
        Me._Line1_1.TabIndex = 21
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.Color.Gray
        Me._Line1_0.Location = New System.Drawing.Point(144, 8)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(1, 32)
        Me._Line1_0.TabIndex = 22
        '
        'fraRight
        '
        Me.fraRight.Controls.Add(Me.chkDots)
        Me.fraRight.Controls.Add(Me.chkBDC)
        Me.fraRight.Controls.Add(Me._lblEtiqueta_1)
        Me.fraRight.Controls.Add(Me.cmbViewSpeed)
        Me.fraRight.Controls.Add(Me.cmdUsers)
        Me.fraRight.Controls.Add(Me.chkTDC)
        Me.fraRight.Controls.Add(Me.chkMulticolor)
        Me.fraRight.Controls.Add(Me.chkPFVAvg)
        Me.fraRight.Controls.Add(Me.chkInvert)
        Me.fraRight.Controls.Add(Me.chkCompensate)
        Me.fraRight.Controls.Add(Me.chkSpring)
        Me.fraRight.Controls.Add(Me.chkThermocouple)
        Me.fraRight.Location = New System.Drawing.Point(660, 0)
        Me.fraRight.Name = "fraRight"
        Me.fraRight.Size = New System.Drawing.Size(548, 48)
        Me.fraRight.TabIndex = 29
        '
        '_lblEtiqueta_1
        '
        Me._lblEtiqueta_1.AutoSize = True
        Me._lblEtiqueta_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_1.Location = New System.Drawing.Point(416, 6)
        Me._lblEtiqueta_1.Name = "_lblEtiqueta_1"
        Me._lblEtiqueta_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_1.Size = New System.Drawing.Size(88, 13)
        Me._lblEtiqueta_1.TabIndex = 38
        Me._lblEtiqueta_1.Tag = "199"
        Me._lblEtiqueta_1.Text = "Multi Speed Filter"
        Me._lblEtiqueta_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbViewSpeed
        '
        Me.cmbViewSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.cmbViewSpeed.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbViewSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbViewSpeed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbViewSpeed.Items.AddRange(New Object() {"(All)"})
        Me.cmbViewSpeed.Location = New System.Drawing.Point(416, 24)
        Me.cmbViewSpeed.Name = "cmbViewSpeed"
        Me.cmbViewSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbViewSpeed.Size = New System.Drawing.Size(110, 21)
        Me.cmbViewSpeed.TabIndex = 37
        '
        'cmdUsers
        '
        Me.cmdUsers.Image = My.Resources.Resources.multi_user
        Me.cmdUsers.Location = New System.Drawing.Point(374, 8)
        Me.cmdUsers.Name = "cmdUsers"
        Me.cmdUsers.Size = New System.Drawing.Size(36, 36)
        Me.cmdUsers.TabIndex = 28
        Me.cmdUsers.UseVisualStyleBackColor = True
        Me.cmdUsers.Visible = False
        '
        'chkPFVAvg
        '
        Me.chkPFVAvg.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkPFVAvg.Location = New System.Drawing.Point(269, 7)
        Me.chkPFVAvg.Name = "chkPFVAvg"
        Me.chkPFVAvg.Size = New System.Drawing.Size(74, 36)
        Me.chkPFVAvg.TabIndex = 30
        Me.chkPFVAvg.Text = "PFVAvg"
        Me.chkPFVAvg.UseVisualStyleBackColor = True
        Me.chkPFVAvg.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 339)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1277, 6)
        Me.Splitter1.TabIndex = 23
        Me.Splitter1.TabStop = False
        '
        'estado
        '
        Me.estado.Location = New System.Drawing.Point(0, 427)
        Me.estado.Name = "estado"
        Me.estado.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4, Me.StatusBarPanel5, Me.StatusBarPanel6})
        Me.estado.ShowPanels = True
        Me.estado.Size = New System.Drawing.Size(1277, 22)
        Me.estado.TabIndex = 27
        Me.estado.Text = "StatusBar1"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Width = 200
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel4.Name = "StatusBarPanel4"
        Me.StatusBarPanel4.Width = 860
        '
        'StatusBarPanel5
        '
        Me.StatusBarPanel5.Icon = CType(resources.GetObject("StatusBarPanel5.Icon"), System.Drawing.Icon)
        Me.StatusBarPanel5.MinWidth = 0
        Me.StatusBarPanel5.Name = "StatusBarPanel5"
        Me.StatusBarPanel5.Text = "StatusBarPanel5"
        Me.StatusBarPanel5.Width = 0
        '
        'StatusBarPanel6
        '
        Me.StatusBarPanel6.Icon = CType(resources.GetObject("StatusBarPanel6.Icon"), System.Drawing.Icon)
        Me.StatusBarPanel6.MinWidth = 0
        Me.StatusBarPanel6.Name = "StatusBarPanel6"
        Me.StatusBarPanel6.Text = "StatusBarPanel6"
        Me.StatusBarPanel6.Width = 0
        '
        'mnArchivo
        '
        Me.mnArchivo.Index = 0
        Me.mnArchivo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnNuevo, Me.mnAbrir, Me.mnRecent, Me.mnDir, Me.mnGuardarComo, Me.mnExportTestExcel, Me.mnExportAllExcel, Me.mnExportSpeed, Me.mnImportExcel, Me.mnu0, Me.mnPreview, Me.mnImprimir, Me.mnu1, Me.mnSalir})
        Me.mnArchivo.Tag = "22"
        Me.mnArchivo.Text = "&File"
        '
        'mnNuevo
        '
        Me.mnNuevo.Index = 0
        Me.mnNuevo.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnNuevo.Tag = "23"
        Me.mnNuevo.Text = "&Remove All"
        '
        'mnAbrir
        '
        Me.mnAbrir.Index = 1
        Me.mnAbrir.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnAbrir.Tag = "24"
        Me.mnAbrir.Text = "&Open"
        '
        'mnRecent
        '
        Me.mnRecent.Index = 2
        Me.mnRecent.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnRecentFiles})
        Me.mnRecent.Tag = "241"
        Me.mnRecent.Text = "Recent Files"
        '
        'mnRecentFiles
        '
        Me.mnRecentFiles.Index = 0
        Me.mnRecentFiles.Text = "file0"
        '
        'mnDir
        '
        Me.mnDir.Index = 3
        Me.mnDir.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnDir.Tag = "25"
        Me.mnDir.Text = "&Change dir"
        '
        'mnGuardarComo
        '
        Me.mnGuardarComo.Index = 4
        Me.mnGuardarComo.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnGuardarComo.Tag = "26"
        Me.mnGuardarComo.Text = "&Save as"
        '
        'mnExportTestExcel
        '
        Me.mnExportTestExcel.Index = 5
        Me.mnExportTestExcel.Tag = "155"
        Me.mnExportTestExcel.Text = "&Export Test to Excel"
        '
        'mnExportAllExcel
        '
        Me.mnExportAllExcel.Index = 6
        Me.mnExportAllExcel.Text = "Export All to Excel"
        '
        'mnExportSpeed
        '
        Me.mnExportSpeed.Index = 7
        Me.mnExportSpeed.Tag = "156"
        Me.mnExportSpeed.Text = "Export Speed Report"
        '
        'mnImportExcel
        '
        Me.mnImportExcel.Index = 8
        Me.mnImportExcel.Text = "&Import from CSV"
        '
        'mnu0
        '
        Me.mnu0.Index = 9
        Me.mnu0.Text = "-"
        '
        'mnPreview
        '
        Me.mnPreview.Index = 10
        Me.mnPreview.Shortcut = System.Windows.Forms.Shortcut.F11
        Me.mnPreview.Tag = "28"
        Me.mnPreview.Text = "P&review"
        '
        'mnImprimir
        '
        Me.mnImprimir.Index = 11
        Me.mnImprimir.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mnImprimir.Tag = "29"
        Me.mnImprimir.Text = "&Print"
        '
        'mnu1
        '
        Me.mnu1.Index = 12
        Me.mnu1.Text = "-"
        '
        'mnSalir
        '
        Me.mnSalir.Index = 13
        Me.mnSalir.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.mnSalir.Tag = "30"
        Me.mnSalir.Text = "&Exit"
        '
        'mnEnsayo
        '
        Me.mnEnsayo.Index = 1
        Me.mnEnsayo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnRun, Me.mnQuitar, Me.mnBorrar, Me.MenuItem1, Me.mnGlitchFilter})
        Me.mnEnsayo.Text = "&Test"
        '
        'mnRun
        '
        Me.mnRun.Index = 0
        Me.mnRun.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnRun.Text = "&Run"
        '
        'mnQuitar
        '
        Me.mnQuitar.Index = 1
        Me.mnQuitar.Text = "R&emove"
        '
        'mnBorrar
        '
        Me.mnBorrar.Index = 2
        Me.mnBorrar.Text = "&Delete"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'mnGlitchFilter
        '
        Me.mnGlitchFilter.Index = 4
        Me.mnGlitchFilter.Tag = "223"
        Me.mnGlitchFilter.Text = "Glitch &Filter"
        '
        'mnMultiColor
        '
        Me.mnMultiColor.Index = 2
        Me.mnMultiColor.Tag = "222"
        Me.mnMultiColor.Text = "Multi colour for multi-speed"
        '
        'mnOpciones
        '
        Me.mnOpciones.Index = 2
        Me.mnOpciones.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnAuto, Me.MenuItem2, Me.mnMultiColor, Me.MenuItem4, Me.mnConfiguracion, Me.mnLoadCell})
        Me.mnOpciones.Tag = "42"
        Me.mnOpciones.Text = "&Options"
        '
        'mnAuto
        '
        Me.mnAuto.Index = 0
        Me.mnAuto.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.mnAuto.Tag = "224"
        Me.mnAuto.Text = "COM &Auto"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'mnConfiguracion
        '
        Me.mnConfiguracion.Index = 4
        Me.mnConfiguracion.Tag = "47"
        Me.mnConfiguracion.Text = "Configuration"
        '
        'mnLoadCell
        '
        Me.mnLoadCell.Index = 5
        Me.mnLoadCell.Tag = "137"
        Me.mnLoadCell.Text = "Load Cell Wizard"
        '
        'mnAyuda
        '
        Me.mnAyuda.Index = 3
        Me.mnAyuda.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnAcerca, Me.mnPass})
        Me.mnAyuda.Tag = "54"
        Me.mnAyuda.Text = "&Help"
        '
        'mnAcerca
        '
        Me.mnAcerca.Index = 0
        Me.mnAcerca.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        Me.mnAcerca.Tag = "55"
        Me.mnAcerca.Text = "&About..."
        '
        'mnPass
        '
        Me.mnPass.Index = 1
        Me.mnPass.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.mnPass.Tag = "171"
        Me.mnPass.Text = "Change user..."
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnArchivo, Me.mnEnsayo, Me.mnOpciones, Me.mnAyuda})
        '
        'popup
        '
        Me.popup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.pmRemove, Me.pmDelete, Me.pmSeparator, Me.pmSpring})
        '
        'pmRemove
        '
        Me.pmRemove.Index = 0
        Me.pmRemove.Text = "Remove"
        '
        'pmDelete
        '
        Me.pmDelete.Index = 1
        Me.pmDelete.Text = "Delete"
        '
        'pmSeparator
        '
        Me.pmSeparator.Index = 2
        Me.pmSeparator.Text = "-"
        '
        'pmSpring
        '
        Me.pmSpring.Index = 3
        Me.pmSpring.Text = "Set From Last Spring Data"
        '
        'grd
        '
        Me.grd.AllowUserToAddRows = False
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grd.Location = New System.Drawing.Point(0, 345)
        Me.grd.Name = "grd"
        Me.grd.ShowRowErrors = False
        Me.grd.Size = New System.Drawing.Size(1277, 82)
        Me.grd.TabIndex = 0
        '
        'popup2
        '
        Me.popup2.Name = "popup2"
        Me.popup2.Size = New System.Drawing.Size(61, 4)
        '
        'tmrTCP
        '
        Me.tmrTCP.Interval = 40
        '
        'tmrReadCommData
        '
        Me.tmrReadCommData.Interval = 40
        '
        'graph
        '
        Me.graph.BackColor = System.Drawing.SystemColors.ControlText
        Me.graph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.graph.Cursor = System.Windows.Forms.Cursors.Default
        Me.graph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.graph.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.graph.Location = New System.Drawing.Point(0, 48)
        Me.graph.Name = "graph"
        Me.graph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.graph.Size = New System.Drawing.Size(1277, 200)
        Me.graph.TabIndex = 25
        Me.graph.TabStop = False
        '
        'picLineV
        '
        Me.picLineV.BackColor = System.Drawing.Color.Fuchsia
        Me.picLineV.Location = New System.Drawing.Point(220, 81)
        Me.picLineV.Name = "picLineV"
        Me.picLineV.Size = New System.Drawing.Size(2, 150)
        Me.picLineV.TabIndex = 45
        Me.picLineV.TabStop = False
        Me.picLineV.Visible = False
        '
        'picLineH
        '
        Me.picLineH.BackColor = System.Drawing.Color.Blue
        Me.picLineH.Location = New System.Drawing.Point(90, 90)
        Me.picLineH.Name = "picLineH"
        Me.picLineH.Size = New System.Drawing.Size(20, 2)
        Me.picLineH.TabIndex = 46
        Me.picLineH.TabStop = False
        Me.picLineH.Visible = False
        '
        'txtLabel
        '
        Me.txtLabel.BackColor = System.Drawing.Color.Fuchsia
        Me.txtLabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLabel.Location = New System.Drawing.Point(275, 131)
        Me.txtLabel.Multiline = True
        Me.txtLabel.Name = "txtLabel"
        Me.txtLabel.Size = New System.Drawing.Size(73, 65)
        Me.txtLabel.TabIndex = 47
        Me.txtLabel.Visible = False
        '
        'picLineH2
        '
        Me.picLineH2.BackColor = System.Drawing.Color.Red
        Me.picLineH2.Location = New System.Drawing.Point(209, 216)
        Me.picLineH2.Name = "picLineH2"
        Me.picLineH2.Size = New System.Drawing.Size(20, 2)
        Me.picLineH2.TabIndex = 48
        Me.picLineH2.TabStop = False
        Me.picLineH2.Visible = False
        '
        'graph2
        '
        Me.graph2.BackColor = System.Drawing.SystemColors.ControlText
        Me.graph2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.graph2.Cursor = System.Windows.Forms.Cursors.Default
        Me.graph2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.graph2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.graph2.Location = New System.Drawing.Point(0, 254)
        Me.graph2.Name = "graph2"
        Me.graph2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.graph2.Size = New System.Drawing.Size(1277, 85)
        Me.graph2.TabIndex = 49
        Me.graph2.TabStop = False
        Me.graph2.Visible = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 248)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(1277, 6)
        Me.Splitter2.TabIndex = 50
        Me.Splitter2.TabStop = False
        Me.Splitter2.Visible = False
        '
        'pgb
        '
        Me.pgb.BackColor = System.Drawing.Color.DarkGreen
        Me.pgb.ForeColor = System.Drawing.Color.Lime
        Me.pgb.Location = New System.Drawing.Point(463, 371)
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(307, 56)
        Me.pgb.TabIndex = 51
        Me.pgb.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1277, 449)
        Me.Controls.Add(Me.pgb)
        Me.Controls.Add(Me.txtLabel)
        Me.Controls.Add(Me.picLineH2)
        Me.Controls.Add(Me.picLineH)
        Me.Controls.Add(Me.picLineV)
        Me.Controls.Add(Me.graph)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.graph2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.estado)
        Me.Controls.Add(Me.fraBotones)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 3)
        Me.Menu = Me.MainMenu
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SHOCK ANALYZER V2.1"
        Me.fraX.ResumeLayout(False)
        Me.fraBotones.ResumeLayout(False)
        Me.fraRight.ResumeLayout(False)
        Me.fraRight.PerformLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.graph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLineV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLineH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLineH2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.graph2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
