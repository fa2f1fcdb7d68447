' Runs the main window of a test-analysis program. At start-up it loads settings, language
' strings, the serial link and the test grid. After that it routes menu items, toolbar buttons,
' keys, grid events and mouse drags to shared routines that load, edit, save, export, filter and
' draw tests. The grid holds one row per test, and row i is item i + 1 of cTests; most handlers
' set the shared current_test to a row index and call GetTest before working on the shared at.
' While cargando is True, change handlers skip their work. Two timers poll the serial link: one
' drains incoming data, the other refreshes the connection icon and retries the port.
Option Strict Off
Option Explicit On
Imports System.ComponentModel

Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Dim simulate As Boolean
    ''' <summary>
    ''' Set when a grid edit changes a test value. grd_CellValidated reads it to decide whether to
    ''' recalculate, redraw and mark the row changed. grd_CellEnter clears it except in the comments
    ''' column.
    ''' </summary>
    Dim cambios As Boolean
    ''' <summary>
    ''' Number of tmrRun ticks without a connection before tmrRun_Tick reopens the port. The
    ''' countdown returns to this value on any tick where the link is up.
    ''' </summary>
    Const RECONNECT_CONSTANT As Integer = 3

    ''' <summary>
    ''' Row last hit by a mouse release on the grid, set from CellMouseUp or from the right-click
    ''' hit test. A negative value means a header was hit.
    ''' </summary>
    Dim grd_rowindex As Integer
    ''' <summary>
    ''' Default instance returned by DefInstance, so other code can reach the window as
    ''' frmMain.DefInstance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMain
    ''' <summary>
    ''' True only while DefInstance is constructing the form, so the constructor takes that new form
    ''' as the default.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' While True, key, change and grid handlers return at once. It is raised during Load and while
    ''' LoadSpeedCombo sets the combo selection from code.
    ''' </summary>
    Public cargando As Boolean
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' The first form becomes the default instance in two cases: DefInstance builds it, or its type
    ''' declares the program entry point. Any later form is an ordinary window. An exception from
    ''' the entry-point check is swallowed, and the form then just stays unregistered.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' Returns the default instance. A new form is built when none exists or the stored one was
    ''' disposed, for example after the window was closed. The setter stores any value without
    ''' checks.
    ''' </summary>
    Public Shared Property DefInstance() As frmMain
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' Raising the flag around New makes the constructor register the new form even
                ' when it is not the start-up type.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmMain
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmMain)
            m_vb6FormDefInstance = Value
        End Set
    End Property


    ''' <summary>
    ''' Start-up runs in a fixed order: settings first, then language and control texts, then the
    ''' port and grid, then user rights. Only after cargando is lowered do the command-line test,
    ''' zoom, drawing, speed combo and recent-file list follow.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ChDir(CurDir)
        ' The start-up folder is stored in the shared appdir before any of the loading calls below
        ' run.
        appdir = Application.StartupPath

        COMM_Init()

        Me.mnImportExcel.Visible = False


        ' DateAndTime.Timer counts seconds since midnight, so at 10:00:00 this holds 36001, one
        ' second ahead.
        ultimo_ensayo = DateAndTime.Timer + 1

        ' Keeps the handlers of checkboxes, combos and grid cells that the loading calls change
        ' from redrawing or switching modes while the form is still incomplete.
        Me.cargando = True
        RegistraExtension()

        ' Configuration is read first, then the language table. After that come CambiarIdioma and
        ' the tooltip and menu texts, which read msg, and then the scale constants.
        Call CargarINIspeed_data()
        Call LoadConfig()
        Call CargarIdioma()

        CambiarIdioma(Me)
        Call ConstantesEscalas()

        Call ChangeDir(save_path)

        Call ButtonsLanguage()

        Call LoadWindow(Me)

        ' Messages are allowed here (nomsg False), unlike the silent retries from tmrRun_Tick.
        Call OpenPort(puerto, False)

        ECOMMS_Init()
        ' The grid columns must exist before any test, including one from the command line, is
        ' added as a row.
        Call LoadGrid()

        Call LoadButtonsLanguage()


        ' With passwords on, the session starts at level 0; otherwise it starts at level 2, which
        ' UpdateMenusAfterPasswordChange maps to every control enabled.
        If passEnabled Then user = 0 Else user = 2
        UpdateMenusAfterPasswordChange()

        ' Lowered before the command-line load, so grid and drawing handlers work normally for
        ' that test.
        Me.cargando = False


        ' Double quotes are stripped from the argument, so "my run.shkx" with quotes is loaded as
        ' my run.shkx.
        If Command() <> "" Then
            doc_LoadTest(Replace(Command(), Chr(34), ""))
        End If

        Reset_Zoom()
        ReDrawAll()
        LoadSpeedCombo()
        LoadRecentFiles()



    End Sub
    ''' <summary>
    ''' Sets the toolbar tooltips from msg. mnConfiguracion_Click calls it again, so a language
    ''' change reaches the buttons.
    ''' </summary>
    Private Sub ButtonsLanguage()

        ToolTip1.SetToolTip(Me.cmdMenu_0, msg(23))
        ToolTip1.SetToolTip(Me.cmdMenu_1, msg(24))
        ToolTip1.SetToolTip(Me.cmdMenu_2, msg(26))
        ToolTip1.SetToolTip(Me.cmdMenu_3, msg(25))
        ToolTip1.SetToolTip(Me.cmdMenu_4, msg(34))
        ToolTip1.SetToolTip(Me.cmdMenu_5, msg(44))
        ToolTip1.SetToolTip(Me.cmdMenu_6, msg(45))
        ToolTip1.SetToolTip(Me.cmdConf, msg(47))
        ToolTip1.SetToolTip(Me.cmdLoadCell, msg(114))
        ToolTip1.SetToolTip(Me.cmdMenu_9, msg(55))
    End Sub
    ''' <summary>
    ''' Sets menu captions and the tooltips of the graph mode options and checkboxes from msg, then
    ''' locks the grid's column order and sorting. Load calls it after LoadGrid has created the
    ''' columns.
    ''' </summary>
    Private Sub LoadButtonsLanguage()

        Me.mnArchivo.Text = msg(22)
        Me.mnNuevo.Text = msg(23)
        Me.mnAbrir.Text = msg(24)
        Me.mnDir.Text = msg(25)
        Me.mnGuardarComo.Text = msg(26)
        Me.mnExportTestExcel.Text = msg(155)
        Me.mnExportAllExcel.Text = msg(226)
        Me.mnExportSpeed.Text = msg(156)
        Me.mnPreview.Text = msg(28)
        Me.mnImprimir.Text = msg(29)
        Me.mnSalir.Text = msg(30)
        Me.mnEnsayo.Text = msg(31)
        Me.mnRun.Text = msg(34)
        Me.mnQuitar.Text = msg(2)
        Me.mnBorrar.Text = msg(41)
        Me.mnGlitchFilter.Text = msg(223)
        Me.mnOpciones.Text = msg(42)
        Me.mnAuto.Text = msg(224)
        Me.mnMultiColor.Text = msg(222)
        Me.mnConfiguracion.Text = msg(47)
        Me.mnLoadCell.Text = msg(137)
        Me.mnAyuda.Text = msg(54)
        Me.mnAcerca.Text = msg(55)
        Me.mnPass.Text = msg(171)

        ToolTip1.SetToolTip(Me.optX_FP, msg(101))
        ToolTip1.SetToolTip(Me.optX_FVP, msg(103))
        ToolTip1.SetToolTip(Me.optX_FV, msg(104))
        ToolTip1.SetToolTip(Me.optX_FVT, msg(106))
        ToolTip1.SetToolTip(Me.optX_FPT, msg(105))

        ToolTip1.SetToolTip(Me.chkAverage, msg(150))
        ToolTip1.SetToolTip(Me.chkAverageLoops, msg(154))
        ToolTip1.SetToolTip(Me.chkWidth, msg(151))
        ToolTip1.SetToolTip(Me.chkThermocouple, msg(152))
        ToolTip1.SetToolTip(Me.chkSpring, msg(153))


        ' Handlers take row i as item i + 1 of cTests, so header clicks must not sort the rows and
        ' reorder them away from the collection.
        grd.AllowUserToOrderColumns = False
        For i As Int32 = 0 To (grd.Columns.Count - 1)

            grd.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

        Next

    End Sub
    ''' <summary>
    ''' StopMachine runs while the serial link is still open, and the connection is closed before
    ''' window and configuration are saved. Cancel at the question whether to save a changed test
    ''' keeps the program open.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Call PararLaMaquina()

        Call RemoveAll()
        ' A test still listed after RemoveAll is what cancels the close. This happens before the
        ' connection, window layout or settings are touched.
        If total_tests > 0 Then eventArgs.Cancel = True : Exit Sub
        Call COMM_Close_Connection()


        Call SaveWindow(Me)

        Call SaveConfig()

        ECOMM_Save_Config()


    End Sub
    ''' <summary>
    ''' Runs only after Closing was not cancelled. The machine is stopped again and data transfer is
    ''' halted.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        Call PararLaMaquina()

        Call StopDataTransfer()

    End Sub
    Public Sub mnAcerca_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnAcerca.Click
        frmAcerca.DefInstance.ShowDialog()

    End Sub
    ''' <summary>
    ''' Deletes the current row's test file from disk after a Yes, then removes the test from the
    ''' list. The Delete key in the grid and the popup item also come here.
    ''' </summary>
    Public Sub mnBorrar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnBorrar.Click

        If total_tests = 0 Then Exit Sub

        current_test = Me.grd.CurrentRow.Index

        Dim nombre As String = grd.Item("name", current_test).Value

        ' %1 in the prompt is replaced by the test name from the row's name cell.
        Dim m As String = Replace(msg(49), "%1", nombre)

        If MsgBox(m, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        On Error Resume Next

        ' The file is the row's filename cell, its full path. A missing file is ignored, and the
        ' test is still removed from the list.
        Kill(grd.Item("filename", current_test).Value)

        On Error GoTo 0


        ' Removal goes through mnQuitar_Click, so deleting the only test clears everything through
        ' mnNuevo_Click.
        Call mnQuitar_Click(Me.mnQuitar, New System.EventArgs())

    End Sub
    ''' <summary>
    ''' Saves the current test under a new path. The row's name cell gets the bare file name and its
    ''' filename cell gets the full path, which mnBorrar_Click later deletes.
    ''' </summary>
    Public Sub mnGuardarComo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnGuardarComo.Click
        Dim filename, path As String

        If cTests.Count = 0 Then Exit Sub

        Dim cdlg As New SaveFileDialog

        With cdlg
            current_test = Me.grd.CurrentRow.Index
            ' The dialog proposes the test's current name as the file name.
            .FileName = grd.CurrentRow.Cells("name").Value

            .DefaultExt = "*.shkx"
            .Title = msg(26)
            .Filter = msg(40)
            ' Any error raised by the dialog ends the save without changes.
            On Error Resume Next

            If .ShowDialog() = DialogResult.Cancel Then Exit Sub
            If Err.Number <> 0 Then Exit Sub

            If .FileName = "" Then Exit Sub

            On Error GoTo 0

            path = ""

            filename = .FileName

            ' Once filename has passed through these calls, a trailing .shkx in any letter case is
            ' cut off: with run1.SHKX, Mid from position 5 for 5 characters gives .SHKX, and
            ' filename becomes run1.
            Call split_path_file(filename, path)

            Call GetExt(filename)

            If LCase(Mid(filename, Len(filename) - 4, 5)) = ".shkx" Then filename = Mid(filename, 1, Len(filename) - 5)



            ' The row cells are written before GetTest and SaveTestFile are called.
            grd.Item("name", current_test).Value = filename
            grd.Item("filename", current_test).Value = .FileName

            Call GetTest()
            at.old_full_filename = ""
            at.SaveTestFile()
        End With

    End Sub
    ''' <summary>
    ''' Removes the current row's test from the list without touching its file. When only one test
    ''' is left, it clears everything through mnNuevo_Click instead.
    ''' </summary>
    Public Sub mnQuitar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnQuitar.Click

        If total_tests = 0 Then Exit Sub
        If total_tests = 1 Then
            Call mnNuevo_Click(mnNuevo, New System.EventArgs())
            Exit Sub
        End If

        current_test = Me.grd.CurrentRow.Index

        Call GetTest()
        at.Remove_Test()

        ' The speed combo is rebuilt from the subtests of whatever at holds after the removal.
        LoadSpeedCombo()


    End Sub
    ''' <summary>
    ''' Recording runs while the configuration dialog is open. Afterwards, scales, saved settings,
    ''' language, grid columns and every test's grid row are refreshed, so unit and language changes
    ''' show at once.
    ''' </summary>
    Public Sub mnConfiguracion_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnConfiguracion.Click
        frmConfiguracion_ = New frmConfiguracion


        Call COMM_Start_Record()


        frmConfiguracion_.ShowDialog()
        frmConfiguracion_ = Nothing

        Call COMM_Stop_Record()


        Call SetDataScales()

        Call SaveConfig()

        Call CargarIdioma()
        CambiarIdioma(Me)
        Call ButtonsLanguage()
        Call ConstantesEscalas()

        Call LoadGrid()
        ReDrawAll()


        ' Walks every row, fetching item current_test + 1 because cTests is 1-based. The loop ends
        ' with current_test equal to total_tests and at set to Nothing, so until a row is entered
        ' again LoadSpeedCombo lists only All.
        current_test = 0
        Do While current_test < total_tests

            at = cTests.Item(current_test + 1)
            at.UpdateGrid()

            current_test = current_test + 1

        Loop
        at = Nothing

    End Sub
    ''' <summary>
    ''' Forwards to mnDir_Click, so the folder dialog opens whether the menu raises Popup or Click.
    ''' </summary>
    Public Sub mnDir_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnDir.Popup
        mnDir_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnDir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnDir.Click

        Dim result As DialogResult

        Dim cdlg As New FolderBrowserDialog

        With cdlg
            .SelectedPath = save_path
            result = .ShowDialog()

            ' On Cancel or Abort, save_path and the working folder stay as they were.
            If result = DialogResult.Cancel Or result = DialogResult.Abort Then Exit Sub

            save_path = .SelectedPath

            Call ChangeDir(save_path)


        End With

    End Sub
    ''' <summary>
    ''' Keyboard shortcuts for the window. All keys are ignored while the form is loading.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Me.cargando Then Exit Sub

        Select Case eventArgs.KeyCode

            Case System.Windows.Forms.Keys.F11
                mnPreview_Click(eventSender, eventArgs)

            Case System.Windows.Forms.Keys.F12
                mnImprimir_Click(eventSender, eventArgs)
            Case System.Windows.Forms.Keys.F9
                ' Simular el presos de LAP
                GetTest()

                If at Is Nothing Then Exit Sub

                ' Ctrl+F9 first resets test_processed, reapplies the filters and recomputes maxima
                ' and minima before the laps are dumped. Plain F9 only dumps the laps.
                If eventArgs.Control Then 'pulsado control

                    at.test_processed = 0
                    at.ApplyFiltersToTest()
                    at.AnalizeMaxMinTest() 'Establecer maximos y minimos

                End If
                at.DumpLaps()

                ReDrawAll()


            ' Keys.Next and Keys.Prior are Page Down and Page Up, so these two cases pair the
            ' numeric keypad keys, the page keys and the main plus and minus keys for zooming in
            ' and out.
            Case System.Windows.Forms.Keys.Add, System.Windows.Forms.Keys.Next, System.Windows.Forms.Keys.Oemplus
                zoom_mas()

            Case System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.Prior, System.Windows.Forms.Keys.OemMinus
                zoom_menos()

            Case System.Windows.Forms.Keys.F5
                Call mnRun_Click(Me.mnRun, New System.EventArgs())

            Case System.Windows.Forms.Keys.F7
                If at IsNot Nothing Then
                    at.FilterSpeed()
                    ReDrawAll()

                End If


            ' While a recording state is active, Escape ends the test. Otherwise it asks whether
            ' to close the program.
            Case System.Windows.Forms.Keys.Escape
                If status_record <> ST_REC.ST_NODATA Then

                    Call EndOfTest()

                Else

                    If MsgBox(msg(50), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "ShockAnalyzer21") = MsgBoxResult.Yes Then Close()

                End If
            Case System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Return
                ' Enter moves focus to the next control, as Tab would.
                SendKeys.Send(vbTab)
            Case System.Windows.Forms.Keys.Z
                ' Ctrl+Z switches show_turn_marks between 0 and 1: 0 becomes 1, and 1 becomes 2,
                ' which is reset to 0. The graph is redrawn on every Z press, with or without
                ' Ctrl.
                If eventArgs.Control Then
                    show_turn_marks = show_turn_marks + 1
                    If show_turn_marks > 1 Then show_turn_marks = 0

                End If
                Call ReDrawAll()

            Case System.Windows.Forms.Keys.A
                If eventArgs.Control AndAlso eventArgs.Shift Then
                    do_not_hide_ends = Not do_not_hide_ends
                    Call ReDrawAll()

                End If
            Case System.Windows.Forms.Keys.M
                ' Ctrl+M sets test_delay to 0 from any positive value, and to 0.006 otherwise.
                If eventArgs.Control Then
                    If test_delay > 0 Then
                        test_delay = 0
                    Else
                        test_delay = 0.006
                    End If
                    ReDrawAll()

                End If


        End Select

    End Sub
    Public Sub mnRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnRun.Click
        Call BotonPulsado()
    End Sub
    Private Sub mnGuardar_Click()

        at.SaveTestFile()
    End Sub
    Public Sub mnImprimir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnImprimir.Click

        Dim fg As New frmImpresora
        Call fg.imprimir()


        fg = Nothing
    End Sub
    ''' <summary>
    ''' Loads one or more test files chosen in a dialog, showing a progress bar centred on the graph
    ''' while doc_LoadGroup runs. The speed combo is cleared first, and DoEvents lets that change be
    ''' handled before the dialog opens.
    ''' </summary>
    Public Sub mnAbrir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnAbrir.Click

        Dim cdlg As New OpenFileDialog
        cmbViewSpeed.SelectedIndex = -1
        System.Windows.Forms.Application.DoEvents()


        With cdlg

            .FileName = ""
            .DefaultExt = "*.shkx"
            .Title = msg(56)
            .Filter = msg(40)
            .Multiselect = True

            ' An error from the dialog jumps to L0 and loads nothing.
            On Error GoTo L0
            .ShowDialog()
            On Error GoTo 0

            ' FileName was emptied before the dialog, so it stays empty on Cancel and nothing is
            ' loaded.
            If .FileName = "" Then Exit Sub


            ' Centres the bar: with a graph 800 wide and a bar 200 wide, Left becomes 300.
            pgb.Left = (graph.Width - pgb.Width) / 2
            pgb.Top = (graph.Height - pgb.Height) / 2
            pgb.Visible = True

            doc_LoadGroup(.FileNames)

            pgb.Visible = False
        End With
L0:
    End Sub
    Public Sub mnNuevo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnNuevo.Click

        Call RemoveAll()

    End Sub
    ''' <summary>
    ''' The preview dialog is built again as long as the closed one left reloadme True. The graph is
    ''' redrawn once the loop ends.
    ''' </summary>
    Public Sub mnPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnPreview.Click
        Dim fg As frmImpresora
        Dim reload As Boolean
        Do
            fg = New frmImpresora
            fg.ShowDialog()
            reload = fg.reloadme

            fg = Nothing
        Loop While reload
        ReDrawAll()

    End Sub
    Public Sub mnSalir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnSalir.Click
        Close()
    End Sub
    ''' <summary>
    ''' Panel 3 of the status bar shows the connection state by copying the icon of panel 4 when
    ''' activado is 1 and the icon of panel 5 for any other value. Turning tmrRun off and on
    ''' restarts its interval.
    ''' </summary>
    Public Sub UpdateConnectionImg(ByRef activado As Short)
        If activado = 1 Then
            estado.Panels(3).Icon = estado.Panels(4).Icon
            estado.Panels(3).Text = msg(61)
            tmrRun.Enabled = False

            tmrRun.Enabled = True
        Else
            estado.Panels(3).Icon = estado.Panels(5).Icon
            estado.Panels(3).Text = msg(62)

        End If

    End Sub
    ''' <summary>
    ''' The name frmConfiguracion and frmAuto call to open a port.
    ''' </summary>
    Public Function AbrirPuerto(ByRef p As Short, Optional ByVal nomsg As Boolean = False) As Boolean
        Return OpenPort(p, nomsg)
    End Function
    Private Sub graph_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles graph.DoubleClick
        ReDrawAll()
    End Sub
    Private Sub cmdMenu_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_0.Click
        Call mnNuevo_Click(mnNuevo, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_1.Click
        Call mnAbrir_Click(mnAbrir, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_2.Click
        Call mnGuardarComo_Click(mnGuardarComo, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_3.Click
        Call mnDir_Click(mnDir, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_4.Click
        Call mnRun_Click(mnRun, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_5.Click
        Call mnPreview_Click(mnPreview, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_6.Click
        Call mnImprimir_Click(mnImprimir, New System.EventArgs())
    End Sub
    Private Sub cmdConf_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConf.Click
        Call mnConfiguracion_Click(mnConfiguracion, New System.EventArgs())
    End Sub
    Private Sub cmdLoadCell_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadCell.Click

        Dim fg As New frmLoadCell
        fg.ShowDialog()
        SetDataScales()

    End Sub
    Private Sub cmdMenu_9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_9.Click
        Call mnAcerca_Click(mnAcerca, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Updates the connection icon, retries the port while the link is down, and sends a byte on
    ''' each tick while a recording state is active.
    ''' </summary>
    Private Sub tmrRun_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrRun.Tick

        UpdateConnectionImg(conectado)

        ' Static, so the countdown persists across ticks. Starting at 3, disconnected ticks bring
        ' it to 2, 1 and 0, and at 0 the port is reopened silently. It then stays at 0, with no
        ' further retry, until a connected tick sets it back to 3.
        Static reconnect As Integer = RECONNECT_CONSTANT

        If COMM_Is_Connected() = 0 Then
            If reconnect Then
                reconnect = reconnect - 1
                If reconnect = 0 Then Call OpenPort(puerto, True)

            End If
        Else

            reconnect = RECONNECT_CONSTANT

        End If

        ' COMM_OutputB is sent only while status_record differs from ST_NODATA. eco is cleared on
        ' every tick.
        If status_record <> ST_REC.ST_NODATA Then COMM_OutputB(82)
        eco = False

    End Sub
    ''' <summary>
    ''' Sets modo from the checked graph mode option and redraws. It returns while the form is not
    ''' yet visible, which covers the option changes made during Load. The PFV mode also unchecks
    ''' the width option and disables the speed combo.
    ''' </summary>
    Private Sub optX_Click()
        If Not Me.Visible Then Exit Sub
        If optX_FP.Checked Then modo = mode.FP
        If optX_FPT.Checked Then modo = mode.FPT
        If optX_FV.Checked Then modo = mode.FV
        If optX_FVP.Checked Then modo = mode.FVP
        If optX_FVT.Checked Then modo = mode.FVT
        If optX_PFV.Checked Then
            modo = mode.PFV
            Me.chkWidth.Checked = False

        End If


        cmbViewSpeed.Enabled = Not optX_PFV.Checked

        Call ReDrawAll()

        Call cmbViewSpeed.Focus()

    End Sub

    Private Sub optX_FP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optX_FP.Click
        Call optX_Click()
    End Sub
    Private Sub optX_FVA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call optX_Click()
    End Sub
    Private Sub optX_FVP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optX_FVP.Click
        Call optX_Click()
    End Sub
    Private Sub optX_FVT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optX_FVT.Click
        Call optX_Click()
    End Sub
    Private Sub optX_FPT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optX_FPT.Click
        Call optX_Click()
    End Sub
    ''' <summary>
    ''' Unchecking chkAverage raises its CheckedChanged handler. Outside loading, that handler
    ''' updates Average and calls optX_Click itself, so the graph may be redrawn twice here.
    ''' </summary>
    Private Sub optX_FV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optX_FV.Click
        Me.chkAverage.Checked = False
        Call optX_Click()
    End Sub
    Private Sub optX_PFV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optX_PFV.Click
        Call optX_Click()
    End Sub

    ''' <summary>
    ''' Toggles the check mark of a port menu item. A checked item opens port index; an unchecked
    ''' one calls OpenPort with 0. Nothing happens while loading.
    ''' </summary>
    Public Sub mnCom_Click(ByVal m As System.Windows.Forms.MenuItem, ByVal index As Integer)

        If Me.cargando Then Exit Sub

        m.Checked = Not m.Checked

        If m.Checked Then
            OpenPort(index, False)
        Else
            OpenPort(0, False)

        End If
    End Sub
    Private Sub grd_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles grd.CellValidating


    End Sub
    ''' <summary>
    ''' The Delete key removes the current test and deletes its file after confirmation, through
    ''' mnBorrar_Click.
    ''' </summary>
    Private Sub grd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                Call mnBorrar_Click(Me.mnBorrar, New System.EventArgs())

        End Select
    End Sub

    ''' <summary>
    ''' Popup removal of the row picked by the last right-click. Unlike mnQuitar_Click, it has no
    ''' special case for a single test.
    ''' </summary>
    Private Sub pmRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pmRemove.Click

        current_test = grd.CurrentRow.Index

        Call GetTest()
        at.Remove_Test()
        LoadSpeedCombo()
    End Sub

    Private Sub pmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pmDelete.Click
        Call mnBorrar_Click(Me.mnBorrar, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Copies the latest spring offset and slope into the test picked by the right-click. The grid
    ''' shows them converted to user units, and the row is marked changed.
    ''' </summary>
    Private Sub pmSpring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pmSpring.Click

        Call GetTest()
        at.spring_offset = latest_spring_offset
        at.spring_slope = latest_spring_slope

        Me.grd.Rows(current_test).Cells("spring_offset").Value = Str(ToUserUnits(latest_spring_offset, UT.FORCE))
        Me.grd.Rows(current_test).Cells("spring_slope").Value = Str(ToUserUnits(latest_spring_slope, UT.SLOPE))

        ReDrawAll()
        at.SetChanged(current_test, "*")
    End Sub

    Private Sub grd_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The dialog is kept in the shared fauto while it is open and cleared when it closes.
    ''' </summary>
    Private Sub mnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAuto.Click
        fauto = New frmAuto
        fauto.ShowDialog()
        fauto = Nothing
    End Sub



    ''' <summary>
    ''' Set by graph_MouseDown; graph_MouseUp pans the view only when it is True.
    ''' </summary>
    Public moviendo As Boolean = False
    ''' <summary>
    ''' Pixel position where the mouse was pressed on the graph; graph_MouseUp measures the drag
    ''' from it.
    ''' </summary>
    Dim originY, originX As Integer

    Private Sub graph_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles graph.MouseDown

        originX = e.X : originY = e.Y
        moviendo = True
        graph.Cursor = Cursors.NoMoveVert


    End Sub
    ''' <summary>
    ''' The vertical cursor line follows the mouse when tests are loaded, and is hidden when none
    ''' are.
    ''' </summary>
    Private Sub graph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles graph.MouseMove


        If total_tests = 0 Then

            HideCursor()


        Else

            picLineV.Visible = True
            Call DrawCursor(e.X)

        End If


    End Sub
    ''' <summary>
    ''' Pans the graph by the drag distance. With scaleX 50, a drag of 100 pixels to the left moves
    ''' offsetx from 0 to -2. offsetx is kept between -MaxSecT + 1 and 0, so with MaxSecT 10 it
    ''' stays within -9 and 0, and a rightward drag from 0 stays at 0. offsety is not limited.
    ''' </summary>
    Private Sub graph_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles graph.MouseUp
        Dim dx, dy As Int32

        dx = e.X - originX
        dy = e.Y - originY


        graph.Cursor = Cursors.Default
        If moviendo Then

            offsetx += dx / scaleX

            If offsetx < -MaxSecT + 1 Then offsetx = -MaxSecT + 1
            If offsetx > 0 Then offsetx = 0.0!


            offsety += dy / (scale_cell)


            Call ReDrawAll()

        End If

    End Sub


    Private Sub mnLoadCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnLoadCell.Click
        Dim fg As New frmLoadCell
        fg.ShowDialog()
        SetDataScales()
    End Sub

    ''' <summary>
    ''' Switches the layout at a width of 1080 pixels. A narrower window gets a 90-pixel button
    ''' frame with the right frame placed at (0, 40); a wider one gets a 48-pixel frame with the
    ''' right frame beside fraX. Both graph images are then dropped and redrawn, unless the window
    ''' is hidden or the graph has no size.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Not Me.Visible Then Exit Sub
        If graph.Width = 0 Or graph.Height = 0 Then Exit Sub


        If Me.Width < 1080 Then
            Me.fraBotones.Height = 90
            Me.fraRight.Location = New System.Drawing.Point(0, 40)

        Else
            Me.fraBotones.Height = 48
            Me.fraRight.Location = New System.Drawing.Point(Me.fraX.Location.X + Me.fraX.Width, 0)

        End If


        graph.Image = Nothing
        graph2.Image = Nothing


        Dim img As Image = Nothing
        Call DrawAll(img, -1)


    End Sub

    ''' <summary>
    ''' Average is updated even while loading; only the mode refresh and redraw are skipped.
    ''' </summary>
    Private Sub chkAverage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAverage.CheckedChanged
        Average = chkAverage.Checked
        If cargando Then Exit Sub

        Call optX_Click()
    End Sub
    Private Sub chkAverageLoops_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAverageLoops.CheckedChanged
        If cargando Then Exit Sub
        Call optX_Click()

    End Sub

    ''' <summary>
    ''' A click in the comments column opens the comments dialog; clicks on view_speed cells and on
    ''' headers do nothing. A comment is stored on one line with | for each line break, so the cell
    ''' text a|b opens as two lines and is written back as a|b.
    ''' </summary>
    Private Sub grd_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellClick


        If cargando Then Exit Sub

        If e.ColumnIndex > 0 AndAlso grd.Columns(e.ColumnIndex).Name = "view_speed" Then

        ElseIf e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then


        ElseIf grd.Columns(e.ColumnIndex).Name = "comments" Then

            Dim s As String = Replace(grd.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "|", vbLf) & ""

            frmComments.txtComments.Text = s
            If frmComments.ShowDialog() = DialogResult.OK Then
                ' A click on the current cell started the grid's own edit, whose old text would
                ' be written over the comment when it ends.
                grd.EndEdit()
                grd.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Replace(frmComments.txtComments.Text, vbLf, "|")
                cambios = True
                at.SetChanged(e.RowIndex, "*")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Entering a cell makes its row the current test and rebuilds the speed combo for it. cambios
    ''' is cleared except in the comments column, whose dialog sets it itself.
    ''' </summary>
    Private Sub grd_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellEnter

        If cargando Then Exit Sub

        If e.ColumnIndex < 0 Then Exit Sub

        current_test = e.RowIndex

        If grd.Columns(e.ColumnIndex).Name <> "comments" Then

            cambios = False

        End If
        Call GetTest()

        LoadSpeedCombo()

    End Sub

    ''' <summary>
    ''' Handles clicks on the view checkbox. EndEdit commits the new check state before
    ''' doc_IsVisible and the redraw read it, and the current test moves to the row only when that
    ''' row is visible.
    ''' </summary>
    Private Sub grd_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grd.CellMouseUp
        If cargando Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        ' The row last released; a header's (negative) row goes no further.
        grd_rowindex = e.RowIndex
        If grd_rowindex < 0 Then Exit Sub

        If grd.Columns(e.ColumnIndex).Name <> "view" Then Exit Sub

        grd.EndEdit()
        If grd_rowindex < 0 Then Exit Sub
        If (doc_IsVisible(grd_rowindex)) Then
            current_test = e.RowIndex
        End If
        ReDrawAll()
        LoadSpeedCombo()

    End Sub

    ' Mono raises CellValidated before an edit is committed, CellEndEdit after it.
    Private Sub grd_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellValidated, grd.CellEndEdit
        If cargando Then Exit Sub

        Dim cad, columna As String


        current_test = e.RowIndex
        Call GetTest()
        cad = grd.Item(e.ColumnIndex, e.RowIndex).Value
        ' Commas become points because Val reads only a point as the decimal mark: 12,5 becomes
        ' 12.5 instead of 12.
        cad = Replace(cad, ",", ".")

        columna = grd.Columns(e.ColumnIndex).Name

        Select Case columna

            Case "name"

                If Not at.CheckNameChanged(cad) Then Exit Sub
                cambios = True

            ' The value is converted to system units before the comparison, so an unchanged entry
            ' in user units does not count as a change.
            Case "spring_offset"
                'Works internally in the metric system
                cad = ToSystemUnits(Val(cad), UT.FORCE)

                If at.spring_offset <> cad Then 'conflicto chequeo doble
                    at.spring_offset = cad

                    cambios = True
                End If

            Case "spring_slope"
                'Works internally in the metric system

                cad = ToSystemUnits(Val(cad), UT.SLOPE)
                If at.spring_slope <> cad Then

                    at.spring_slope = cad

                    cambios = True
                End If
            ' Target speeds are compared as text. A change recomputes the PFV interpolation for
            ' both 0 and 1.
            Case "target_speeds"
                If at.target_speeds <> cad Then
                    at.target_speeds = cad
                    at.CalculateInterpolationPFV(0)
                    at.CalculateInterpolationPFV(1)
                    cambios = True
                End If
        End Select

        ' cambios may also have been set earlier, by CellValueChanged or by the comments dialog,
        ' not only by this edit. A rename uses the cell's own text, commas included, rather than
        ' cad.
        If cambios Then
            Call RecalculateAllSpringsComp()
            ReDrawAll()
            Call GetTest()

            If columna = "name" Then
                at.RenameTestName(grd.Item(e.ColumnIndex, e.RowIndex).Value)
            Else
                at.SetChanged(e.RowIndex, "*")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Any edit outside the header row and outside column 0, the view checkbox, marks the grid as
    ''' changed.
    ''' </summary>
    Private Sub grd_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellValueChanged
        If cargando Then Exit Sub
        If e.RowIndex < 0 Or e.ColumnIndex < 1 Then Exit Sub

        cambios = True

    End Sub
    ''' <summary>
    ''' A right-click on a row selects that test and shows the row menu. The spring item appears
    ''' only over the spring columns. A right-click on a header instead lists every column whose
    ''' width is above zero as a check item matching its visibility.
    ''' </summary>
    Private Sub grd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grd.MouseUp

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' The row under the mouse (Mono raises no CellMouseUp on a header): a header's is -1.
            Dim hit As DataGridView.HitTestInfo = Me.grd.HitTest(e.X, e.Y)
            grd_rowindex = hit.RowIndex
            If grd_rowindex >= 0 Then

                current_test = grd_rowindex


                If hit.ColumnIndex = grd.Columns("spring_offset").Index Or hit.ColumnIndex = grd.Columns("spring_slope").Index Then
                    Me.pmSeparator.Visible = True
                    Me.pmSpring.Visible = True

                Else
                    Me.pmSeparator.Visible = False
                    Me.pmSpring.Visible = False

                End If


                Me.popup.Show(Me.grd, e.Location)
            Else

                Me.popup2.Items.Clear()
                For Each column As DataGridViewColumn In Me.grd.Columns
                    If column.Width > 0 Then
                        Dim tssI As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
                        tssI.Name = column.Name
                        tssI.Text = column.HeaderText
                        tssI.CheckOnClick = True
                        tssI.Checked = column.Visible


                        Me.popup2.Items.Add(tssI)
                    End If
                Next
                Me.popup2.Show(Me.grd, e.Location)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each item carries its column's name, so clicking an item shows or hides that column.
    ''' </summary>
    Private Sub popup2_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles popup2.ItemClicked

        With Me.grd.Columns(e.ClickedItem.Name)
            If .Visible Then .Visible = False Else .Visible = True

        End With

    End Sub
    ''' <summary>
    ''' The test count is taken from the rows left after the user deleted one; the colours are then
    ''' reassigned.
    ''' </summary>
    Private Sub grd_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles grd.UserDeletedRow

        total_tests = grd.Rows.Count


        Call ReDrawAll()
        Call at.ChangeColours()
    End Sub
    ''' <summary>
    ''' The test is removed from cTests before its row goes, so row i stays matched to item i + 1.
    ''' </summary>
    Private Sub grd_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grd.UserDeletingRow

        current_test = e.Row.Index

        cTests.Remove(current_test + 1)
        LoadSpeedCombo()
    End Sub

    ''' <summary>
    ''' ajustar is updated even while loading; only the redraw is skipped.
    ''' </summary>
    Private Sub chkWidth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWidth.CheckedChanged
        ajustar = chkWidth.Checked : If cargando Then Exit Sub


        Call ReDrawAll()
    End Sub

    ''' <summary>
    ''' Moving the splitter reruns the resize layout and redraw.
    ''' </summary>
    Private Sub Splitter1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        Call frmMain_Resize(sender, e)
    End Sub

    Private Sub chkThermocouple_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkThermocouple.Click

        ReDrawAll()

    End Sub


    Private Sub chkSpring_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpring.CheckedChanged
        ReDrawAll()

    End Sub


    ''' <summary>
    ''' Exports the test in the current row to a CSV file at a chosen path. It stops when no test is
    ''' loaded or current_test is -1.
    ''' </summary>
    Private Sub mnExportTestExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExportTestExcel.Click
        If cTests.Count = 0 Or current_test = -1 Then Exit Sub

        Dim cdlg As New SaveFileDialog

        With cdlg

            current_test = grd.CurrentRow.Index
            .FileName = grd.CurrentRow.Cells("name").Value

            .DefaultExt = "*.csv"
            .Title = msg(26)
            .Filter = msg(157)

            If .ShowDialog() = DialogResult.Cancel Then Exit Sub
            If Err.Number <> 0 Then Exit Sub

            If .FileName = "" Then Exit Sub

            Call GetTest()

            'CALL EXPORT
            ' exporta a la ruta .filename
            at.ExportExcel(.FileName)

            'informa al usuario que el proceso ha terminado
            MsgBox(msg(235) & vbCrLf & vbCrLf & .FileName, MsgBoxStyle.Information)

        End With

    End Sub


    ''' <summary>
    ''' Exports every test to default_folder followed by the test name and .csv; with default_folder
    ''' D:\out\ and name run1 the file is D:\out\run1.csv. CheckDefaultFolder is checked before each
    ''' export, and False stops the remaining ones. current_test is left on the last row.
    ''' </summary>
    Private Sub mnExportAllExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExportAllExcel.Click
        Dim filename As String
        Dim row As DataGridViewRow
        Dim i As Short

        For i = 0 To total_tests - 1
            current_test = i

            Call GetTest()
            row = grd.Rows(current_test)

            If CheckDefaultFolder() = False Then Exit Sub

            filename = default_folder & row.Cells("name").Value & ".csv"

            at.ExportExcel(filename)

        Next i

        MsgBox(msg(235) & vbCrLf & vbCrLf & default_folder, MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Exports the current test's speed data to a text file at a chosen path.
    ''' </summary>
    Private Sub mnExportSpeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExportSpeed.Click
        If cTests.Count = 0 Or current_test = -1 Then Exit Sub

        Dim cdlg As New SaveFileDialog

        With cdlg

            current_test = grd.CurrentRow.Index
            .FileName = grd.CurrentRow.Cells("name").Value

            .DefaultExt = "*.txt"
            .Title = msg(26)
            .Filter = "Text Files (*.txt)|*.txt|All files|*.*"

            If .ShowDialog() = DialogResult.Cancel Then Exit Sub
            If Err.Number <> 0 Then Exit Sub

            If .FileName = "" Then Exit Sub

            Call GetTest()

            'CALL EXPORT
            ' exporta a la ruta .filename
            at.ExportSpeed(.FileName)

        End With


    End Sub

    Private Sub chkCompensate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCompensate.CheckedChanged
        ' The full CheckState is stored, so an indeterminate box gives a third value besides
        ' checked and unchecked. Springs are recalculated before the redraw.
        comp_spring = chkCompensate.CheckState
        Call RecalculateAllSpringsComp()
        ReDrawAll()


    End Sub

    Private Sub chkInvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInvert.Click
        invert_cell = chkInvert.Checked
        ReDrawAll()
    End Sub

    ''' <summary>
    ''' Starts calibration if pot_pos_min is still 0. With no move target, it sets the minimum PWM
    ''' and starts a move to position 3; a click during a move stops the machine.
    ''' </summary>
    Private Sub chkTDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTDC.Click

        If pot_pos_min = 0 Then StartCalibration()

        If move_target = 0 Then
            COMM_SetPwm(min_PWM)
            MoveToPos(3)
        Else
            PararLaMaquina()
        End If

    End Sub

    ''' <summary>
    ''' Same as chkTDC_Click, with move target 2.
    ''' </summary>
    Private Sub chkBDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBDC.Click

        If pot_pos_min = 0 Then StartCalibration()

        If move_target = 0 Then
            COMM_SetPwm(min_PWM)
            MoveToPos(2)
        Else
            PararLaMaquina()
        End If

    End Sub


    ''' <summary>
    ''' Reads while the FIFO holds more than speed_filter_size + 1 entries; with a filter size of 4
    ''' it reads while more than 5 remain. Up to that many are left for the next tick, and any read
    ''' marks the link as connected.
    ''' </summary>
    Private Sub tmrReadCommData_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReadCommData.Tick

        Do While COMM_Get_FIFO_Size() > speed_filter_size + 1
            conectado = 1


            ReadFifo()

        Loop

        Call CheckConnection()

        ' ch_value(4) is passed through redondeo with 1 before it is shown.
        Me.lblpos.Text = redondeo(ch_value(4), 1)

    End Sub

    ''' <summary>
    ''' Imports each chosen CSV file through at.ImportTest and redraws. Load hides this menu item.
    ''' </summary>
    Private Sub mnImportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnImportExcel.Click
        Dim cdlg As New OpenFileDialog


        Dim i As Short
        Dim paths() As String

        With cdlg

            .FileName = ""
            .DefaultExt = "*.csv"
            .Title = msg(56)
            .Filter = msg(157)
            .Multiselect = True


            On Error GoTo L0

            .ShowDialog()

            On Error GoTo 0

            If .FileName = "" Then Exit Sub


            paths = .FileNames

            If UBound(paths) = -1 Then Exit Sub

            For i = 0 To UBound(paths)

                Call at.ImportTest(paths(i))


            Next

            ReDrawAll()

        End With
L0:
    End Sub


    ''' <summary>
    ''' Applies the user level: 0 disables configuration, load cell and the frmData controls; 1
    ''' enables the frmData controls except btnZero; 2 enables everything. Any other value leaves
    ''' the controls as they are. The level labels are set only during loading, and the status panel
    ''' shows the user only when passwords are on.
    ''' </summary>
    Private Sub UpdateMenusAfterPasswordChange()
        Dim users() As String

        If cargando Then
            ReDim users(2)

            users(0) = msg(176)
            users(1) = msg(177)
            users(2) = msg(178)
            Call InitUserLabels(users)

        End If


        Select Case user
            Case 0
                mnConfiguracion.Enabled = False
                mnLoadCell.Enabled = False
                cmdConf.Enabled = False
                cmdLoadCell.Enabled = False
                frmData.DefInstance.grd.Enabled = False
                frmData.DefInstance.btnZero.Enabled = False
                frmData.DefInstance.cmdAddProfile.Enabled = False
                frmData.DefInstance.cmdRemoveProfile.Enabled = False
                frmData.DefInstance.cmdRun.Enabled = False
                frmData.DefInstance.txtSpeed.Enabled = False
                frmData.DefInstance.cmdSpringTest.Enabled = False
                frmData.DefInstance.txtSpringSlope.Enabled = False
                frmData.DefInstance.txtSpringOffset.Enabled = False


            Case 1
                mnConfiguracion.Enabled = False
                mnLoadCell.Enabled = False
                cmdConf.Enabled = False
                cmdLoadCell.Enabled = False
                frmData.DefInstance.grd.Enabled = True
                frmData.DefInstance.btnZero.Enabled = False
                frmData.DefInstance.cmdAddProfile.Enabled = True
                frmData.DefInstance.cmdRemoveProfile.Enabled = True
                frmData.DefInstance.cmdRun.Enabled = True
                frmData.DefInstance.txtSpeed.Enabled = True
                frmData.DefInstance.cmdSpringTest.Enabled = True
                frmData.DefInstance.txtSpringSlope.Enabled = True
                frmData.DefInstance.txtSpringOffset.Enabled = True

            Case 2
                mnConfiguracion.Enabled = True
                mnLoadCell.Enabled = True
                cmdConf.Enabled = True
                cmdLoadCell.Enabled = True
                frmData.DefInstance.grd.Enabled = True
                frmData.DefInstance.btnZero.Enabled = True
                frmData.DefInstance.cmdAddProfile.Enabled = True
                frmData.DefInstance.cmdRemoveProfile.Enabled = True
                frmData.DefInstance.cmdRun.Enabled = True
                frmData.DefInstance.txtSpeed.Enabled = True
                frmData.DefInstance.cmdSpringTest.Enabled = True
                frmData.DefInstance.txtSpringSlope.Enabled = True
                frmData.DefInstance.txtSpringOffset.Enabled = True

        End Select

        cmdUsers.Visible = passEnabled

        If passEnabled Then
            estado.Panels(1).Text = user_s(user)
        End If

    End Sub

    Private Sub mnPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnPass.Click
        Dim fg As New frmLogin
        fg.ShowDialog()
        UpdateMenusAfterPasswordChange()

    End Sub

    Private Sub cmdUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUsers.Click
        Dim fg As New frmLogin
        fg.ShowDialog()
        UpdateMenusAfterPasswordChange()


    End Sub

    ''' <summary>
    ''' Index 0 is All, and indexes 1 to n are the subtests of at; subtest_filter -1 means All. With
    ''' 3 subtests and subtest_filter 1, index 2, labelled 2, is selected. When subtest_filter + 1
    ''' exceeds the count, no selection is made. cargando is raised so that setting the selection
    ''' does not redraw.
    ''' </summary>
    Public Sub LoadSpeedCombo()
        Dim i As Int32

        cmbViewSpeed.Items.Clear()
        cmbViewSpeed.Items.Add("All")

        Dim items_added As Int16 = 0

        If Not at Is Nothing Then
            items_added = at.number_of_subtests

            For i = 1 To items_added
                cmbViewSpeed.Items.Add(i)
            Next

        End If

        If (subtest_filter + 1) <= items_added Then
            cargando = True
            cmbViewSpeed.SelectedIndex = subtest_filter + 1
            cargando = False
        End If
    End Sub

    Private Sub cmbViewSpeed_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbViewSpeed.SelectedIndexChanged

        If cargando Then Exit Sub
        ' Maps the combo index back to the filter: index 0 gives -1 (All) and index 2 gives 1.
        subtest_filter = cmbViewSpeed.SelectedIndex - 1
        ReDrawAll()

    End Sub

    Private Sub chkMulticolor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMulticolor.CheckedChanged
        MultiSpeedColour = chkMulticolor.Checked
        ReDrawAll()
    End Sub

    ''' <summary>
    ''' Works on channels 0 to 6 from sample 2 up to length - 2. A sample whose magnitude exceeds
    ''' five times that of the sample before it is replaced by the mean of its two neighbours: 10,
    ''' 80, 12 becomes 10, 11, 12. The work is in place, so the comparison uses the already
    ''' corrected previous sample. The number of changes is reported, and max/min and the position
    ''' cells are refreshed.
    ''' </summary>
    Private Sub mnGlitchFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnGlitchFilter.Click
        Dim i As Long
        Dim k As Long
        Dim M1 As String
        Dim DatosCambiados As Long

        If total_tests = 0 Then Exit Sub

        current_test = grd.CurrentRow.Index
        Call GetTest()

        DatosCambiados = 0
        For i = 0 To 6

            For k = 2 To at.GetTestLength - 2
                If Math.Abs(at.channels(k, i)) > Math.Abs(at.channels(k - 1, i)) * 5 Then

                    at.channels(k, i) = (at.channels(k - 1, i) + at.channels(k + 1, i)) / 2
                    DatosCambiados = DatosCambiados + 1

                End If
            Next k

        Next i

        at.AnalizeMaxMinTest()

        With grd.Rows(current_test)
            .Cells("Lmax").Value = at.MaxPosT
            .Cells("Lmin").Value = at.min_pos
        End With


        ' A literal \r in the message becomes a line break, and %s becomes the count of changed
        ' samples.
        M1 = Replace(msg(236), "\r", vbCrLf)

        MsgBox(Replace(M1, "%s", DatosCambiados))

        ReDrawAll()

    End Sub

    ''' <summary>
    ''' Creates the view checkbox column once, as column 0, showing False in empty cells; later
    ''' calls only rename its header. The remaining columns are passed to AddColumn on every call,
    ''' with the current unit strings in their headers, so unit changes show after configuration.
    ''' </summary>
    Public Sub LoadGrid()
        With Me.grd

            If .Columns.Contains("view") Then
                .Columns("view").HeaderText = msg(46)
            Else

                .Columns.Add(New DataGridViewColumn(New DataGridViewCheckBoxCell))
                Dim columna As DataGridViewColumn = .Columns(0)


                columna.Name = "view"
                columna.HeaderText = msg(46)
                columna.Width = 20

                columna.CellTemplate.Style.NullValue = False

            End If


            Call AddColumn("name", msg(14), 140, True, False)
            Call AddColumn("comments", msg(10), 200, True, False)
            Call AddColumn("Vmax", msg(19) & " (" & str_pos & "/s)", 70, False, True)
            Call AddColumn("Vmin", "V.min (" & str_pos & "/s)", 70, False, True)
            Call AddColumn("Ften", msg(143) & " (" & str_force & ")", 70, False, True)
            Call AddColumn("Fcom", msg(114) & " (" & str_force & ")", 70, False, True)
            Call AddColumn("Tmax", msg(76) & " (" & str_temp & ")", 70, False, True)
            Call AddColumn("date", msg(4), 150, False, True)
            Call AddColumn("Time", msg(18) & " (s)", 50, False, True)
            Call AddColumn("sensor_length", msg(8), 50, False, True)
            Call AddColumn("type", msg(11), 50, False, True)
            Call AddColumn("length", msg(32), 50, False, True)
            Call AddColumn("channels", msg(48), 50, False, True)
            Call AddColumn("multi", "Multi-test", 50, True, True)
            Call AddColumn("target_speeds", "Target Speeds", 50, True, False)
            Call AddColumn("spring_offset", "Spring Offset (" & str_force & ")", 0, False, False)
            Call AddColumn("spring_slope", "Spring Constant (" & str_spring & ")", 0, False, False)
            Call AddColumn("maximos", "Maximum", 0, False, True)
            Call AddColumn("Lmax", "Max Position", 50, False, True)
            Call AddColumn("Lmin", "Min Position", 50, False, True)
            Call AddColumn("center", "Center Position", 50, False, True)
            Call AddColumn("filters", "Filters", 50, False, True)
            Call AddColumn("calibration", "Calibration", 100, False, True)
            Call AddColumn("processed", "Processed", 50, False, True)
            Call AddColumn("filename", "Filename", 140, True, True)
            Call AddColumn("changed", "Changed", 0, True, True)

        End With
    End Sub

    ''' <summary>
    ''' The second graph and its splitter appear only with the thermocouple option, docked at the
    ''' bottom.
    ''' </summary>
    Private Sub chkThermocouple_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkThermocouple.CheckedChanged
        Splitter2.Visible = chkThermocouple.Checked
        graph2.Visible = chkThermocouple.Checked
        graph2.Dock = Windows.Forms.DockStyle.Bottom

        ReDrawAll()
    End Sub

    Private Sub Splitter2_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter2.SplitterMoved
        ReDrawAll()
    End Sub

    Private Sub grd_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.SelectionChanged

    End Sub

    Private Sub chkDots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDots.Click

        ' Cycles 0, 1, 2, 3, 0: after 3, adding 1 gives 4, and 4 And 3 is 0.
        ShowPeakDots += 1

        ShowPeakDots = ShowPeakDots And 3
        ReDrawAll()

    End Sub

    ''' <summary>
    ''' The clicked item's Tag holds a file path; it is loaded as a one-file group and the recent
    ''' list is rebuilt.
    ''' </summary>
    Public Sub mnRecentFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnRecentFiles.Click

        Dim paths() As String = {sender.Tag}

        Call doc_LoadGroup(paths)


        Call LoadRecentFiles()

    End Sub
End Class
