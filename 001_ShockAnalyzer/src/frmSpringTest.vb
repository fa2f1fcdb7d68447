''' <summary>
''' Runs a spring test: loading drives the machine at minimum PWM, points the shared record Doc.at
''' at the spring-test state and, if no calibration has run yet, starts one. Each call to the public
''' addSample reads position and force from channels 4 and 5 and fits force against position by
''' least squares from running sums, counting laps flagged through state_machine.NewLap. A 100 ms
''' timer redraws the graph, and when the measured lap ends EndSpringTest stops the machine, draws
''' the fitted line, stores and saves offset and slope, then closes the form after a delay. Closing
''' stops the machine and clears Doc.at.
''' </summary>
Public Class frmSpringTest
    ''' <summary>
    ''' Sample cap: addSample drops samples once the given count reaches it, and Load uses it as the
    ''' upper bound of the channels array, which therefore has one row more.
    ''' </summary>
    Dim SPRING_TEST_MAX_LENGTH As Integer = 16000
    Dim SPRING_TEST_CHANNELS As Integer = 1

    ''' <summary>
    ''' Laps seen since loading; samples enter the fit only while this is at least 1, and reaching 2
    ''' after calibration ends the test.
    ''' </summary>
    Dim loop_spring_test As Short
    Dim graph As New CustomFP
    ''' <summary>
    ''' Timer value before which the tick handler discards lap flags.
    ''' </summary>
    Dim laps_count_from As Single

#Region " eventos de ventana "

    Private Sub frmSpringTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modulo.CambiarIdioma(Me)
        tmrSpringTest.Interval = 100
        Me.loop_spring_test = 0
        ' Doc.at must be set before addSample runs, since addSample and the fit write into it.
        Doc.at = state_machine.test_spring
        Doc.at.test_init = 0
        Doc.at.counter = 0
        Doc.at.max_test_length = SPRING_TEST_MAX_LENGTH
        ReDim Doc.at.channels(Doc.at.max_test_length, 8)
        state_machine.status_record = state_machine.ST_REC.ST_SPRING_TEST

		lblForceUnits.Text = str_force
		lblUnitsSlope.Text = str_force + "/" + str_pos

		graph.Init(springImage, Color.Black)
		graph.show_X_axis = True

        commsDLL.COMM_SetPwm(modulo.min_PWM)
        ' Lap flags raised in the first half second after the motor starts are cleared by each
        ' tick, so startup motion is not counted as a lap.
        laps_count_from = DateAndTime.Timer + 0.5

        If Not state_machine.primera_calibracion Then
            state_machine.StartCalibration()
            txtStatus.Text = msg(135)
            txtStatus.BackColor = Color.Orange
        Else
            txtStatus.Text = msg(115)
            txtStatus.BackColor = Color.Yellow
        End If
		frmMain.StatusBarPanel3.Text = txtStatus.Text

        tmrSpringTest.Enabled = True

    End Sub

    Private Sub frmSpringTest_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        modulo.PararLaMaquina()
        tmrSpringTest.Enabled = False
        state_machine.status_record = state_machine.ST_REC.ST_DATA_IDLE
        Doc.at = Nothing
    End Sub

    Private Sub frmSpringTest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets the form see Escape before any child control.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

#End Region

