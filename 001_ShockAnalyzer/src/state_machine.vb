Option Strict Off
Option Explicit On

''' <summary>
''' Recording state and the link to the machine: the port, the connection flags and the test being
''' recorded.
''' </summary>
Module state_machine
    Public Enum ST_REC
        ST_NODATA
        ST_DATA_IDLE
        ST_SPRING_TEST
        ''' <summary>A recorded test: laps turned before a step is recorded.</summary>
        ST_WAITING
        ''' <summary>A recorded test: the step's laps being recorded.</summary>
        ST_RECORDING
    End Enum
    Public status_record As ST_REC = ST_REC.ST_NODATA

    ''' <summary>1 while data arrives from the machine, 0 otherwise.</summary>
    Public conectado As Short
    ''' <summary>Set when the machine answered since the last tmrRun tick.</summary>
    Public eco As Boolean
    Public ultimo_ensayo As Single
    Friend frmConfiguracion_ As frmConfiguracion
    Public fauto As frmAuto

    Public speed_filter_size As Integer
    Public filter_size As Double
    Public pot_pos_min As Single
    Public move_target As Integer
    Public primera_calibracion As Boolean
    Public NewLap As Boolean
    Public test_spring As New TestDoc
    ''' <summary>The test being recorded (Run), added to the grid by EndOfTest.</summary>
    Public test_rec As TestDoc
    Public frmSpringTest_ As frmSpringTest
    ''' <summary>Scales the samples are read with (SetDataScales).</summary>
    Public force_scale, temp_scale, pos_scale As Single

    ' A lap ends at the bottom of the stroke: the speed turns from below -LAP_SPEED to above it.
    Const LAP_SPEED As Single = 1
    Private calibrating, going_down, going_up As Boolean
    ' Last position readings and times, for the speed
    Private xs() As Single, ts() As Double
    ' Time of the first sample stored
    Private t0 As Double
    ' Set once the machine turns during a move
    Private turned As Boolean
    ' Peaks of the lap running
    Private lap_rpm_max, lap_speed_max, lap_force_top, lap_force_bottom As Single
    ' When the last record came (DateAndTime.Timer)
    Private last_record As Double
    ' Steps of the recorded test still to run ("speed,wait,record;"), and laps left in this one
    Private seq As String
    Private wait_laps, record_laps As Integer

    ''' <summary>
    ''' Opens port p (closing the one open) and starts reading it. Returns True only when Open
    ''' raises no error; otherwise shows the error unless nomsg.
    ''' </summary>
    Public Function OpenPort(ByRef p As Short, Optional ByVal nomsg As Boolean = False) As Boolean
        puerto = p
        serie = False
        If com.IsOpen Then
            com.Close()
        End If
        On Error GoTo open_error

        SetDataScales()
        com.Open(p, 115200, 8, comms.DataParity.Parity_None, comms.DataStopBit.StopBit_1, 32000)
        frmMain.DefInstance.tmrReadCommData.Enabled = True
        serie = com.IsOpen
        OpenPort = True
        Exit Function
