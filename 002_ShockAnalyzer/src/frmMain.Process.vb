' Turns recorded test samples into plotted curves and summary figures, and handles the main form's
' serial port, grid and toolbar events. For each sample, proceso reads the canal array at
' contador, works out angle, position, speed, force and temperature, and either draws a segment
' through dibuja_linea or adds the values to per-point sums. It then advances contador, pos and
' tiempo. Flags shared across calls (primero, segundo, resetDibuja, avg_ant, Ox0/Oy0) carry state
' from one sample to the next, so primero must be True on a test's first sample. FinProceso then
' writes the test's extremes to its grid row and widens the MAX_* scale limits.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs after a test's samples have been processed. The MAX_* limits can only grow here, so
	''' they end up covering every test processed since they were last set. After that, the test's
	''' summary is copied into grid row num_ensayo.
	''' </summary>
	Private Sub FinProceso()
        If grd.RowCount = 0 Then Exit Sub

        If tiempo > MAX_SEC Then
            MAX_SEC = tiempo
        End If
        ' minSpeed is the most negative speed seen, so its magnitude is what gets compared with
        ' the speed limit.
        If Math.Abs(minSpeed) > MIN_SPEED Then
            MIN_SPEED = Math.Abs(minSpeed)
        End If

        If maxSpeed > MAX_SPEED Then
            MAX_SPEED = maxSpeed
        End If

        ' Keeps MAX_SPEED at least as large as MIN_SPEED, so that one value bounds speeds in both
        ' directions.
        If MIN_SPEED > MAX_SPEED Then
            MAX_SPEED = MIN_SPEED
        End If

        If maxPos > MAX_POS Then
            MAX_POS = maxPos
        End If

        If Fcom > MAX_FORCE Then
            MAX_FORCE = Fcom
        End If

        If Ften > MAX_FORCE Then
            MAX_FORCE = Ften
        End If

        If maxtemp > MAX_TEMP Then
            MAX_TEMP = maxtemp
        End If

        ' A negative num_ensayo means no row is selected, so nothing is written. cargando is set
        ' so that grd_CellValueChanged does not count these code-made values as user edits.
        If num_ensayo >= 0 Then
            cargando = True
            With grd.Rows(num_ensayo)
                .Cells("Time").Value = redondeo(tiempo, 2)
                .Cells("Vmax").Value = cadena_maxspeed
                ' The cadena strings are ';'-separated lists. Appending one ';' and then replacing
                ' every ';' gives one value per line, each followed by its unit: "1.2;3.4" becomes
                ' " 1.2 <str_speed>CRLF3.4 <str_speed>CRLF".
                .Cells("Vmax").ToolTipText = " " + Replace(cadena_maxspeed & ";", ";", " " & str_speed & vbCrLf)
                .Cells("Ften").Value = cadena_maxforce
                .Cells("Ften").ToolTipText = " " + Replace(cadena_maxforce & ";", ";", " " & str_force & vbCrLf)
                .Cells("Fcom").Value = cadena_minforce
                .Cells("Fcom").ToolTipText = " " + Replace(cadena_minforce & ";", ";", " " & str_force & vbCrLf)
                ' maxtemp is in user units already, less the 30 that the plot takes off in ºF
                .Cells("tmax").Value = redondeo(maxtemp + IIf(offset_temp > 0, 30, 0), 1)
                .Cells("length").Value = test_length
                ' Keeps the raw signed extremes as "max;min", so they are not converted like the
                ' display strings.
                .Cells("maximos").Value = maxSpeed & ";" & minSpeed
            End With
            cargando = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the open succeeds; on error it returns the default False and shows
    ''' the error unless nomsg is set. serie mirrors com.IsOpen, and tmrRun_Tick does nothing while
    ''' it is False. mnCom_Click passes 0 to turn the port off: any open port is closed before the
    ''' new attempt.
    ''' </summary>
    Public Function AbrirPuerto(ByRef p As Short, Optional ByVal nomsg As Boolean = False) As Boolean

        puerto = p
        serie = False
        If com.IsOpen Then
            com.Close()
        End If
        ' The handler is armed only after the close, so only a failure of Open jumps to e1.
        On Error GoTo e1

        com.Open(p, 115200, 8, comms.DataParity.Parity_None, comms.DataStopBit.StopBit_1, 32000)
        tmrReadCommPort.Enabled = True
        puerto = p
        serie = com.IsOpen
        AbrirPuerto = True
        Exit Function
e1:
        If Not nomsg Then
            ' puerto was already set to p at the top, so the caption names the port that failed.
            MsgBox(Err.Description, MsgBoxStyle.Information, "COM" & CStr(puerto))
        End If
        On Error GoTo 0
    End Function

	
    ''' <summary>
    ''' Makes at most two attempts. The first uses the given directory; if ChDir fails, directorio
    ''' is cleared, and the second pass uses C:\TMP\, creating it first. An empty argument goes
    ''' straight to C:\TMP\. If both attempts fail, ruta ends up empty. Because directorio is ByRef,
    ''' the caller sees the directory actually used.
    ''' </summary>
    Private Sub Cambiar_dir(ByRef directorio As String)
        Dim i As Short
        For i = 1 To 2
            If directorio = "" Then                                'Si hace mas de una vez, directorio viene con el directorio anterior
                directorio = "C:\TMP\"
                On Error Resume Next                    'MKDIR gives error if directory exists
                MkDir(directorio)
                On Error GoTo 0
            End If

            On Error Resume Next                        'CHDIR may return error if invalid path in directorio
            ChDir(directorio)

            If Err.Number Then
                MsgBox(Err.Description, MsgBoxStyle.Information)
                directorio = ""
            Else
                Exit For
            End If
            On Error GoTo 0
        Next i

        ruta = directorio

        ' The caption shows the working directory so the user can see where files go.
        Me.Text = "ShockAnalyzer. V1.7.20  " & directorio

    End Sub

    Private Sub curva_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles curva.DoubleClick
        redibujar()
    End Sub
	
	''' <summary>
	''' Each toolbar button reuses its menu handler and passes the menu item as sender, so both
	''' paths run the same code.
	''' </summary>
	Private Sub cmdMenu_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_0.Click
		mnNuevo_Click(mnNuevo, New System.EventArgs())
		
	End Sub
	
	
	Private Sub cmdMenu_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_1.Click
		mnAbrir_Click(mnAbrir, New System.EventArgs())
		
	End Sub
	
	
	Private Sub cmdMenu_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_2.Click
		mnGuardarComo_Click(mnGuardarComo, New System.EventArgs())
		
	End Sub
	
	
	Private Sub cmdMenu_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_3.Click
		mnDir_Click(mnDir, New System.EventArgs())
		
	End Sub
	
	
	Private Sub cmdMenu_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_4.Click
		mnRun_Click(mnRun, New System.EventArgs())
		
	End Sub
	
	
    Private Sub cmdMenu_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_5.Click
		mnPreview_Click(mnPreview, New System.EventArgs())
		
	End Sub
	
	
    Private Sub cmdMenu_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_6.Click
        mnImprimir_Click(mnImprimir, New System.EventArgs())

    End Sub


    Private Sub cmdConf_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConf.Click
		mnConfiguracion_Click(mnConfiguracion, New System.EventArgs())
	End Sub
	
	
    Private Sub cmdLoadCell_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadCell.Click
        Dim f As New frmLoadCell()
        f.ShowDialog()
    End Sub

	Private Sub cmdMenu_9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_9.Click
		mnAcerca_Click(mnAcerca, New System.EventArgs())
	End Sub
	
	''' <summary>
	''' Replaces test num_ensayo's samples in the one-based ensayos collection while keeping their
	''' position. For example, with 3 tests and num_ensayo = 1, item 2 is removed and canal is
	''' inserted before index 2. For the last test (num_ensayo = 2), item 3 is removed and canal is
	''' appended, since there is no item to insert before.
	''' </summary>
	Private Sub ActualizaEnsayo()
        ensayos.Remove(num_ensayo + 1)
        If num_ensayo < total_ensayos - 1 Then
            ensayos.Add(canal, , num_ensayo + 1)
        Else
            ensayos.Add(canal)
        End If

    End Sub

	''' <summary>
	''' Reports a test as empty when the average of channel 0 over samples 1..test_length is below
	''' 20% of its peak. With 100 samples and a peak of 50, the limit is 0.2*50*100 = 1000, so a sum
	''' of 800 counts as empty. Because maxforce starts at 0, a test with no positive sample has a
	''' limit of 0 and is empty whenever its sum is negative.
	''' </summary>
	Private Function EnsayoVacio() As Boolean
		
        Dim i As Integer
        Dim amp As Single
        Dim maxforce As Single
        Dim n As Single
        n = test_length
        For i = 1 To test_length
            amp = amp + canal(i, 0)
            If canal(i, 0) > maxforce Then
                maxforce = canal(i, 0)
            End If
        Next i
		If amp < (maxforce * n) * 0.2 Then
			EnsayoVacio = True
        End If
		
	End Function

    ''' <summary>
    ''' Processes one sample, canal(contador, ...), and must be called in sample order. Each call
    ''' reads the previous call's avg_ant, pos, ang_leido, pos_vel_ant and speed. im is not read
    ''' here. gr is only passed on to dibuja_linea, and dibujar=False still updates every value but
    ''' draws nothing.
    ''' </summary>
    Public Sub proceso(Optional ByVal im As System.Drawing.Image = Nothing, Optional ByVal gr As System.Drawing.Graphics = Nothing, Optional ByVal dibujar As Boolean = True)
        Dim ultimo As Boolean
        Dim ant_igual As Boolean
        Dim aux As Single
        Dim avg As Double

        Dim pos_vel As Double

        ' On a test's first sample, the turn tracking restarts: the angle goes back to
        ' AnguloInicial and the point index to 1.
        If primero Then
            avg_ant = 0
            ang_leido = AnguloInicial
            pos = 1
        End If

        avg = canal(contador, MEASURE.TIME_INC)

        If Not primero And pos = 1 Then
            avg = (canal(contador - 1, MEASURE.TIME_INC) + canal(contador - 2, MEASURE.TIME_INC)) / 3
        End If

        force = canal(contador, MEASURE.FORCE)
        ' When not averaging, a sample whose force repeats the previous one is not drawn.
        ' ant_igual also keeps it out of the per-point sums below.
        If contador > 0 And Not Average And pos > 2 Then
            If canal(contador, MEASURE.FORCE) = canal(contador - 1, MEASURE.FORCE) Then
                dibujar = False
                ant_igual = True
            End If
        End If

        temp = ToUserUnits(canal(contador, MEASURE.TEMP), UT.TEMP)
        ' The 30 taken off here is added back by FinProceso when it writes the maximum temperature
        ' to the grid.
        If offset_temp > 0 Then
            temp = temp - 30
        End If

        ' A time increment more than 1.5 times the previous one marks the start of a new turn. For
        ' example, avg_ant = 2.0 and avg = 3.1 exceeds 3.0. Every vueltas_multi turns,
        ' current_speed steps to the next speed. avg_ant is not updated on that sample, so the
        ' long gap does not become the new baseline. pos > 5 stops the first points of a turn from
        ' triggering this.
        If (avg > (avg_ant * 1.5)) And (avg_ant > 0) And pos > 5 Then
            vueltas = vueltas + 1
            If loop_current_speed = vueltas_multi - 1 Then
                loop_current_speed = 0
                current_speed = current_speed + 1
            Else
                loop_current_speed = loop_current_speed + 1
            End If
            ang_leido = AnguloInicial
            ultimo = True
        Else
            ang_leido = ang_leido + inc_ang
            avg_ant = avg
        End If

        If avg_ant > 0 Then
            ' Moves the angle back by the delay, converted to degrees at the current rate of
            ' inc_ang per avg_ant. With inc_ang = 10, avg_ant = 2 and test_delay = 1, the angle
            ' moves back by 5.
            angulo_compensado = ang_leido - (test_delay * inc_ang / avg_ant)
        Else
            angulo_compensado = ang_leido
        End If
        If modo <> mode.FP And modo <> mode.FPT Then
            angulo_compensado = angulo_compensado + inc_ang / 2
        End If

        ' CalcularPosicion is given the compensated angle and position. From here on, position is
        ' treated as the new position in raw units, and it is converted to user units on the next
        ' line.
        pos_vel = CalcularPosicion(angulo_compensado, position)

        position = ToUserUnits(position, UT.POS)
        force = ToUserUnits(force, UT.FORCE)
        ' Subtracts the force of a linear spring at this position: offset plus slope times
        ' position.
        If chkCompensate.Checked Then
            force = force - (test_spring_offset + test_spring_slope * position)
        End If

        '-------------------------------
        '--- Calculo de velocidades  ---
        '-------------------------------

        If avg > 0 And (Not primero) Then
            ' Speed is the previous minus the current pos_vel, divided by the sample's time
            ' increment. It stays 0 on the first sample or when the increment is 0, because there
            ' is no previous point.
            speed = ToUserUnits(((pos_vel_ant - pos_vel) / avg), UT.VEL)
            If Not hacer_media() Then
                comprobar_limites(primero)
            End If
        Else
            speed = 0
        End If
        pos_vel_ant = pos_vel

        '--------------------------------------
        elejir_valor_X()
        ' Extremes are tracked only when per-point averaging is off; with averaging on, the
        ' samples go into sums instead.
        If Not hacer_media() Then
            comprobar_limites(primero)
        End If

        Dim escribir_zona_t As Boolean = True

        pos_vel = IIf(modo = mode.FPT, position, speed) * escala_pos

        ' Keeps each point's position of the current turn by point index. Regresion reads these
        ' values as its X values.
        If pos <= test_teeth And Not primero Then
            tmp_pos(pos) = position
        End If

        ' Draws only the selected speed, or every speed when test_view_speed is 0. Anything else
        ' only updates state.
        If ((loop_current_speed > -1) And ((current_speed = test_view_speed) Or (test_view_speed = 0))) Then
        Else
            dibujar = False
        End If

        ' With averaging on, each point index gathers sums of speed, force and position plus a
        ' count in vueltas_pos. Samples with a repeated force are skipped.
        If hacer_media() Then
            zonas(pos) = escribir_zona_t
            If pos <= test_teeth And Not primero Then
                If Not ant_igual Then
                    mSpeed(pos) = mSpeed(pos) + speed
                    mForce(pos) = mForce(pos) + force
                    mPos(pos) = mPos(pos) + position
                    vueltas_pos(pos) = vueltas_pos(pos) + 1
                End If
            End If
        Else
            If modo <> mode.PFV Then
                If dibujar Then
                    dibuja_linea(gr, escribir_zona_t)
                End If

            End If
        End If

        ' After a turn boundary the next sample is point 1; otherwise the index moves on.
        If ultimo Then
            pos = 1
        Else : pos = pos + 1
        End If

        contador = contador + 1
        tiempo = tiempo + avg
        speed_ant2 = speed_ant
        speed_ant = speed
        primero = False
        ' Speed is 0 on the first sample, so dibuja_linea waits for segundo to clear before
        ' drawing in the speed-based modes.
        If pos = 3 Then
            segundo = False
        End If
    End Sub

    ''' <summary>
    ''' Picks the X-axis quantity for the current mode: elapsed time, position, signed speed, or
    ''' absolute speed. A mode not listed leaves valorX as it was.
    ''' </summary>
    Private Sub elejir_valor_X()
        Select Case modo
            Case mode.FPT
                valorX = tiempo
            Case mode.FVT
                valorX = tiempo
            Case mode.FP
                valorX = position
            Case mode.FV
                valorX = speed
            Case mode.FVP
                valorX = Math.Abs(speed)
            Case mode.PFV
                valorX = Math.Abs(speed)
        End Select
    End Sub

	
	''' <summary>
	''' The parameter primero hides the field of the same name. On a first sample, the speed
	''' extremes are skipped because speed is still 0 there. Compression forces are negative, so
	''' Fcom stores their magnitude, while pfv_force_min keeps the signed force. Each time a new
	''' force peak appears, the per-speed tables record that force along with the speed extreme
	''' reached so far.
	''' </summary>
	Private Sub comprobar_limites(ByVal primero As Boolean)
		
        If Not primero Then
            If speed > maxSpeed Then maxSpeed = speed : pos_max_speed = pos
            If speed < minSpeed Then minSpeed = speed : pos_min_speed = pos
		End If
		
		If Math.Abs(position) > maxPos Then maxPos = Math.Abs(position)
		
		If -force > Fcom Then
			Fcom = -force
            If minSpeed < pfv_speed_min(current_speed) Then
                pfv_speed_min(current_speed) = minSpeed
            End If
			pfv_force_min(current_speed) = force
		End If


        If force > Ften Then
            Ften = force
            If maxSpeed > pfv_speed_max(current_speed) Then
                pfv_speed_max(current_speed) = maxSpeed
            End If
            pfv_force_max(current_speed) = force
        End If
		If (temp > maxtemp) Then maxtemp = temp
	End Sub
	
	
	''' <summary>
	''' Draws the segments from the previous point (Ox0, Oy0, Ov0, Oy0_T) to the current sample's
	''' point, then makes the current point the previous one.
	''' </summary>
	Private Sub dibuja_linea(ByVal gr As Graphics, ByVal zona As Boolean)
		Dim pos_x, pos_y, pos_v, pos_T As Integer
		Dim valido As Boolean
		
        ' Data values become pixels as origin plus value times scale on X, and origin minus value
        ' times scale on Y, because screen Y grows downward. The force sign is flipped when
        ' invert_cell is nonzero. actualiza_cursor reverses the X mapping.
        pos_x = valorX * escalaX + ox

        If Math.Abs(valorX) < 10 And pos < 4 Then
        End If
		
		'Pasos por 0 () donde x is velocidad, position o tiempo
		
        pos_y = oy - force * escala_celula * IIf(invert_cell <> 0, -1, 1)
        pos_v = oy - (IIf(modo = mode.FPT, position, speed) * escala_pos)
        pos_T = oy - temp * escala_temp
		
        ' Position and time plots can start at the second sample, and so can averaged plots.
        ' Speed-based plots wait until segundo is cleared, because the first speeds are not yet
        ' meaningful.
        If modo = mode.FP Or modo = mode.FPT Or hacer_media() Then 'Pasos por 0 ()
            valido = Not primero
        Else
            valido = Not segundo
        End If


        ' After a reset, the previous point is set to the current one, so the first segment has
        ' zero length instead of joining on to an earlier curve.
        If (resetDibuja) Then
            Ox0 = pos_x
            Oy0 = pos_y
            Oy0_T = pos_T
            Ov0 = pos_v

            resetDibuja = False
        End If

        If (valido) Then

            ' The speed or position trace against time is drawn only in the two time modes. In the
            ' other modes it is the X value itself.
            If modo = mode.FPT Or modo = mode.FVT Then

                If zona Then
                    gr.DrawLine(pa, Ox0, Ov0, pos_x, pos_v)
                End If

                If ver_puntos Then
                    gr.DrawEllipse(pa, pos_x - 3, pos_v - 3, 6, 6)
                    gr.DrawString(CStr(pos), Me.Font, Brushes.LightBlue, pos_x, pos_v)
                End If
            End If

            If zona And chkThermocouple.Checked Then
                gr.DrawLine(py, Ox0, Oy0_T, pos_x, pos_T)
            End If

            If zona Then

                ' A one-time switch: pr becomes a 3-pixel azure pen and stays that way for the
                ' force lines drawn after it.
                If (drawPeakAverages = True) Then
                    pr = New System.Drawing.Pen(System.Drawing.Color.Azure, 3)
                    drawPeakAverages = False
                End If

                gr.DrawLine(pr, Ox0, Oy0, pos_x, pos_y)

                If ver_puntos Then
                    gr.DrawEllipse(pr, Ox0 - 3, Oy0 - 3, 6, 6)
                    If ver_puntos Then
                        gr.DrawString(CStr(pos), Me.Font, Brushes.LightBlue, Ox0, Oy0)
                    End If
                End If

            End If

        End If

        ' Updated even when nothing was drawn, so the next segment always starts at the latest
        ' sample.
        Ov0 = pos_v
        Ox0 = pos_x
        Oy0 = pos_y
        Oy0_T = pos_T

	End Sub

    ''' <summary>
    ''' eco is cleared at the end of every tick. The link therefore shows as connected only if eco
    ''' was set again between two ticks. When it is not, the four channel readings are zeroed. While
    ''' a test runs, each tick sends "R", and write errors are ignored.
    ''' </summary>
    Private Sub tmrRun_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrRun.Tick
        If Not serie Then Exit Sub

        If eco Then
            conectado = True
        Else
            Dim i As Integer
            For i = 0 To 3
                ch_value(i) = 0
            Next i

            conectado = False
        End If
        ActualizaImgConexion(conectado)
        If running Then
            Try
                com.Write("R")
            Catch ex As Exception

            End Try
        End If

        eco = False
    End Sub


    Private Sub CargarValores()

        'gauge end of test
        FinProceso()
    End Sub

    ''' <summary>
    ''' Ignored while the form is not visible, so setting up the radio buttons does not redraw. If
    ''' no option is checked, the mode stays as it was. Choosing PFV also turns off width fitting.
    ''' </summary>
    Private Sub optX_Click()
        If Not Me.Visible Then Exit Sub
        If optX_FP.Checked = True Then modo = mode.FP
        If optX_FPT.Checked = True Then modo = mode.FPT
        If optX_FV.Checked = True Then modo = mode.FV
        If optX_FVP.Checked = True Then modo = mode.FVP
        If optX_FVT.Checked = True Then modo = mode.FVT
        If optX_PFV.Checked = True Then modo = mode.PFV : chkWidth.Checked = False
        redibujar()
    End Sub
	
	Private Sub optX_FP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FP.Click
		optX_Click()
	End Sub
	Private Sub optX_FVA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		optX_Click()
	End Sub
	
    Private Sub optX_FVP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FVP.Click
        optX_Click()
    End Sub


    Private Sub optX_FVT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FVT.Click
        'Cambiar modo para mostrar el tiempo en el eje X
        optX_Click()
    End Sub

    Private Sub optX_FPT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FPT.Click

        'Cambiar modo para mostrar el tiempo en el eje X
        optX_Click()

    End Sub

	Private Sub optX_FV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FV.Click
		optX_Click()
    End Sub
	
    Private Sub optX_PFV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_PFV.Click
        optX_Click()
    End Sub

    ''' <summary>
    ''' The menu check is toggled first, and the new state decides whether port index is opened or
    ''' the port is switched off by opening 0.
    ''' </summary>
    Public Sub mnCom_Click(ByVal m As System.Windows.Forms.MenuItem, ByVal index As Integer)
        If cargando Then Exit Sub
        m.Checked = Not m.Checked
        If m.Checked Then
            AbrirPuerto(index)
        Else
            AbrirPuerto(0)
        End If
    End Sub

    Private Sub grd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                mnBorrar_Click(mnBorrar, New System.EventArgs())

        End Select
    End Sub

    Private Sub pmRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pmRemove.Click
        ' The row with the grid's current cell becomes the test that Quitar_Ensayo acts on.
        num_ensayo = grd.CurrentRow.Index
        Quitar_Ensayo()

    End Sub

    Private Sub pmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pmDelete.Click
        mnBorrar_Click(mnBorrar, New System.EventArgs())
    End Sub

    Private Sub grd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAuto.Click
        ' fauto refers to the dialog only while it is open.
        fauto = New frmAuto()
        fauto.ShowDialog()
        fauto = Nothing
    End Sub

    ''' <summary>
    ''' Remembers where a drag starts; curva_MouseUp turns the distance into a pan.
    ''' </summary>
    Private Sub curva_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles curva.MouseDown
        originX = e.X
        originY = e.Y
        moviendo = True
        curva.Cursor = Cursors.NoMoveVert
    End Sub
	
    Private Sub curva_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles curva.MouseMove
        If total_ensayos = 0 Then Exit Sub
        actualiza_cursor(e.X)
    End Sub
	
    Private Sub curva_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles curva.MouseUp
        Dim distX, distY As Integer

        ' Pixel distances become data units by dividing by the scales. A 50-pixel drag with
        ' escalaX = 2.5 moves offsetx by 20. The vertical pan uses the force scale.
        distX = e.X - originX
        distY = e.Y - originY


        curva.Cursor = Cursors.Default

        If moviendo Then
            offsetx = offsetx + (distX / escalaX)
            offsety = offsety + (distY / escala_celula)
            redibujar()
        End If
    End Sub

    ''' <summary>
    ''' The panel acts as a vertical line at the mouse. It is brought to the front the first time,
    ''' and only moved after that.
    ''' </summary>
    Private Sub actualiza_cursor(ByVal x As Integer)
        If Not panel.Visible Then
            panel.Top = curva.Top
            panel.Height = curva.Height
            ' Shown over the curves once the mouse moves on them; OcultaCursor hides it again.
            panel.Visible = True
            lblCursor.Visible = True
            panel.BringToFront()
            lblCursor.BringToFront()
        End If

        panel.Left = x
        Dim x_value As Single, y_valor As Single, point As Integer
        ' Reverses dibuja_linea's X mapping. With ox = 40 and escalaX = 2, pixel 140 gives 50.0.
        x_value = (x - ox) / escalaX
        lblCursor.Text = "X=" & Format(x_value, "0.0") & " deg" & vbCrLf & "y=" & Format(y_valor, "0.0")
        lblCursor.Top = point + curva.Top
        lblCursor.Left = x
    End Sub

    Private Sub OcultaCursor()
        panel.Visible = False
        lblCursor.Visible = False
    End Sub

    Private Sub mnLoadCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnLoadCell.Click
        Dim f As New frmLoadCell()
        f.ShowDialog()

    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Below 1080 pixels wide, the button bar takes two rows and the right frame moves under
        ' it. Wider, the right frame sits beside fraX. This layout runs even while hidden; the
        ' grid is rebuilt only when visible and the picture has a size.
        If Me.Width < 1080 Then
            fraBotones.Height = 90
            fraRight.Location = New Point(0, 40)
        Else
            fraBotones.Height = 48
            fraRight.Location = New Point(fraX.Location.X + fraX.Width, 0)
        End If

        If Not Me.Visible Then Exit Sub
        If curva.Width = 0 Or curva.Height = 0 Then Exit Sub
        curva.Image = Nothing
        DibujaCuadricula(Nothing, False, -1)
        DibujaCuadricula(Nothing, True, -1)

    End Sub

    Private Sub chkAverage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAverage.CheckedChanged
        ' Average is stored even during loading so proceso uses the right setting, but the redraw
        ' waits until loading has finished.
        Average = chkAverage.Checked
        If cargando Then Exit Sub
        optX_Click()
    End Sub
	
    Private Sub chkAverageLoops_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAverageLoops.CheckedChanged

        If cargando Then Exit Sub
        optX_Click()


    End Sub

	
    Private Sub grd_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellClick
        If cargando Then Exit Sub
        ' Header cells are ignored, and so is the view-speed combo column, which is handled
        ' through ComboBox_SelectionChangeCommitted.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex > 0 AndAlso grd.Columns(e.ColumnIndex).Name = "view_speed" Then Exit Sub
        If grd.Columns(e.ColumnIndex).Name = "coment" Then
            ' Comments are stored on one line, with '|' in place of line feeds; the dialog shows
            ' real line breaks.
            frmComments.txtComments.Text = Replace(CStr(grd.Rows(e.RowIndex).Cells(e.ColumnIndex).Value), "|", vbLf)
            If frmComments.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' A click on the current cell started the grid's own edit, whose old text would
                ' be written over the comment when it ends.
                grd.EndEdit()
                grd.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Replace(frmComments.txtComments.Text, vbLf, "|")
                cambios = True
                ' Marked and saved as an edit is (a value set by code raises no CellValidated).
                grd_CellValidated(grd, e)
            End If
        End If

    End Sub

    Private Sub grd_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellEnter
        ' Entering any cell other than the comment clears cambios. Only an edit made after
        ' entering the cell then marks the row.
        If cargando Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        ' The name a test had on entering its name cell is the file a rename replaces.
        nombre_antiguo = IIf(grd.Columns(e.ColumnIndex).Name = "name", grd.Item(e.ColumnIndex, e.RowIndex).Value, "")
        If grd.Columns(e.ColumnIndex).Name = "coment" Then Exit Sub
        cambios = False
    End Sub

    Private Sub grd_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grd.CellMouseUp
        ' grd_rowindex is kept for the row menus.
        If cargando Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        grd_rowindex = e.RowIndex

        If grd.Columns(e.ColumnIndex).Name = "View" Then
            ' A check box edit is not committed until the edit ends, so it is ended here before
            ' redibujar reads the View column.
            grd.EndEdit()
            redibujar()
        End If
    End Sub

    ' Mono raises CellValidated before an edit is committed (CellValueChanged), CellEndEdit after it.
    Private Sub grd_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellValidated, grd.CellEndEdit
        ' Redraws on every validation, and marks and saves the row only when cambios shows a real
        ' edit. cambios stays set until the next CellEnter.
        If cargando Then Exit Sub

        redibujar()

        If cambios Then
            grd.Item("changed", e.RowIndex).Value = "*"
            num_ensayo = e.RowIndex
            If autosave Then
                GuardarEnsayo()
            End If
        End If

    End Sub

    Private Sub grd_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellValueChanged
        ' Only user edits set cambios; values written while cargando is set do not.
        If cargando Then Exit Sub 'viene por el cargando
        cambios = True

    End Sub

    ''' <summary>
    ''' The grid reuses its combo box editor, so a handler is hooked each time the editor appears.
    ''' </summary>
    Private Sub grd_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grd.EditingControlShowing
        ' Referenciamos el editor del control, sólo al evento

        If grd.CurrentCell.EditType.Name = "DataGridViewComboBoxEditingControl" Then
            Dim cb As ComboBox = e.Control
            If cb IsNot Nothing Then
                ' Añadir el manejador de evento que gestiona las nuevas selecciones
                RemoveHandler cb.SelectionChangeCommitted, New EventHandler(AddressOf ComboBox_SelectionChangeCommitted)
                AddHandler cb.SelectionChangeCommitted, New EventHandler(AddressOf ComboBox_SelectionChangeCommitted)
            End If
        End If

    End Sub

    Private Sub ComboBox_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
        Dim b As ComboBox
        b = CType(sender, ComboBox)
        Dim seleccion As String
        seleccion = b.SelectedItem
        ' The number that parse takes from the item at ':' becomes the speed to show; 0 shows
        ' every speed in proceso.
        test_view_speed = Val(parse(seleccion, ":"))
        redibujar()
    End Sub

    Private Sub grd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grd.MouseUp

        ' A right click on a row opens the row menu for that test. A right click elsewhere lists
        ' every column of nonzero width as a check item named after the column, for
        ' popup2_ItemClicked to toggle.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The row under the mouse (Mono raises no CellMouseUp on a header). A negative value,
            ' as on a header, opens the column chooser instead of the row menu.
            grd_rowindex = grd.HitTest(e.X, e.Y).RowIndex
            If grd_rowindex >= 0 Then
                num_ensayo = grd_rowindex
                popup.Show(grd, e.Location)
            Else
                popup2.Items.Clear()

                For Each c As DataGridViewColumn In grd.Columns
                    If c.Width > 0 Then
                        Dim item As New ToolStripMenuItem()
                        item.Name = c.Name
                        item.Text = c.HeaderText
                        item.CheckOnClick = True
                        item.Checked = c.Visible

                        popup2.Items.Add(item)
                    End If
                Next
                popup2.Show(grd, e.Location)

            End If
        End If

    End Sub


    Private Sub popup2_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles popup2.ItemClicked
        ' The clicked item's name is the column name, so the lookup finds the column it was built
        ' from.
        Dim col As DataGridViewColumn = grd.Columns(e.ClickedItem.Name)
        If col.Visible Then
            col.Visible = False
        Else
            col.Visible = True
        End If

    End Sub

    Private Sub grd_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles grd.UserDeletedRow
        ' Row indices have shifted, so the count is refreshed, the curves are redrawn and the row
        ' colours are reassigned.
        total_ensayos = grd.Rows.Count()
        redibujar()
        cambiar_colores()
    End Sub

    Private Sub grd_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grd.UserDeletingRow
        ' The test's samples are removed from ensayos, which is one-based, while the row still has
        ' its index.
        num_ensayo = e.Row.Index
        ensayos.Remove(num_ensayo + 1)

    End Sub

    Private Sub cambiar_colores()
        Dim row As DataGridViewRow
        For Each row In grd.Rows
            color_ensayo(row)
        Next


    End Sub
    Private Sub color_ensayo(ByVal it As DataGridViewRow)
        Dim n As Integer

        ' Colours repeat by row index: with UBound(colores) = 8, row 10 uses entry 2.
        n = it.Index Mod UBound(colores)
        ' A style of its own: the cells cloned from the column's template share its style.
        it.Cells("name").Style = New DataGridViewCellStyle(it.Cells("name").Style)
        With it.Cells("name").Style
            .BackColor = ColorTranslator.FromOle(colores(n, 0))
            ' White text on dark backgrounds (intensity below 128) and black text on light ones
            ' keep the name readable.
            If Intensidad(colores(n, 0)) < 128 Then
                .ForeColor = Color.White
            Else
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    Private Sub chkWidth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWidth.CheckedChanged
        ' ajustar is stored even during loading, and the redraw happens only after it.
        ajustar = chkWidth.Checked
        If cargando Then Exit Sub

        redibujar()
    End Sub

    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        ' Moving the splitter reruns the same layout and grid rebuild as a resize.
        frmMain_Resize(sender, e)
    End Sub

    Private Sub chkThermocouple_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkThermocouple.Click
        redibujar()
    End Sub

    ''' <summary>
    ''' Least-squares line through samples inicio to final-1. X is the stored point position and Y
    ''' is the force in user units, with the cell's sign applied. For the points (0,1), (1,3),
    ''' (2,5): n = 3, sumx = 3, sumx2 = 5, sumxy = 13 and sumy = 9, so det = 6, a = 2 and b = 1.
    ''' With no samples, a and b are left unchanged.
    ''' </summary>
    Private Sub Regresion(ByVal inicio As Integer, ByVal final As Integer, ByRef a As Single, ByRef b As Single)
        ' Y = XA + B
        ' donde Y = fuerza, X = posición
        '  fuente:  http://mathworld.wolfram.com/LeastSquaresFitting.html
        Dim n, a2 As Integer
        Dim det, sumx, sumxy, sumy, sumx2, sumy2 As Double

        n = final - inicio     ' Numero de muestras
        If n <= 0 Then Exit Sub

        For a2 = inicio To final - 1
            Dim x, y As Single
            x = tmp_pos(a2)
            y = ToUserUnits(CSng(canal(a2, MEASURE.FORCE) * IIf(invert_cell <> 0, -1, 1)), UT.FORCE)
            sumx = sumx + x
            sumx2 = sumx2 + (x * x)
            sumxy = sumxy + (x * y)
            sumy = sumy + y
            sumy2 = sumy2 + (y * y)
        Next
        det = n * sumx2 - sumx * sumx
        ' det is 0 when every X is equal. The slope is then set to 99999, and b is still computed
        ' from it.
        If det <> 0 Then
            a = (n * sumxy - sumx * sumy) / det
        Else
            a = 99999
        End If
        b = (sumy - (a * sumx)) / n
    End Sub

    Private Sub chkSpring_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpring.CheckedChanged
        redibujar()
    End Sub

End Class