#Region " métodos "

    Private Sub tmrSpringTest_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSpringTest.Tick
        txtcontador.Text = CStr(state_machine.test_spring.counter)
        txtcontador.Refresh()
        ' Still inside the startup window: drop any lap flag and skip drawing.
        If (laps_count_from > DateAndTime.Timer) Then
            state_machine.NewLap = False
            Return
        End If
        graph.DrawGraph(springImage, loop_spring_test >= 1)
		springImage.Refresh()
	End Sub
	Public Sub addSample(ByRef cont As Long)
		' Static local, so the warning shows once per form while every further over-length sample
		' is still dropped.
		Static overflow As Boolean = False
		If cont >= SPRING_TEST_MAX_LENGTH Then
			If overflow = False Then
				overflow = True
				MessageBox.Show("Error: the machine is moving too slowly. Check Minimum PWM in the Options panel.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
			Return
		End If

		Dim current_pos, current_force As Single
		current_pos = modulo.ch_value(4)
        current_force = modulo.ch_value(5)
        graph.CheckMaxs(current_pos, current_force)

        ' Added before the lap check, so the sample carrying a new-lap flag still counts toward
        ' the lap just finished.
        If Me.loop_spring_test > 0 Then AddRegresionSample(current_pos, current_force)
        If state_machine.NewLap Then
            state_machine.NewLap = False
            Me.loop_spring_test += 1
            ' Without calibration: lap 1 gives loop 1 and returns; lap 2 gives loop 2, which ends
            ' calibration, clears the counter and sums and drops back to 1 so Case 1 starts the
            ' measured lap; lap 3 reaches Case 2. With calibration done, laps 1 and 2 map straight
            ' to Case 1 and Case 2.
            If Not state_machine.primera_calibracion Then
                If Me.loop_spring_test = 2 Then
                    state_machine.StopCalibration()
                    state_machine.primera_calibracion = True
                    Doc.at.counter = 0
                    InitRegresion()
                    Me.loop_spring_test = 1
                Else
                    Return
                End If
            End If
			Select Case Me.loop_spring_test
				Case 1
					state_machine.StopCalibration()
					txtStatus.Text = msg(99)
					txtStatus.BackColor = Color.LightGreen
					Doc.at.test_init = Doc.at.counter
				Case 2
					txtStatus.Text = msg(51)
					txtStatus.BackColor = Color.Green
					EndSpringTest()
			End Select
			frmMain.StatusBarPanel3.Text = txtStatus.Text
		End If
	End Sub

	Private Sub DrawSpringLine()
        ' The offset is the fitted force mid-range, so the line runs half the span each way; min
        ' 0, max 100, slope 2, offset 150 gives ends at 50 and 250.
        Dim dif_x As Single = graph.MaxPosT - graph.min_pos
        Dim dif2_y As Single = dif_x * Doc.at.spring_slope / 2
        graph.DrawLine(graph.min_pos, Doc.at.spring_offset - dif2_y, graph.MaxPosT, Doc.at.spring_offset + dif2_y, Pens.Yellow)
    End Sub

    Private Sub EndSpringTest()
        ''Prepara la ventana para nuevo patín de prova
        tmrSpringTest.Enabled = False
        PararLaMaquina()
        state_machine.status_record = state_machine.ST_REC.ST_DATA_IDLE
        graph.DrawGraph(springImage, True)
        DrawSpringLine()
        springImage.Refresh()

        latest_spring_offset = Doc.at.spring_offset
        latest_spring_slope = Doc.at.spring_slope

        ' UpdateResults reads the latest_ values, so they are copied first.
        UpdateResults()
        cmdClose.Enabled = True
        ' tmrClose closes the form on its second tick, leaving the results on screen meanwhile.
        tmrClose.Enabled = True
		spring_test_date_str = DateTime.Now.ToString
		' Saved through the VB application settings so the last offset, slope and date persist
		' between runs.
		SaveSetting("ShockAnalyzer21", "main", "spring_offset", Str(latest_spring_offset))
        SaveSetting("ShockAnalyzer21", "main", "spring_slope", Str(latest_spring_slope))
        SaveSetting("ShockAnalyzer21", "main", "spring_test_date", spring_test_date_str)
        Refresh()
    End Sub

    Private Sub UpdateResults()
		txtOffset.Text = Format(ToUserUnits(latest_spring_offset, UT.FORCE), "0.000")
		txtSlope.Text = Format(ToUserUnits(latest_spring_slope, UT.SLOPE), "0.000")
    End Sub

#End Region

#Region " mosntats regressió lineal "
    ''' <summary>
    ''' Running sums for the least-squares fit, so no points need storing.
    ''' </summary>
    Dim pxy As Double
    Dim sx, sy, sx2, sy2 As Double
    Dim min_x, max_x As Single
    Dim spring_samples As Long

    Private Sub InitRegresion()
        pxy = 0
        sx = 0
        sy = 0
        sx2 = 0
        sy2 = 0
        spring_samples = 0
        min_x = 10000
        max_x = -10000
    End Sub

    Private Sub AddRegresionSample(ByVal x As Single, ByVal y As Single)
        ''Executa el calcul de la regressió lineal punt a punt
        If x < min_x Then min_x = x 'calcul esquitxos sobre min i max postot
        If x > max_x Then max_x = x
        sx += x
        sy += y
        sx2 += (x * x)
        sy2 += (y * y)
        pxy += (x * y)
        spring_samples += 1

        ' Slope = (n·Σxy − Σx·Σy)/(n·Σx² − (Σx)²); points (0,0) and (1,2) give den 1, slope 2,
        ' intercept 0. With one sample, or all x equal, den is 0 and slope becomes 10000.
        Dim den As Double = (spring_samples * sx2 - sx * sx)
        If den <> 0 Then
            Doc.at.spring_slope = (spring_samples * pxy - sx * sy) / den
        Else
            Doc.at.spring_slope = 10000
        End If

		' Intercept at position zero: mean force minus slope times mean position.
		Doc.at.spring_offset = (sy - Doc.at.spring_slope * sx) / spring_samples
		'la offset ahora depende del slope, por lo que hay que reajustarla antes de utilizarla:
		Doc.at.spring_offset = Doc.at.spring_offset + Doc.at.spring_slope * (graph.MaxPosT + graph.min_pos) / 2
	End Sub

#End Region

#Region " controles "

	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub

	Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
		' First tick only arms, so the close comes one full interval after the timer is enabled.
		Static armed As Boolean = False
		If armed Then
			Me.Close()
		Else
			armed = True
		End If
	End Sub

#End Region

End Class