open_error:
        If Not nomsg Then
            MsgBox(Err.Description, MsgBoxStyle.Information, "COM" & CStr(puerto))
        End If
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Runs after each read of the FIFO: with no record from the machine for over a second the
    ''' link is shown as down and the channel values are zeroed.
    ''' </summary>
    Public Sub CheckConnection()
        If DateAndTime.Timer - last_record < 1 And DateAndTime.Timer >= last_record Then Exit Sub
        If conectado = 0 Then Exit Sub
        conectado = 0
        Dim i As Integer
        For i = 0 To UBound(ch_value)
            ch_value(i) = 0
        Next i
    End Sub

    Public Sub StopDataTransfer()
        COMM_Stop_Record()
        status_record = ST_REC.ST_NODATA
    End Sub

    ''' <summary>
    ''' Takes one record from the link. A sample sets ch_value (see the channel layout), the lap
    ''' (NewLap), the calibration and a move's end, and is stored in the test being recorded or in
    ''' the spring test (frmSpringTest_.addSample); a reply goes to frmConfiguracion_.
    ''' </summary>
    Public Sub ReadFifo()
        Dim s() As Double = COMM_Read_FIFO()
        If s Is Nothing Then Exit Sub
        eco = True
        last_record = DateAndTime.Timer
        If s(0) = Asc("#") Then
            version = s(1)
            Exit Sub
        ElseIf s(0) <> 0 Then
            If Not frmConfiguracion_ Is Nothing Then frmConfiguracion_.Actualizar(Chr(s(0)), s(1))
            Exit Sub
        End If

        Dim t As Double = s(1), pot As Single = s(2), i As Integer
        Dim lap, top As Boolean
        ' Load cell, with its zero; 16-bit two's complement, e.g. 65535 is -1
        ch_raw(1) = s(3)
        For i = 0 To UBound(load_cell_raw_filtered) - 1
            load_cell_raw_filtered(i) = load_cell_raw_filtered(i + 1)
        Next
        load_cell_raw_filtered(UBound(load_cell_raw_filtered)) = s(3)
        Dim d As Long = s(3) - loadcell_zero
        If d > 32767 Then d = d - 65536
        If d < -32768 Then d = d + 65536
        ch_value(1) = d * force_scale
        ch_value(5) = ch_value(1)
        ch_value(2) = s(4) * temp_scale
        ch_value(0) = s(5)
        ' While calibrating, the lowest reading is the bottom of the stroke
        If calibrating And (pot_pos_min = 0 Or pot < pot_pos_min) Then pot_pos_min = pot
        ch_value(4) = (pot - pot_pos_min) * pos_scale

        ' Speed over the last speed_filter_size samples, from the readings (a calibration
        ' meanwhile does not change it)
        Dim n As Integer = Math.Max(speed_filter_size, 1)
        If xs Is Nothing OrElse UBound(xs) <> n Then
            ReDim xs(n), ts(n)
            For i = 0 To n : xs(i) = pot : ts(i) = t - (n - i) : Next
        End If
        For i = 0 To n - 1
            xs(i) = xs(i + 1) : ts(i) = ts(i + 1)
        Next
        xs(n) = pot : ts(n) = t
        ch_value(3) = (xs(n) - xs(0)) * pos_scale / (ts(n) - ts(0))

        If ch_value(3) < -LAP_SPEED Then going_down = True
        If ch_value(3) > LAP_SPEED And going_down Then
            going_down = False
            lap = True
            NewLap = True
        End If
        ' Peaks of each lap, shown by frmData: every lap's, or with peak_max the fastest lap's
        lap_rpm_max = Math.Max(lap_rpm_max, ch_value(0))
        lap_speed_max = Math.Max(lap_speed_max, Math.Abs(ch_value(3)))
        lap_force_top = Math.Max(lap_force_top, ch_value(1))
        lap_force_bottom = Math.Min(lap_force_bottom, ch_value(1))
        If lap Then
            If peak_max = 0 Or max_peak_speed < lap_speed_max Then
                peak_detected = True
                max_peak_rpm = lap_rpm_max
                max_peak_speed = lap_speed_max
                max_peak_force = lap_force_top
                min_peak_force = lap_force_bottom
            End If
            lap_rpm_max = 0 : lap_speed_max = 0 : lap_force_top = 0 : lap_force_bottom = 0
        End If
        If ch_value(3) > LAP_SPEED Then going_up = True
        If ch_value(3) < -LAP_SPEED And going_up Then
            going_up = False
            top = True
        End If

        ' TDC and BDC moves: calibrated at the first bottom, then stopped at the target; a machine
        ' stopped meanwhile (second click) ends the move too
        If move_target <> 0 Then
            If calibrating And lap Then StopCalibration()
            If Not calibrating And ((move_target = 2 And lap) Or (move_target = 3 And top)) Then
                PararLaMaquina()
                EndMove()
            ElseIf ch_value(0) = 0 And turned Then
                EndMove()
            End If
            If ch_value(0) > 0 Then turned = True
        End If

        Select Case status_record
            Case ST_REC.ST_SPRING_TEST
                Store(test_spring, t)
                If Not frmSpringTest_ Is Nothing Then frmSpringTest_.addSample(test_spring.counter)
                If test_spring.counter < test_spring.max_test_length Then test_spring.counter += 1
            Case ST_REC.ST_WAITING, ST_REC.ST_RECORDING
                If lap Then
                    If status_record = ST_REC.ST_WAITING Then
                        wait_laps = wait_laps - 1
                        If wait_laps < 0 Then status_record = ST_REC.ST_RECORDING
                    Else
                        record_laps = record_laps - 1
                        If record_laps <= 0 Then NextStep()
                    End If
                End If
                If status_record = ST_REC.ST_RECORDING Then
                    If test_rec.counter > test_rec.max_test_length Then
                        EndOfTest()
                    Else
                        Store(test_rec, t)
                        test_rec.counter += 1
                    End If
                End If
        End Select
    End Sub

    ''' <summary>Row counter of d gets channels 0 to 5 and the time since row 0.</summary>
    Private Sub Store(ByVal d As TestDoc, ByVal t As Double)
        If d.counter > UBound(d.channels, 1) Then Exit Sub
        If d.counter = 0 Then t0 = t
        Dim c As Integer
        For c = 0 To 5
            d.channels(d.counter, c) = ch_value(c)
        Next
        d.channels(d.counter, 6) = t - t0
    End Sub

    Private Sub EndMove()
        move_target = 0
        If status_record = ST_REC.ST_NODATA Then COMM_Stop_Record()
    End Sub

    ''' <summary>
    ''' Run (F5, menu, toolbar). During a recorded test it ends the test. Otherwise frmData takes
    ''' the test's name and sequence and the test starts: each step sets its speed, turns its wait
    ''' laps, then records its laps. Presses within 0.4 s of the last one are dropped; past
    ''' midnight the clock starts again from 0, and so does the last press.
    ''' </summary>
    Public Sub BotonPulsado()
        Static asked As Boolean
        If DateAndTime.Timer < ultimo_ensayo - 1 Then ultimo_ensayo = ultimo_ensayo - 86400
        If DateAndTime.Timer < ultimo_ensayo + 0.4 Then Exit Sub
        ultimo_ensayo = DateAndTime.Timer

        If status_record = ST_REC.ST_WAITING Or status_record = ST_REC.ST_RECORDING Then
            EndOfTest()
            Exit Sub
        End If
        ' Asked once per run of the program
        If conectado = 0 And Not asked Then
            asked = True
            If MsgBox(msg(43), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.No Then Exit Sub
        End If

        status_record = ST_REC.ST_DATA_IDLE
        frmData.DefInstance.ShowDialog()
        If frmData.DefInstance.abortar Then
            StopDataTransfer()
            Exit Sub
        End If
        If single_test Then RemoveAll()

        test_rec = New TestDoc
        test_rec.name = test_Name
        test_rec.max_test_length = maxLength * 1000
        ReDim test_rec.channels(test_rec.max_test_length, 6)
        seq = test_seq
        SiguienteNombre()
        frmMain.DefInstance.StatusBarPanel3.Text = msg(96)
        COMM_Start_Record()
        NextStep()
    End Sub

    ''' <summary>Sets the speed of the next step and waits for its laps; after the last step the test ends.</summary>
    Private Sub NextStep()
        If seq = "" Then
            EndOfTest()
            Exit Sub
        End If
        ActualizarFrecuencia(Val(parse(seq, ",")), test_stroke)
        wait_laps = Val(parse(seq, ","))
        record_laps = Val(parse(seq, ";"))
        test_rec.number_of_subtests = test_rec.number_of_subtests + 1
        status_record = ST_REC.ST_WAITING
    End Sub

    ''' <summary>
    ''' Escape, Run or the end of the sequence: stops the machine and its data. A recorded test is
    ''' added as the last grid row, made current, saved with autosave, and drawn.
    ''' </summary>
    Public Sub EndOfTest()
        Dim recorded As Boolean = (status_record = ST_REC.ST_WAITING Or status_record = ST_REC.ST_RECORDING)
        PararLaMaquina()
        StopDataTransfer()
        If Not recorded Then Exit Sub

        Dim f As frmMain = frmMain.DefInstance
        f.StatusBarPanel3.Text = msg(51)
        test_rec.comments = test_comment
        test_rec.date_str = CStr(Now)
        test_rec.multi = multi_test
        test_rec.sensor_length = gear_teeth
        doc_AddTest(test_rec)
        at.ApplyFiltersToTest()
        at.Recalculate()
        ' Marks the new test as changed; with autosave this writes its file
        at.SetChanged(current_test, "*")
        f.LoadSpeedCombo()
        Reset_Zoom()
        ReDrawAll()
    End Sub

    ''' <summary>
    ''' Starts the position sensor's calibration: pot_pos_min follows the lowest reading until
    ''' StopCalibration.
    ''' </summary>
    Public Sub StartCalibration()
        pot_pos_min = 0
        calibrating = True
    End Sub

    Public Sub StopCalibration()
        If Not calibrating Then Exit Sub
        calibrating = False
        primera_calibracion = True
        frmMain.DefInstance.lblpos.Visible = True
    End Sub

    ''' <summary>
    ''' With the machine set turning, stops it at target: 2 the bottom of the stroke (BDC), 3 the
    ''' top (TDC). move_target holds the target until then; the data runs meanwhile.
    ''' </summary>
    Public Sub MoveToPos(ByVal target As Integer)
        move_target = target
        turned = False
        COMM_Start_Record()
    End Sub
End Module
