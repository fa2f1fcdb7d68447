' Loads settings from the shared modulo state into the dialog's controls on Load, and copies them
' back when the user accepts. While open, it also talks to the connected device. Port, Kp, Ki,
' offset and tooth count are written to the device as they change, and the stop position and
' teeth-to-stop values go straight into modulo. The cargando flag keeps those handlers quiet while
' Load or Actualizar set controls from code, and Actualizar applies values reported back. Test
' buttons start and stop the machine with a live RPM readout, and the grid edits per-channel
' colors, which are saved with SaveSetting.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Color
Imports System.Drawing.ColorTranslator
Imports System.Drawing
Imports System.IO.Ports


Friend Class frmConfiguracion
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while code sets controls itself; the handlers that send to the device return early, so
    ''' loading a setting or echoing a device value does not send it back.
    ''' </summary>
    Dim cargando As Boolean
    ''' <summary>
    ''' Upper limit applied to the compensation milliseconds in txtCompMs_Validated.
    ''' </summary>
    Const MAX_COMP As Integer = 10
	
	
	Private Sub frmConfiguracion_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		
		Dim datos As String
		Dim i, puerto As Integer
		CambiarIdioma(Me)
		' Str$ puts a leading space before non-negative numbers (" 8"); Val reads that back
		' unchanged, so values round-trip through the text boxes.
		txtTeethToStop.Text = Str$(modulo.teethToStop)
		
        cargando = True
		txtDyno.Text = dyno_name
		pestaña.SelectedIndex = 0
		pestaña.TabPages(0).Text = msg(5)
        pestaña.TabPages(1).Text = "VFD"
        pestaña.TabPages(2).Text = msg(42)
        pestaña.TabPages(3).Text = msg(39)

        Dim nombresPuertos() As String
        nombresPuertos = com.GetPortNames
        ' "TCP" is item 0, and Mid("TCP", 4) is empty so Val gives 0; port 0 therefore means TCP
        ' both here and in cmbCOM_Validated. Real ports shift by one: "COM3" at array index 0
        ' becomes list index 1 and is selected when modulo.puerto is 3.
        cmbCOM.Items.Add("TCP")
        If modulo.puerto = 0 Then cmbCOM.SelectedIndex = 0
        For i = 0 To UBound(nombresPuertos)
            cmbCOM.Items.Add(nombresPuertos(i))
            puerto = Val(Mid(nombresPuertos(i), 4))
            If puerto = modulo.puerto Then cmbCOM.SelectedIndex = i + 1
        Next
		'Capturamos los lenguajes (*.lan)
		datos = Dir(modulo.appdir & "\" & "*.lan", FileAttribute.Normal) 'Solo capturamos los .lan
		' Dir with a pattern returns the first match, and Dir with no arguments returns the next,
		' ending with an empty string; "English.lan" is listed as "English".
		Do While datos <> "" 'Y los incluimos en la lista
			datos = VB.Left(datos, Len(datos) - 4)
			cmbIdioma.Items.Add(datos)
			datos = Dir
		Loop 
		
        Frame1.Text = "ShockAnalyzer-1 V1.7.20"
        txtDientes.Text = Str$(modulo.gear_teeth)
		txtConRod.Text = Str$(modulo.gear_conrod)
		txtMaxRPM.Text = Str$(modulo.vsd_maxrpm)
		txtMinPWM.Text = Str$(modulo.min_PWM)
		cmbKp.SelectedIndex = modulo.Kp
		cmbKi.SelectedIndex = modulo.Ki
		txtThermo.Text = Str$(modulo.ch_scale(2))
		txtOffset.Text = Str$(modulo.gear_offset)
		_optType_0.Checked = (modulo.gear_type = 0)
		_optType_1.Checked = (modulo.gear_type = 1)
		txtMaxLength.Text = Str$(modulo.maxLength)
		If modulo.unitsForce < cmbForce.Items.Count Then cmbForce.SelectedIndex = modulo.unitsForce
		If modulo.unitsVel < cmbVel.Items.Count Then cmbVel.SelectedIndex = modulo.unitsVel
		If modulo.unitsTemp < cmbTemp.Items.Count Then cmbTemp.SelectedIndex = modulo.unitsTemp
       
		
		chkApaisado.CheckState = IIf(modulo.apaisado <> 0, 1, 0)
		chkTemperature.CheckState = IIf(modulo.print_temperature <> 0, 1, 0)
        chkprint_colors.CheckState = IIf(modulo.color_print <> 0, 1, 0)
		chkAutoSave.CheckState = IIf(modulo.autosave <> 0, 1, 0)
        txtCompMs.Text = Str$(modulo.compensation_ms)
		optScreenshot.Checked = (modulo.report_type = 0)
		optDetailed.Checked = (modulo.report_type = 1)
		optMaximum.Checked = (modulo.peak_max = 1)
		optEvery.Checked = (modulo.peak_max = 0)
        txtThickness.Text = Str$(modulo.thickness)

        ' If the stored language has no .lan file, IndexOf gives -1 and nothing is selected. This
        ' assignment raises cmbIdioma_SelectedIndexChanged, which has no cargando check and
        ' reloads the texts.
        Me.cmbIdioma.SelectedIndex = Me.cmbIdioma.Items.IndexOf(modulo.idioma)

        ' Any positive direction shows index 1, and zero or negative shows index 0; cmdAceptar
        ' maps the index back to 1 or -1.
        cmbDirection.SelectedIndex = IIf(modulo.direction > 0, 1, 0)
        ' The items are boxed Integers, so SelectedItem = 0 here and the CInt value in Actualizar
        ' match by value.
        For i = -5 To 5
            cmbOffset.Items.Add(i)
        Next
        cmbOffset.SelectedItem = 0
        ' Positions are listed as "1", "2" and so on up to the first zero distance; with distances
        ' 120, 80, 0 only two entries appear, and list index i matches pos_distance(i).
        For i = 0 To UBound(modulo.pos_distance)
            If modulo.pos_distance(i) = 0 Then Exit For
            cmbShockPosition.Items.Add(Str(i + 1))
        Next
        Select Case modulo.StopPosition
            Case 0
                optStopPosition0.Checked = True
            Case 1
                optStopPosition1.Checked = True
            Case 2
                optStopPosition2.Checked = True
            Case 3
                optStopPosition3.Checked = True
            Case 4
                optStopPosition4.Checked = True
        End Select
        ' The shock position handler does not check cargando, so during load it copies the index
        ' back to frmData and recomputes the stop text, as the option CheckedChanged events above
        ' also do.
        cmbShockPosition.SelectedIndex = frmData.DefInstance.cmbPosition.SelectedIndex
        cargando = False
        Try
            ' Sent after cargando is cleared; any exception, such as from a closed port, is
            ' ignored, so the dialog still opens without a device.
            modulo.com.Write("&")
        Catch ex As Exception

        End Try

    End Sub
	
	''' <summary>
	''' Fields are copied back only here, so closing with Escape keeps their old values. Settings
	''' applied live (port, Kp, Ki, offset, teeth, stop position, language) stay changed either way.
	''' </summary>
	Private Sub cmdAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAceptar.Click
		
		If cmdGrabarColor.Enabled Then GrabarColor()
        If txtDyno.Text = "" Then txtDyno.Text = "ShockAnalyzer-1"
        dyno_name = txtDyno.Text
        ' CType raises an exception for non-numeric text, whereas the Val calls below give 0 for
        ' it.
        gear_teeth = CType(txtDientes.Text, Short)
		gear_conrod = CType(txtConRod.Text, Single)
        gear_type = CType(IIf(_optType_0.Checked, 0, 1), Short)
		idioma = Me.cmbIdioma.Text
        unitsForce = cmbForce.SelectedIndex
        unitsVel = cmbVel.SelectedIndex
        unitsTemp = cmbTemp.SelectedIndex
        ' If neither option is checked, peak_max keeps its previous value.
        If optMaximum.Checked Then peak_max = 1
        If optEvery.Checked Then peak_max = 0
        apaisado = chkApaisado.CheckState
        print_temperature = chkTemperature.CheckState

        tabla = 0
        color_print = chkprint_colors.CheckState
        modulo.maxLength = Val(txtMaxLength.Text)
        ' For example, "0" or "abc" both end up as 1.
        If modulo.maxLength < 1 Then modulo.maxLength = 1
        ch_scale(2) = Val(txtThermo.Text)
        gear_offset = Val(txtOffset.Text)
        autosave = chkAutoSave.CheckState
        modulo.compensation_ms = Val(txtCompMs.Text)
        ' Inverse of the mapping in Load: index 0 gives -1, and any other index gives 1.
        direction = IIf(cmbDirection.SelectedIndex > 0, 1, -1)
        modulo.thickness = Val(txtThickness.Text)
        vsd_maxrpm = Val(txtMaxRPM.Text)
        min_PWM = Val(txtMinPWM.Text)
        Kp = cmbKp.SelectedIndex
        Ki = cmbKi.SelectedIndex
        TeethToStop = Val(txtTeethToStop.Text)
        modulo.report_type = IIf(optDetailed.Checked, 1, 0)

        Me.Close()
    End Sub
	
	Private Sub frmConfiguracion_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			Me.Close()
		End If
		' Enter moves focus as Tab does, which raises the Validated handlers that clamp values and
		' send the teeth, port or target RPM.
		If KeyCode = System.Windows.Forms.Keys.Enter Then
			SendKeys.Send(vbTab)
		End If
	End Sub
	Private Sub pestaña_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pestaña.SelectedIndexChanged
        Static index As Short = pestaña.SelectedIndex
		' Load sets SelectedIndex to 0 (the designer leaves it at 1) once the form is Visible, so
		' the grid is built there, before Load selects the language (IdiomaGrid names its columns).
		If Not Me.Visible Then Exit Sub
        'Grid con los colores de cada canal
        If grd.Columns.Count = 0 Then
            ' The grid is built once, on the first tab change after the form is shown; later tab
            ' changes skip this block.
            Dim col As Short
            ' The column names "n", "1" and "2" are the keys IdiomaGrid uses to rename the
            ' headers.
            grd.Columns.Add("n", "Ensayo")
            grd.Columns.Add("1", "Fuerza")
            grd.Columns.Add("2", "Velocidad")

            IdiomaGrid()
            grd.EditMode = DataGridViewEditMode.EditProgrammatically
            grd.AllowUserToDeleteRows = False
            grd.AllowUserToAddRows = False
            grd.SelectionMode = DataGridViewSelectionMode.CellSelect

            grd.Rows.Add(8)

            For col = 1 To 8 'Con los 8 canales.
                With grd.Rows(col - 1)
                    .Cells(0).Value = CStr(col)
                    ' The mask keeps the low 24 bits, the RGB part of an OLE color; for example,
                    ' &H80FF0000 becomes &HFF0000. Column 1 takes ColorCanal(channel, 0) and
                    ' column 2 takes ColorCanal(channel, 1).
                    .Cells(1).Style.BackColor = FromOle(ColorCanal(col - 1, 0) And &HFFFFFF)
                    .Cells(2).Style.BackColor = FromOle(ColorCanal(col - 1, 1) And &HFFFFFF)
                End With
            Next
        End If
		index = pestaña.SelectedIndex
		
	End Sub
	
	Private Sub txtMaxLength_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMaxLength.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub cmdGrabarColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGrabarColor.Click
		GrabarColor()
	End Sub

	
	''' <summary>
	''' Copies each row's two cell colors into modulo.colores as OLE values and persists them; row 3
	''' is stored under keys "color03" and "1color03". Rows are read by the first-dimension index of
	''' colores, so the grid must have at least that many rows. Disabling the button tells
	''' cmdAceptar that nothing is left to save.
	''' </summary>
	Private Sub GrabarColor()
        Dim i As Short
		For i = 0 To UBound(modulo.colores, 1) - 1
            modulo.colores(i, 0) = ToOle(grd.Rows(i).Cells(1).Style.BackColor)
            modulo.colores(i, 1) = ToOle(grd.Rows(i).Cells(2).Style.BackColor)
            SaveSetting("ShockAnalyzer", "color", "color" & VB.Format(i, "00"), modulo.colores(i, 0))
            SaveSetting("ShockAnalyzer", "color", "1" & "color" & VB.Format(i, "00"), modulo.colores(i, 1))
        Next i
		cmdGrabarColor.Enabled = False
	End Sub

    Private Sub _pic_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _pic_0.Click
        _optType_0.Checked = True
    End Sub

    Private Sub _pic_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _pic_1.Click
        _optType_1.Checked = True
    End Sub

    ''' <summary>
    ''' Validated fires when focus leaves the combo, not on each selection. "COM7" gives port 7 and
    ''' "TCP" gives 0, which is then passed to AbrirPuerto.
    ''' </summary>
    Private Sub cmbCOM_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCOM.Validated
        If cargando Then Exit Sub
        'Establecemos el nuevo puerto (o simulacion)
        modulo.puerto = Val(Mid(cmbCOM.SelectedItem, 4))
        frmMain.DefInstance.AbrirPuerto(modulo.puerto, False)
    End Sub

    Private Sub grd_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellDoubleClick
        Dim cell As DataGridViewCell

        If e.ColumnIndex = 0 Then Exit Sub 'El numero de ensayo no

        cell = grd.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Dim dlgColor As New ColorDialog
        dlgColor.Color = cell.Style.BackColor
        ' Cancel leaves both the cell color and the save button as they were.
        If dlgColor.ShowDialog <> DialogResult.OK Then Exit Sub
        cell.Style.BackColor = dlgColor.Color
        ' Deselecting makes the new BackColor visible instead of the selection highlight.
        cell.Selected = False
        cmdGrabarColor.Enabled = True
        dlgColor = Nothing
    End Sub

    Private Sub cmbKp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKp.SelectedIndexChanged
        If cargando Then Exit Sub
        enviar("P", cmbKp.SelectedIndex)
    End Sub

    Private Sub cmbKi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKi.SelectedIndexChanged
        If cargando Then Exit Sub
        enviar("I", cmbKi.SelectedIndex)
    End Sub

    Private Sub txtDientes_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDientes.Validated
        Try
            com.Write("X")
            ' The tooth count goes out as a single character whose code is the number (60 is sent
            ' as Chr(60)); as in Load, write errors are ignored.
            com.Write(Chr(CType(Val(txtDientes.Text), Int32)))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies a value reported for key P, I, T or X and does nothing for other keys. Setting
    ''' cargando first stops the change handlers from sending the value straight back.
    ''' </summary>
    Public Sub Actualizar(ByVal key As String, ByVal dato As Long)
        cargando = True
        Select Case key
            Case "P"
                cmbKp.SelectedIndex = dato
                cmbKp.Enabled = True
            Case "I"
                cmbKi.SelectedIndex = dato
                cmbKi.Enabled = True
            Case "T"
                ' The offset comes back as it is sent, a signed byte (-3 is 253); the list holds
                ' Integers -5 to 5.
                dato = dato And 255
                If dato > 127 Then dato = dato - 256
                ' The CInt matters because a boxed Long does not equal an Integer item, so without
                ' it no item would match.
                cmbOffset.SelectedItem = CInt(dato)
                cmbOffset.Enabled = True
            Case "X"
                txtDientes.Text = dato
        End Select
        cargando = False
    End Sub

    Private Sub txtThickness_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThickness.Validated
        ' For example, "0" or an empty box becomes "1".
        If Val(txtThickness.Text) < 1 Then txtThickness.Text = 1
    End Sub

    Private Sub cmbOffset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOffset.SelectedIndexChanged

        If cargando Then Exit Sub
        Dim offset As Int64
        offset = Val(cmbOffset.SelectedItem)

        ' Negative offsets go out as a byte: -5 is sent as 251, and 4 stays 4. Actualizar reverses
        ' this.
        If offset < 0 Then offset = 256 + offset
        enviar("T", offset)
    End Sub

    Private Sub txtOffset_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOffset.MouseHover
        picHoles.Left = Frame1.Left
        ' Shows the hole picture at its natural size, aligned with Frame1's left edge; MouseLeave
        ' hides it again.
        picHoles.Top = 230
        picHoles.Width = picHoles.Image.Width
        picHoles.Height = picHoles.Image.Height
        picHoles.Visible = True

    End Sub

    Private Sub txtOffset_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOffset.MouseLeave
        picHoles.Visible = False
    End Sub

    Private Sub cmdTestMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestMax.Click
        ' The button text doubles as its state: msg(146) means idle and msg(147) means running.
        ' Each click toggles the text, the color and the RPM readout; this test drives the machine
        ' at MAX_PWM.
        If cmdTestMax.Text = msg(146) Then
            'Queremos testear la maquina
            ActualizarRPMbox(True)
            enviar("O", MAX_PWM)
            cmdTestMax.Text = msg(147)
            cmdTestMax.BackColor = Color.Red
        Else
            'Queremos parar la maquina
            PararLaMaquina()
            cmdTestMax.Text = msg(146)
            cmdTestMax.BackColor = Color.Green
            ActualizarRPMbox(False)
        End If
    End Sub

    Private Sub cmdTestMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestMin.Click

        If cmdTestMin.Text = msg(146) Then
            'Queremos testear la maquina
            ActualizarRPMbox(True)
            enviar("O", Val(txtMinPWM.Text))
            cmdTestMin.Text = msg(147)
            cmdTestMin.BackColor = Color.Red
        Else
            'Queremos parar la maquina
            PararLaMaquina()
            cmdTestMin.Text = msg(146)
            cmdTestMin.BackColor = Color.Green
            ActualizarRPMbox(False)
        End If


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Int drops the fraction, so 1234.7 shows as 1234.
        txtRPM.Text = Int(ch_value(0))
    End Sub

    Private Sub cmdTestPID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestPID.Click
        If cmdTestPID.Text = msg(146) Then
            'Queremos testear la maquina
            ActualizarRPMbox(True)
            ' The PID test sends the target RPM with key "R" instead of a fixed PWM with "O".
            enviar("R", Val(txtTestRPM.Text))
            cmdTestPID.Text = msg(147)
            cmdTestPID.BackColor = Color.Red
        Else
            'Queremos parar la maquina
            PararLaMaquina()
            cmdTestPID.Text = msg(146)
            cmdTestPID.BackColor = Color.Green
            ActualizarRPMbox(False)
        End If
    End Sub

    Private Sub txtTestRPM_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTestRPM.Validated
        ' While the PID test is running, a changed target is sent as soon as focus leaves the box.
        If cmdTestPID.Text = msg(147) Then enviar("R", Val(txtTestRPM.Text))
    End Sub

    ''' <summary>
    ''' Shows or hides the RPM readout, and when serie is true sends "R" on start and "S" on stop;
    ''' write errors are ignored.
    ''' </summary>
    Private Sub ActualizarRPMbox(ByVal estado As Boolean)
        lblRPM.Visible = estado
        txtRPM.Visible = estado
        If serie Then
            Try
                com.Write(IIf(estado, "R", "S"))
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub cmbStopPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActualizarTeethToStartToStop()
    End Sub

#Region "Teeth to stop"
    Private Sub optStopPosition0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStopPosition0.CheckedChanged
        ActualizarTeethToStartToStop()
    End Sub


    Private Sub optStopPosition1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStopPosition1.CheckedChanged
        ActualizarTeethToStartToStop()
    End Sub

    Private Sub optStopPosition2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStopPosition2.CheckedChanged
        ActualizarTeethToStartToStop()
    End Sub

    Private Sub optStopPosition3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStopPosition3.CheckedChanged
        ActualizarTeethToStartToStop()
    End Sub

    Private Sub optStopPosition4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStopPosition4.CheckedChanged
        ActualizarTeethToStartToStop()
    End Sub

    Private Sub cmbShockPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbShockPosition.SelectedIndexChanged
        frmData.DefInstance.cmbPosition.SelectedIndex = cmbShockPosition.SelectedIndex
        ActualizarTeethToStartToStop()
    End Sub

    ''' <summary>
    ''' The options are exclusive, so at most one sets StopPosition, and with none checked it keeps
    ''' its value. CheckedChanged fires for the option losing its check as well, so this runs twice
    ''' per switch with the same result. TeethToStop is re-read from the text each time, so an
    ''' edited value takes effect on the next option or position change.
    ''' </summary>
    Private Sub ActualizarTeethToStartToStop()
        If optStopPosition0.Checked Then modulo.StopPosition = 0
        If optStopPosition1.Checked Then modulo.StopPosition = 1
        If optStopPosition2.Checked Then modulo.StopPosition = 2
        If optStopPosition3.Checked Then modulo.StopPosition = 3
        If optStopPosition4.Checked Then modulo.StopPosition = 4
        modulo.TeethToStop = Val(txtTeethToStop.Text)
        txtPosToStop.Text = modulo.CalcularTeethToStartToStop(cmbShockPosition.SelectedIndex)

    End Sub
#End Region
    Private Sub cmdTestStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestStop.Click

        If cmdTestStop.Text = msg(146) Then
            'Queremos testear la maquina
            ActualizarRPMbox(True)
            ' The stop test drives the machine at the minimum PWM, the same value cmdTestMin uses.
            enviar("O", Val(txtMinPWM.Text))
            cmdTestStop.Text = msg(147)
            cmdTestStop.BackColor = Color.Red
        Else
            'Queremos parar la maquina
            PararLaMaquina()
            cmdTestStop.Text = msg(146)
            cmdTestStop.BackColor = Color.Green
            ActualizarRPMbox(False)
        End If

    End Sub

    ''' <summary>
    ''' Reloads the language texts into this form and renames the grid headers.
    ''' </summary>
    Private Sub cmbIdioma_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIdioma.SelectedIndexChanged
        idioma = Me.cmbIdioma.Text
        CargarIdioma()
        CambiarIdioma(Me)
        IdiomaGrid()

    End Sub

    ''' <summary>
    ''' Needs the columns created in pestaña_SelectedIndexChanged; before that, Columns("n") is
    ''' Nothing.
    ''' </summary>
    Private Sub IdiomaGrid()
        grd.Columns("n").HeaderText = msg(31)
        grd.Columns("1").HeaderText = msg(57)
        grd.Columns("2").HeaderText = msg(16)
    End Sub

    Private Sub txtCompMs_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompMs.Validated
        ' Clamps the value to 0..MAX_COMP: "25" becomes "10" and "-2" becomes "0". Non-numeric
        ' text stays as typed and is read as 0 by cmdAceptar.
        If Val(txtCompMs.Text) < 0 Then txtCompMs.Text = 0
        If Val(txtCompMs.Text) > MAX_COMP Then txtCompMs.Text = MAX_COMP
    End Sub
End Class
