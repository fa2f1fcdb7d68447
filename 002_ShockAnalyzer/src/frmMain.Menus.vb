' The main ShockAnalyzer form handles startup and shutdown, the menu commands, keyboard shortcuts,
' starting and stopping a test, and the scale factors for the chart. Load reads settings and
' language, opens the port, builds the grid and draws. Menu handlers then edit shared state: the
' ensayos collection, total_ensayos, num_ensayo and the grid rows, which stay aligned so that grid
' row i is collection item i + 1. The running flag and frmRunning_ link BotonPulsado to
' FinalEnsayo. The cargando flag makes KeyDown ignore keys while the form is loading or clearing.
Option Strict Off
Option Explicit On

Imports System.IO.Ports

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Código generado por el Diseñador de Windows Forms "
#End Region 

	
	' constantes y variables para el cálculo de escalas automáticas
#Region "Upgrade Support "
	''' <summary>
	''' Builds a new form when none is stored or the stored one has been disposed, and raises
	''' m_InitializingDefInstance only while the constructor runs. The setter stores any value
	''' without checks.
	''' </summary>
	Public Shared Property DefInstance() As frmMain
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMain
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ChDir(CurDir())
        ' appdir keeps the working directory as it is before Cambiar_dir is called with ruta
        ' further down.
        appdir = CurDir()
		ultimo_ensayo = DateAndTime.Timer + 1
		' KeyDown ignores every key while cargando is True; it is cleared again below and by
		' redibujar.
		cargando = True
		
		RegistraExtension()
		CargarINIposicion()
		CargarINIspeed_data()
		' The configuration dialog repeats the same order: settings, then language, then texts,
		' scales and grid.
		CargarINI()
        CargarIdioma()
        CambiarIdioma(Me)
		ConstantesEscalas()
		
        Cambiar_dir(ruta)

        IdiomaBotones()
        LoadWindow(Me)
		AbrirPuerto(puerto, False)
		CargarGrid()
        CargarValores()

        ' With password protection on, the session starts at user level 0, otherwise at 2;
        ' UpdateMenusAfterPasswordChange then applies that level to the menus.
        If passEnabled = True Then
            user = 0
        Else
            user = 2
        End If
        UpdateMenusAfterPasswordChange()

        cargando = False
        ' When the program is started with command-line arguments, the whole argument string is
        ' passed to CargarEnsayo; this happens after loading is marked finished.
        If Command() <> "" Then CargarEnsayo(Command)
		
		Reset_Zoom()
		redibujar()
	End Sub
	
	''' <summary>
	''' Enables each option checkbox only in the modes it applies to, then draws the grid with the
	''' second argument False and then True. It also clears cargando, so any call ends the loading
	''' state.
	''' </summary>
	Private Sub redibujar()
		chkSpring.Enabled = (modo = mode.FP)
		chkWidth.Enabled = (modo = mode.FV) Or (modo = mode.FVP)
		chkAverage.Enabled = (modo = mode.FP) Or (modo = mode.FV) Or (modo = mode.FVP)
        DibujaCuadricula(Nothing, False, -1)
        DibujaCuadricula(Nothing, True, -1)
        cargando = False
    End Sub
    Private Sub IdiomaBotones()
        ' Each tooltip uses the same msg index as the matching menu item in CargarGrid; for
        ' example cmdMenu_2 and mnGuardarComo both use 26, and cmdMenu_3 and mnDir both use 25.
        ToolTip1.SetToolTip(cmdMenu_0, msg(23))
        ToolTip1.SetToolTip(cmdMenu_1, msg(24))
        ToolTip1.SetToolTip(cmdMenu_2, msg(26))
        ToolTip1.SetToolTip(cmdMenu_3, msg(25))
        ToolTip1.SetToolTip(cmdMenu_4, msg(34))
        ToolTip1.SetToolTip(cmdMenu_5, msg(44))
        ToolTip1.SetToolTip(cmdMenu_6, msg(45))
		ToolTip1.SetToolTip(cmdConf, msg(47))
        ToolTip1.SetToolTip(cmdLoadCell, msg(114))
        ToolTip1.SetToolTip(cmdMenu_9, msg(55))
    End Sub
    ''' <summary>
    ''' Adds a grid column once and styles it. Later calls only refresh the header text, so
    ''' alignment, read-only state and width are set only when the column is first created.
    ''' </summary>
    Private Sub añade_columna(ByVal nombre As String, ByVal texto As String, ByVal ancho As Integer, Optional ByVal left As Boolean = False, Optional ByVal noeditable As Boolean = False)
        Dim w As Integer, c As DataGridViewColumn
        If grd.Columns.Contains(nombre) Then
            grd.Columns(nombre).HeaderText = texto
        Else
            grd.Columns.Add(nombre, texto)
            c = grd.Columns(nombre)

            If noeditable Then
                c.ReadOnly = True
                c.CellTemplate.Style.BackColor = Color.LightGray
            End If

            If left Then
                c.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Else
                c.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            ' The stored width from the user's settings wins over ancho. Any width of 10 or less
            ' hides the column, so the columns added with ancho 0 stay hidden unless a stored
            ' width above 10 exists.
            w = GetSetting("ShockAnalyzer", "columns", c.Name, CStr(ancho))
            If w > 10 Then
                c.Width = w
            Else
                c.Visible = False
            End If
            c = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Can be called again after a language or unit change; existing columns keep their data and
    ''' only get new headers with the current unit suffixes.
    ''' </summary>
    Private Sub CargarGrid()
        mnArchivo.Text = msg(22)
        mnNuevo.Text = msg(23)
        mnAbrir.Text = msg(24)
        mnDir.Text = msg(25)
        mnGuardarComo.Text = msg(26)
        mnExportExcel.Text = msg(155)
        mnExportSpeed.Text = msg(156)
        mnPreview.Text = msg(28)
        mnImprimir.Text = msg(29)
        mnSalir.Text = msg(30)

        mnEnsayo.Text = msg(31)
        mnRun.Text = msg(34)
        mnQuitar.Text = msg(2)
        mnBorrar.Text = msg(41)
        mnOpciones.Text = msg(42)
        mnConfiguracion.Text = msg(47)
        mnAyuda.Text = msg(54)
        mnAcerca.Text = msg(55)
        mnPass.Text = msg(171)

        If grd.Columns.Contains("View") = True Then
            grd.Columns("View").HeaderText = msg(46)
        Else
            ' The View checkbox column is added only when no column by that name exists yet, and
            ' it is set up through grd.Columns(0).
            grd.Columns.Add(New DataGridViewColumn(New DataGridViewCheckBoxCell))
            Dim col As DataGridViewColumn = grd.Columns(0)
            col.Name = "View"
            col.HeaderText = msg(46)
            col.Width = 20
            ' A NullValue of False makes new rows show an unchecked box rather than an
            ' indeterminate one.
            col.CellTemplate.Style.NullValue = False
            col = Nothing
        End If

        añade_columna("name", msg(14), 140, True, False)
        añade_columna("coment", msg(10), 200, True, False)
        añade_columna("Vmax", msg(19) & " (" & str_pos & "/s)", 70, False, True)
        añade_columna("Ften", msg(20) & " (" & str_force & ")", 70, False, True)
        añade_columna("Fcom", msg(114) & " (" & str_force & ")", 70, False, True)
        añade_columna("Tmax", msg(76) & " (" & str_temp & ")", 70, False, True)
        añade_columna("date", msg(4), 150, False, True)
        añade_columna("Time", msg(18) & " (s)", 50, False, True)
        añade_columna("stroke", msg(12), 50, False, False)
        añade_columna("angle", msg(74), 50, False, False)
        añade_columna("teeth", msg(8), 50, False, True)
        añade_columna("conrod", msg(13), 50, False, False)
        añade_columna("offset", "offset", 50, False, False)
        añade_columna("k", "K", 50, False, False)
        añade_columna("type", msg(11), 50, False, True)
        añade_columna("length", msg(32), 50, False, True)
        añade_columna("channels", msg(48), 50, False, True)
        añade_columna("multi", "Multi-test", 50, True, True)
        añade_columna("direction", "Direction", 0, True, True)
        añade_columna("spring_offset", "Spring Offset (" & str_force & ")", 0, False, True)
        añade_columna("spring_slope", "Spring Constant (" & str_spring & ")", 0, False, True)
        añade_columna("changed", "Changed", 0, True, True)
        añade_columna("maximos", "Maximum", 0, False, True)

        ' The combo column is created once and its English header is never translated.
        If grd.Columns.Contains("view_speed") = False Then
            Dim view As New DataGridViewComboBoxColumn()
            view.HeaderText = "View Test By Speed"
            view.Name = "view_speed"
            view.MaxDropDownItems = 4
            grd.Columns.Add(view)
        End If

        ToolTip1.SetToolTip(optX_FP, msg(101))
        ToolTip1.SetToolTip(optX_FVP, msg(103))
        ToolTip1.SetToolTip(optX_FV, msg(104))
        ToolTip1.SetToolTip(optX_FVT, msg(106))
        ToolTip1.SetToolTip(optX_FPT, msg(105))
        ToolTip1.SetToolTip(chkAverage, msg(150))
        ToolTip1.SetToolTip(chkAverageLoops, msg(154))
        ToolTip1.SetToolTip(chkWidth, msg(151))
        ToolTip1.SetToolTip(chkThermocouple, msg(152))
        ToolTip1.SetToolTip(chkSpring, msg(153))

        'deshabilita ordenar por columnas
        grd.AllowUserToOrderColumns = False
        Dim i As Integer
        ' Sorting would reorder rows away from their items in ensayos, and Quitar_Ensayo depends
        ' on row index and collection index matching.
        For i = 0 To grd.Columns.Count - 1
            grd.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i

    End Sub
	
	Private Sub frmMain_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Window position and settings are saved while the form still exists, before Closed
        ' releases the port.
        SaveWindow(Me)
        GuardarINI()
	End Sub
	
	Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        Try
            ' The stop command goes out first, and a write error such as a closed port is ignored
            ' so shutdown continues.
            com.Write("S")
        Catch exc As System.Exception
        End Try
        PararLaMaquina()
        ' Closed only once the machine has been told to stop
        com.Close()
	End Sub
	
	Public Sub mnAcerca_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnAcerca.Click
		frmAcerca.DefInstance.ShowDialog()
	End Sub
	
	Public Sub mnBorrar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnBorrar.Click
        ' If the user says No or there are no tests, nothing is deleted or removed.
        If total_ensayos = 0 Then Exit Sub
        If MsgBox(msg(49), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = MsgBoxResult.No Then Exit Sub
        'script que borra archivo
		On Error Resume Next


        num_ensayo = grd.CurrentRow.Index
        ' The path is the test name plus .shk with no folder, so it resolves in the current
        ' working directory. A failed delete, such as a missing file, is ignored and the row is
        ' still removed below.
        Kill(grd.Item("name", num_ensayo).Value & ".shk")

        On Error GoTo 0

        mnQuitar_Click(mnQuitar, New System.EventArgs())
	End Sub
	
	Public Sub mnGuardarComo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnGuardarComo.Click
		
		' Proceeds only when there is at least one test. The dialog starts with the current row's
		' name.
		If ensayos.Count = 0 Then Exit Sub

        Dim i As Short
        Dim cdlg As New System.Windows.Forms.SaveFileDialog
        Dim ret_str As String 'nombre del archivo

        With cdlg
            num_ensayo = grd.CurrentRow.Index
            .FileName = grd.CurrentRow.Cells("name").Value
            .DefaultExt = "*.shk"
            .Title = msg(26)
            .Filter = msg(40)

            On Error Resume Next

            If .ShowDialog = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' A dialog error or an empty file name leaves the test unchanged.
            If Err.Number Then Exit Sub
            If .FileName = "" Then Exit Sub

            On Error GoTo 0
            ret_str = .FileName
            ' Strips everything up to the last folder separator (a backslash on Windows), then a
            ' .shk extension in any case: "C:\data\test1.SHK" becomes "test1".
            Do While InStr(ret_str, IO.Path.DirectorySeparatorChar)
                i = InStr(ret_str, IO.Path.DirectorySeparatorChar)
                ret_str = Mid(ret_str, i + 1)
            Loop
            If LCase(Mid(ret_str, Len(ret_str) - 3, 4)) = ".shk" Then
                ret_str = Mid(ret_str, 1, Len(ret_str) - 4)
            End If

            grd.Item("name", num_ensayo).Value = ret_str
            ' Clearing nombre_antiguo before GuardarEnsayo makes the save treat the name as new.
            nombre_antiguo = ""
            GuardarEnsayo()
        End With


	End Sub
	
	Public Sub mnQuitar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnQuitar.Click
        ' With no tests nothing happens. With a single test the list is cleared through
        ' mnNuevo_Click, which can still be cancelled by ComprobarCambios. Otherwise only the
        ' current row is removed.
        If total_ensayos = 0 Then
        ElseIf total_ensayos = 1 Then
            mnNuevo_Click(mnNuevo, New System.EventArgs())
        Else
            num_ensayo = grd.CurrentRow.Index
            Quitar_Ensayo()
        End If
	End Sub

    ''' <summary>
    ''' Removes grid row num_ensayo and collection item num_ensayo + 1, since a VB Collection starts
    ''' at 1. The second clamp points num_ensayo at the new last test when the last one was removed:
    ''' with 3 tests, removing index 2 leaves 2 tests and num_ensayo becomes 1.
    ''' </summary>
    Private Sub Quitar_Ensayo()
        If num_ensayo >= total_ensayos Then
            num_ensayo = total_ensayos - 1
        End If
        grd.Rows.RemoveAt(num_ensayo)
        ensayos.Remove(num_ensayo + 1)
        total_ensayos = ensayos.Count
        If num_ensayo >= total_ensayos Then
            num_ensayo = total_ensayos - 1
        End If
        cambiar_colores()
        redibujar()
    End Sub
	
	Public Sub mnConfiguracion_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnConfiguracion.Click
        ' Settings are saved after the dialog closes, then language, tooltips, scales and grid
        ' headers are rebuilt so that changed units or language appear at once.
        frmConfiguracion_ = New frmConfiguracion
        frmConfiguracion_.ShowDialog()
        frmConfiguracion_ = Nothing
		GuardarINI()
        CargarIdioma()
        CambiarIdioma(Me)
        IdiomaBotones()
		ConstantesEscalas()
        CargarGrid()
		
		redibujar()
        CargarValores()
	End Sub
	
	Public Sub mnDir_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnDir.Popup
		' Opening the menu shows the same folder dialog as clicking it.
		mnDir_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnDir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnDir.Click
		Dim FolderBrowserDialog As New FolderBrowserDialog
		
		FolderBrowserDialog.SelectedPath = ruta
		
		Dim result As DialogResult = FolderBrowserDialog.ShowDialog
		
		' Cancel or Abort keep the current folder; any other result switches to the selected path.
		If result = DialogResult.Cancel Or result = DialogResult.Abort Then
		Else
			Cambiar_dir(FolderBrowserDialog.SelectedPath)
		End If
		
	End Sub
	
	Private Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode
		
		If cargando Then Exit Sub
		
		' Shortcuts: F11 preview, F12 print, F9 redraw, plus or PageDown zoom in, minus or PageUp
		' zoom out, F5 start or stop. Escape stops a running test, or asks before closing when
		' none is running.
		Select Case KeyCode
			Case System.Windows.Forms.Keys.F11
                mnPreview_Click(eventSender, eventArgs)
			Case System.Windows.Forms.Keys.F12
                mnImprimir_Click(eventSender, eventArgs)
			Case System.Windows.Forms.Keys.F9 'REDIbujar
				redibujar()
			Case System.Windows.Forms.Keys.Add, System.Windows.Forms.Keys.Oemplus, System.Windows.Forms.Keys.Next
				zoom_mas()
			Case System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.Prior
                zoom_menos()
			Case System.Windows.Forms.Keys.F5
                mnRun_Click(mnRun, New System.EventArgs())
			Case System.Windows.Forms.Keys.Escape
                If running Then
					FinalEnsayo()
                ElseIf MsgBox(msg(50), MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ShockAnalyzer") = MsgBoxResult.Yes Then
					Close()
				End If
			Case System.Windows.Forms.Keys.Enter
            ' Enter is turned into Tab, so it moves focus to the next control.
            SendKeys.Send(vbTab)
            Case System.Windows.Forms.Keys.Z
                If eventArgs.Control Then
                    ' Ctrl+Z switches ver_puntos between 0 and 1 and redraws.
                    ver_puntos = ver_puntos + 1
                    If ver_puntos > 1 Then ver_puntos = 0
                    redibujar()
                End If
            Case System.Windows.Forms.Keys.M
                If eventArgs.Control Then
                    ' Ctrl+M switches test_delay between 0 and 0.006 and redraws.
                    If test_delay > 0 Then
                        test_delay = 0
                    Else
                        test_delay = 0.006
                    End If
                    redibujar()
                End If
		End Select
		
	End Sub
	
	Public Sub mnRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnRun.Click
		BotonPulsado()
	End Sub
	
	''' <summary>
	''' Starts a test when none is running and stops it when one is. The whole run happens inside
	''' this call, because frmRunning is shown modally and FinalEnsayo runs when it closes.
	''' </summary>
	Public Sub BotonPulsado()
		Static avisado As Boolean
		
		' Timer counts seconds since midnight. Presses within 0.4 s of the last accepted one are
		' dropped; because Load sets ultimo_ensayo to Timer + 1, presses in the first 1.4 s after
		' loading are dropped too (loaded at 100.0 s, ignored until 101.4 s). Past midnight the
		' clock starts again from 0, and so does the last press.
		If DateAndTime.Timer < ultimo_ensayo - 1 Then ultimo_ensayo = ultimo_ensayo - 86400
		If DateAndTime.Timer < ultimo_ensayo + 0.4 Then
			Exit Sub
		End If
		ultimo_ensayo = DateAndTime.Timer
		
		' avisado is Static, so the not-connected warning appears once per session. Answering No
		' cancels only that press; later presses go ahead without asking.
		If Not (conectado) And Not avisado Then
			avisado = True
            If MsgBox(msg(43), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.No Then Exit Sub
		End If
		
		If Not running Then
            With frmData.DefInstance
                ' If the data form is already open, the press hands off to its Empezar; otherwise
                ' the form is shown modally and a cancelled form stops here.
                If .Visible Then
                    .Empezar()
                Else
                    .ShowDialog()
                    If .abortar Then Exit Sub
                    running = True
                    ' In single-test mode every earlier test is removed: item 1 from the
                    ' collection and row 0 from the grid together, so the two stay aligned.
                    If single_test Then
                        total_ensayos = 0
                        While ensayos.Count > 0
                            ensayos.Remove(1)
                            grd.Rows.RemoveAt(0)
                        End While
                        redibujar()
                    End If
                    añadirEnsayo(test_Name)
                    test_teeth = gear_teeth 'damos valores a las variables

                    InicioProceso(False)
                    vueltas = 0
                    SiguienteNombre()
                    ' Resetting ultimo_ensayo after setup makes the 0.4 s window count from the
                    ' real start, not from the first click.
                    ultimo_ensayo = DateAndTime.Timer
                    estado.Panels(2).Text = msg(96)
                    If serie Then
                        Try
                            ' With serial control on, "R" is sent to the device; a write failure
                            ' is ignored and the run goes on.
                            com.Write("R")
                        Catch exc As System.Exception
                        End Try
                    End If
                    frmRunning_ = New frmRunning
                    frmRunning_.ShowDialog()
                    FinalEnsayo()
                End If
            End With
		Else
			FinalEnsayo()
		End If

    End Sub
	
	''' <summary>
	''' Closes the running window, stops the machine, sends "S" on serial, and clears running before
	''' anything else. When num_ensayo is negative there is no test to update and it returns there.
	''' </summary>
	Private Sub FinalEnsayo()
        If Not frmRunning_ Is Nothing Then
            frmRunning_.Close()
        End If
		PararLaMaquina()
        If serie Then
            Try
                com.Write("S")
            Catch exc As System.Exception
            End Try
        End If
		running = False
		
		If num_ensayo < 0 Then Exit Sub
		
        estado.Panels(2).Text = msg(51)
        FinProceso()

		nombre_antiguo = ""

		' Results always go into the last row, the test added by BotonPulsado: time rounded to 2
		' decimals, sample count as length, and "*" to flag unsaved changes.
		num_ensayo = total_ensayos - 1
        grd.Item("Time", num_ensayo).Value = redondeo(Tiempo, 2)
        grd.Item("length", num_ensayo).Value = contador
		grd.Item("changed", num_ensayo).Value = "*"
		test_length = contador
        ActualizaEnsayo()
        If autosave Then
            GuardarEnsayo()
        End If
        CargarValores()
				Reset_Zoom()
        redibujar()
				PararLaMaquina()
    End Sub
	
	Private Sub mnGuardar_Click()
        GuardarEnsayo()
	End Sub

    Public Sub mnImprimir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnImprimir.Click
        ' Prints straight from a new frmImpresora without showing it, then the main chart is
        ' redrawn.
        Dim frImpresora As New frmImpresora()
        frImpresora.imprimir()
        frImpresora = Nothing
        redibujar()
    End Sub

    Public Sub mnAbrir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnAbrir.Click
        Dim cm As New OpenFileDialog()
        With cm
            .FileName = ""
            .DefaultExt = "*.shk"
            .Title = msg(56)
            .Filter = msg(40)
            .Multiselect = True
            ' An error from the dialog skips to nosedeja, so nothing is loaded.
            On Error GoTo nosedeja
            .ShowDialog()
            On Error GoTo 0
            ' An empty FileName means the dialog was cancelled. Otherwise every selected file goes
            ' to CargarGrupo at once.
            If .FileName = "" Then Exit Sub
            CargarGrupo(.FileNames)
nosedeja:
        End With
    End Sub
	
	Public Sub mnNuevo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnNuevo.Click
		' ComprobarCambios(-1) can cancel the reset, for example to keep unsaved tests.
		If Not ComprobarCambios(-1) Then Exit Sub
		
        While ensayos.Count > 0
            ensayos.Remove(1)
        End While
        ' VB array bounds are upper limits, so canal becomes maxLength + 1 rows by 3 columns of
        ' Single, with all values at zero.
        canal = New Single(maxLength, 2) {}

		total_ensayos = 0
        ' cargando stays True while the rows are cleared, the same flag KeyDown uses to ignore
        ' input.
        cargando = True
        grd.Rows.Clear()
        cargando = False
				Reset_Zoom()
        redibujar()
	End Sub
	
	Public Sub mnPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnPreview.Click
		Dim frImpresora As frmImpresora
		
		' Any exception from the preview form is shown as a message box instead of closing the
		' application.
		Try
			frImpresora = New frmImpresora
			frImpresora.ShowDialog()
			frImpresora = Nothing
		Catch exc As System.Exception
			MsgBox(exc.ToString, MsgBoxStyle.Exclamation)
		End Try
		redibujar()
	End Sub
	
	Public Sub mnSalir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnSalir.Click
		Close()
	End Sub

    ''' <summary>
    ''' Status panel 3 shows connection state by copying the icon from panel 4 when connected or
    ''' panel 5 when not.
    ''' </summary>
    Private Sub ActualizaImgConexion(ByRef activado As Boolean)
        If activado Then
            estado.Panels(3).Icon = estado.Panels(4).Icon
            estado.Panels(3).Text = msg(61)

            ' Turning the WinForms timer off and on restarts its interval from zero.
            tmrRun.Enabled = False
            tmrRun.Enabled = True
        Else
            estado.Panels(3).Icon = estado.Panels(5).Icon 'conecta.Picture
            estado.Panels(3).Text = msg(62)
        End If
    End Sub
	
	' cargar las escalas
	Public Sub CalcularEscalas()
		' calcula las proporciones que hay que aplicar
		' a los datos para que entren todos en el gráfico.
		
		'REAL MAXIMO DE TIEMPO
        If Tiempo > MAX_SEC Then MAX_SEC = Tiempo
		
        ' In force-position mode the x axis is position. The 0.001 floor avoids dividing by zero:
        ' with ax = 600 and MAX_POS = 50, escalaX is 12, and 10.8 after the 0.9 factor below.
        If modo = mode.FP Then
            If MAX_POS < 0.001 Then
                MAX_POS = 0.001
            End If

			' para evitar errores de overflow, forzamos al letrero
			' con valores mínimos para todos menos el tiempo
			escalaX = ax / MAX_POS
            saltoX = calcularSalto(MAX_POS)
        End If

        ' The time floor of 0.1 s applies in every mode, because MAX_SEC is also used by the
        ' time-based modes below.
        If MAX_SEC < 0.1 Then
            MAX_SEC = 0.1
        End If
        If modo = mode.FPT Or modo = mode.FVT Then
            ' Zoom multiplies the scale, while the tick step comes from the visible span: MAX_SEC
            ' = 2 with zoom = 4 spaces ticks for 0.5 s.
            escalaX = (ax / MAX_SEC) * zoom
            saltoX = calcularSalto(MAX_SEC / zoom)
        End If

        If MAX_SPEED < 0.1 Then
            MAX_SPEED = 0.1
        End If
        If modo = mode.FV Or modo = mode.FVP Or modo = mode.PFV Then
            escalaX = ax / MAX_SPEED
            saltoX = calcularSalto(MAX_SPEED)


            ' With ajustar on and tests loaded, the speed scale uses the value parse reads from
            ' cadena_maxspeed with ';' as separator, if it is positive, instead of MAX_SPEED.
            If grd.Rows.Count > 0 And ajustar Then
                Dim cadena As String = cadena_maxspeed
                Dim tmp As Single = Val(parse(cadena, ";"))  'ENSAYO EN PANTALLA (INDEPENDIENTEMENTE KE HAYA O NO ZOOM), ajusta la escala cuando cambiamos de ensayo en pantalla
                If tmp > 0 Then escalaX = ax / tmp
            End If
        End If

        'SI ESTA EL CHECKBOX DE AJUSTE DISABLED NO SE APLICA
        escalaX *= 0.9

        ' Printed charts use tick steps twice as wide.
        If imprimiendo Then saltoX *= 2

        ' Force is kept between 5 and 1,000,000 so the scale stays finite and non-zero. With ay =
        ' 400 and MAX_FORCE = 1000, escala_celula is 0.36 here and 0.72 after zoom = 2, with ticks
        ' worked out for a span of 500.
        If MAX_FORCE < 5 Then MAX_FORCE = 5
        If MAX_FORCE > 1000000 Then MAX_FORCE = 1000000

        escala_celula = ((ay) / MAX_FORCE) * 0.9
        salto_celula = calcularSalto(MAX_FORCE / zoom)

        ' The temperature axis shows at least 50 units, however low the readings are.
        If MAX_TEMP < 50 Then
            MAX_TEMP = 50
        End If
        escala_temp = ((ay) / MAX_TEMP) * 0.9
        salto_temp = calcularSalto(MAX_TEMP)
        ' In time-based modes the second vertical axis is position (FPT) or speed (FVT), each
        ' scaled to 90 % of ay like force.
        If modo = mode.FPT Then
            'por posición. El error es por overflow
            If MAX_POS < 0.001 Then
                MAX_POS = 0.001
            End If
            escala_pos = ((ay) / MAX_POS) * 0.9
            salto_pos = calcularSalto(MAX_POS)
        End If
        If modo = mode.FVT Then
            If MAX_SPEED < 0.001 Then
                MAX_SPEED = 0.001
            End If
            escala_pos = ((ay) / MAX_SPEED) * 0.9
            salto_pos = calcularSalto(MAX_SPEED)
        End If
        escala_celula *= zoom
    End Sub
	
	''' <summary>
	''' Loop averaging counts only when its box is checked and the mode is FV or FVP.
	''' </summary>
	Private Function AverageLoops() As Boolean
		Return chkAverageLoops.Checked And (modo = mode.FV Or modo = mode.FVP)
	End Function
	
	''' <summary>
	''' Averaging is off in FPT, FVT and PFV whatever the checkboxes say; otherwise either the
	''' Average flag or loop averaging turns it on.
	''' </summary>
	Private Function hacer_media() As Boolean
        Return (Average Or AverageLoops()) And modo <> mode.FPT And modo <> mode.FVT And modo <> mode.PFV
	End Function
End Class
