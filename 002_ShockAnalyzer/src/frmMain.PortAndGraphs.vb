Imports VB = Microsoft.VisualBasic

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'array con los ajustes lineales de las gomas para maxPos

    'solo en la tabla, no almacenar como atributos, igual que maxspeed

    '########################################################
    'variables públicas, para acceder directamente

    'variables que valen o se calculan en la inicialización
    'variables que valen o se calculan en el bucle

#Region " Código generado por el Diseñador de Windows Forms "

#End Region

    ''' <summary>
    ''' Draws the grid and axis labels on im, or on a new bitmap the size of curva, and then redraws
    ''' every test or only solo_ensayo_numero_ on it.
    ''' </summary>
    Sub DibujaCuadricula(Optional ByRef im As Image = Nothing, Optional ByVal dibujar As Boolean = True, Optional ByVal solo_ensayo_numero_ As Integer = -1)
        Dim font As Font
        Dim gr As Drawing.Graphics
        Dim steps As Double
        Dim format As New System.Drawing.StringFormat()
        Dim b As Brush
        Dim valorX As Single
        Dim valorY As Single
        Dim nombre_eje As String

        format.Alignment = Drawing.StringAlignment.Far

        ' A zero-size control or image cannot back a Bitmap, so nothing is drawn.
        If (curva.Width = 0) Or (curva.Height = 0) Then Exit Sub

        If im Is Nothing Then
            Dim anterior As Image = curva.Image
            curva.Image = New System.Drawing.Bitmap(curva.Width, curva.Height)
            If Not anterior Is Nothing Then anterior.Dispose()
            im = curva.Image
        End If

        If (im.Width = 0) Or (im.Height = 0) Then Exit Sub

        gr = System.Drawing.Graphics.FromImage(im)
        font = New System.Drawing.Font("Times", 8.25, System.Drawing.FontStyle.Regular)

        ' Nothing is drawn while cargando is set; the grid writes in RedibujarGraficas rely on
        ' this.
        If cargando Then gr.Dispose() : font.Dispose() : Exit Sub

        Cursor = Cursors.WaitCursor


        If hacer_media() Or modo = mode.PFV Then
            grosor = thickness
        Else
            grosor = 1
        End If

        'dibujar el area de gráfica
        If modo = mode.FP Or modo = mode.FV Then
            ' Position and speed plots (modes 0 and 2) are symmetric, so the origin is centred;
            ' other modes start at the left margin.
            ox = im.Width / 2
        Else
            ox = ml
        End If
        ax = im.Width - ox - ml

        ' Time plots (modes 3 and 4) shift the origin by offsetx axis units converted to pixels.
        If modo = mode.FPT Or modo = mode.FVT Then
            ox = ox + offsetx * escalaX
        End If

        ' oy moves the force zero by offsety force units. Example: height 400, offsety 10,
        ' escala_celula 2 gives oy 220.
        oy = im.Height / 2 + (offsety * escala_celula)
        ay = im.Height / 2

        If imprimiendo Then
            gr.Clear(Drawing.Color.White)
        Else
            gr.Clear(Drawing.Color.Black)
        End If

        If dibujar Then
            ' The max speed text is taken from the grid before CalcularEscalas runs.
            If (grd.Rows.Count > 0) And (num_ensayo >= 0) Then
                cadena_maxspeed = grd.Item("Vmax", num_ensayo).Value
            End If

            CalcularEscalas()
        End If


        If escalaX = 0 Then gr.Dispose() : font.Dispose() : Cursor = Cursors.Default : Exit Sub
        With pv
            .DashStyle = Drawing.Drawing2D.DashStyle.Dot
        End With

        ' Autoscaled loops in modes 1 and 2 skip the vertical grid and the axis name, since the
        ' scales change per loop.
        If ajustar And ((modo = mode.FV) Or (modo = mode.FVP)) Then
        Else

            'dibuja la cuadricula vertical de distancias
            steps = 0
            If dibujar Then
                For valorX = 0 To ax Step escalaX * saltoX
                    gr.DrawLine(pv, valorX + ox, 0, valorX + ox, im.Height)
                    gr.DrawString(redondeo(steps, dec_speed), font, Brushes.Green, valorX + ox, oy)
                    If (modo = mode.FP) Or (modo = mode.FV) Then
                        gr.DrawLine(pv, ox - valorX, 0, ox - valorX, im.Height)
                        gr.DrawString(redondeo(-steps, dec_speed), font, Brushes.Green, ox - valorX, oy)
                    End If
                    steps = steps + saltoX
                Next
            End If

            nombre_eje = ""
            Select Case modo
                Case mode.FP
                    nombre_eje = str_pos
                Case mode.FVP, mode.FV
                    nombre_eje = str_speed
                Case mode.FPT, mode.FVT
                    nombre_eje = "s"
            End Select
            gr.DrawString(nombre_eje, font, Brushes.Green, ox, oy + 10)
        End If

        'dibuja la cuadricula vertical (fuerza, tensión de muelle y rpm)
        If dibujar Then
            steps = 0
            ' Lines reach ay * zoom, and those falling outside the image are skipped.
            For valorY = 0 To ay * zoom Step escala_celula * salto_celula
                If oy - valorY > 0 Then gr.DrawLine(pv, ml, oy - valorY, im.Width - ml, oy - valorY)
                If oy + valorY < im.Height Then gr.DrawLine(pv, ml, oy + valorY, im.Width - ml, oy + valorY)
                If valorY > 0 Then
                    gr.DrawString(redondeo(steps, 0), font, Brushes.Red, ml, oy - valorY - 7, format)
                    gr.DrawString(redondeo(-steps, 0), font, Brushes.Red, ml, oy + valorY - 7, format)
                End If
                steps = steps + salto_celula
            Next
            gr.DrawString(str_force, font, Brushes.Red, ml, oy - 7, format)

            'Si mostramos posiciones, ponemos los valores de posicion a la derecha.
            '#####################################################################################

            If modo = mode.FPT Or modo = mode.FVT Then
                If imprimiendo Then
                    b = Brushes.DarkOrange
                Else
                    b = Brushes.LightBlue
                End If
                steps = 0
                For valorY = 0 To ay * 0.9 Step (escala_pos * salto_pos)
                    If valorY > 0 Then
                        gr.DrawString(redondeo(steps, dec_speed), font, b, im.Width - 10, oy - valorY - 7, format)
                        gr.DrawString(redondeo(-steps, dec_speed), font, b, im.Width - 10, oy + valorY - 7, format)
                    End If
                    steps = steps + salto_pos
                Next
                gr.DrawString(IIf(modo = mode.FVT, str_speed, str_pos), font, b, im.Width - 10, oy - 7, format)
            End If
        End If

        'Si mostramos temperatura, ponemos los valores de temperatura a la derecha
        '#####################################################################################
        If chkThermocouple.Checked Then
            b = Brushes.Yellow
            ' With a temperature offset the labels start at 30 instead of 0.
            If offset_temp = 0 Then
                steps = 0
            Else : steps = 30
            End If
            For valorY = 0 To ay * 0.9 Step escala_temp * salto_temp
                If valorY > 0 Then
                    gr.DrawString(redondeo(steps, 1), font, b, im.Width - 40, oy - valorY - 7, format)
                End If
                steps = steps + salto_temp
            Next
            gr.DrawString(str_temp, font, b, im.Width - 40, oy - 7, format)
        End If

        'dibuja la linea vertical de cero posiciones
        pv.DashStyle = Drawing.Drawing2D.DashStyle.Solid
        gr.DrawLine(pv, ox, 0, ox, im.Height)

        'dibuja la linea horizontal
        gr.DrawLine(pv, ml, oy, im.Width - ml, oy)
        '#####################################################################################################


        'dibuja la selección actual
        RedibujarGraficas(im, gr, dibujar, solo_ensayo_numero_)
        gr.Dispose()
        font.Dispose()

        Cursor = Cursors.Default

    End Sub

    Private Sub tmrReadCommPort_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrReadCommPort.Tick

        Dim ch As Short 'canal
        Dim b1 As Byte
        Dim b2 As Integer

        Dim entrada() As Byte
        Static cadena As String
        Static leidos As Short
        Static reading As Boolean

        Static int_mensajes_sin_byte As Integer

        ' Application.DoEvents inside the read loop can fire this Tick again; the static reading
        ' flag sends that nested call straight back to DoEvents, so only one call reads the port
        ' at a time.
        If reading Then
            Application.DoEvents()
        Else
            reading = True
            tmrReadCommPort.Interval = 400
            Try
                com.Timeout = 1

                'lee mientras haya códigos ascii disponibles en el puerto serie
                While com.Read(1) <> -1

                    ' Every 51 bytes the UI gets a turn and, while capturing, the status bar shows
                    ' the sample count, so a busy port does not freeze the form.
                    int_mensajes_sin_byte = int_mensajes_sin_byte + 1
                    If int_mensajes_sin_byte > 50 Then
                        Application.DoEvents()
                        int_mensajes_sin_byte = 0
                        If running Then
                            estado.Panels(2).Text = msg(32) & "... " & contador
                            Application.DoEvents()
                        End If
                    End If

                    entrada = com.InputStream
                    'si no llega nada, salir
                    If UBound(entrada) < 0 Then reading = False : Exit Sub
                    conectado = True


                    ' leidos is a three-byte frame state: 0 expects a channel or command byte, 1
                    ' the low data byte, 2 the high data byte; -2 reads a text line.
                    Select Case leidos
                        Case 0
                            'esperando lectura de canal o comando
                            If entrada(0) < 128 Then

                                'chequeo si es un digito anterior a un "@" para cambiar de modo
                                Select Case entrada(0)
                                    Case Asc("0") To Asc("2")
                                        ch = entrada(0) - Asc("0")
                                    Case Asc("@") 'comando "end"
                                        ' The command byte is not counted as part of a data frame:
                                        ' the next byte starts a new one.
                                        leidos = 0
                                        reading = False
                                        ' Run after this tick: under Mono a timer does not tick
                                        ' again while its Tick runs, so the dialogs it opens
                                        ' would get no data.
                                        BeginInvoke(New MethodInvoker(AddressOf BotonPulsado))
                                        Exit Sub
                                    ' A "#" starts a text line read byte by byte up to carriage
                                    ' return (13), in this tick or later ones (state -2); the whole
                                    ' line, including "#", goes to ProcesaCadenas.
                                    Case Asc("#")
                                        leidos = -3
                                        cadena = Chr(entrada(0))
                                    Case Else
                                        ' An unknown ASCII byte is dropped and the frame state
                                        ' stays at 0.
                                        leidos = -1
                                End Select
                            Else
                                ' Bytes of 128 or more are channel codes meant for the
                                ' configuration form.
                                ch = entrada(0)
                            End If

                        Case -2
                            cadena = cadena & Chr(entrada(0))
                            If entrada(0) = 13 Then
                                ProcesaCadenas(cadena)
                                leidos = -1
                            Else
                                leidos = -3
                            End If
                        Case 1
                            b1 = entrada(0)
                        Case 2
                            b2 = entrada(0)
                            'esto es un apaño feo
                            'vale en la mayoría de los casos conveniente de encampsular
                            'pero obliga a tener lo de los canales más deshonesto fuera.
                            If ch < 128 Then
                                ' Value is little-endian, high byte times 256 plus low byte.
                                ' Example: b1 = 16, b2 = 2 gives 528.
                                ProcesarDato(ch, b2 * 256 + b1)
                            ElseIf Not frmConfiguracion_ Is Nothing Then
                                ' A channel byte of 128 or more goes to the configuration form,
                                ' with the top bit cleared to get the channel letter.
                                frmConfiguracion_.Actualizar(Chr(ch And 127), b2 * 256 + b1)
                            End If
                    End Select

                    leidos = leidos + 1
                    ' After the high byte the state wraps to 0, ready for the next channel byte.
                    If leidos > 2 Then leidos = 0 'no llegar al infinito
                End While
                reading = False
            Catch ex As System.Exception
                reading = False
            End Try
        End If
    End Sub

    Private Sub ProcesarDato(ByRef ch As Short, ByRef dato As Integer)

        Static Contador_temp As Integer
        Static last_ch0_value As Single
        Static last_ch0_max As Single
        Static angulo As Single
        Static current_tooth As Integer
        Static curr_speed_max As Single
        Static last_force_top As Single
        Static last_force_bottom As Single

        Dim aux As Double
        Dim inc As Integer
        Dim filtro As Single = 5
        'si llega un dato, la conexion es correcta
        eco = True


        ' Contador_temp is set to 10 on each tooth (channel 0) and counts down on every sample of
        ' any channel. After 10 samples without a tooth, the displayed speed is forced to 0.
        If Contador_temp > 0 Then
            Contador_temp = Contador_temp - 1
            If Contador_temp = 0 Then
                ch_value(0) = 0 'si pasan 10 valores del lector de dientes y no hay paso, poner la velocidad a 0
                last_ch0_value = 0
            End If
        End If
        ch_raw(ch) = dato

        ' Keeps the last samples of the load channel, the newest in the last slot, where
        ' frmLoadCell reads it.
        If ch = 1 Then
            For inc = 1 To load_cell_raw_filtered.GetLength(0) - 1
                load_cell_raw_filtered(inc - 1) = load_cell_raw_filtered(inc)
            Next
            load_cell_raw_filtered(UBound(load_cell_raw_filtered)) = dato
        End If
        '----------------------------------------

        Select Case ch
            Case 0
                If dato > 0 Then
                    'para hz = vel * 60 / vuelta_rad entonces la vel del motor serían los Rpms = vel*60
                    'lo siguiente es reducida por el final 1/R
                    aux = dato / pic_clk
                    ' rpm_value = 60 / (dato / 115200) / gear_teeth. Example: dato 11520 gives aux
                    ' 0.1; with gear_teeth 20, rpm_value is 30. A period of 0 keeps the last rpm.
                    rpm_value = 60 / aux / gear_teeth
                End If

                'buscar maximo
                If rpm_value > last_ch0_max Then last_ch0_max = rpm_value
                angulo = angulo + inc_ang
                ' A reading below two thirds of the previous one marks the end of a revolution.
                ' The angle restarts, and last_ch0_value and ch_value(0) are not updated from that
                ' sample.
                current_tooth = current_tooth + 1

                'si estamos reduciendo revoluciones 3/2
                If rpm_value < last_ch0_value / 1.5 Then

                    'reiniciar el ángulo
                    angulo = AnguloInicial()

                    ' Peaks of the finished revolution are kept only for the first one, or when
                    ' its shock speed beats the stored peak.
                    If peak_max = 0 Or max_peak_speed < curr_speed_max Then
                        peak_detected = True
                        ' The revolution peaks are latched here because the accumulators are
                        ' cleared just below.
                        max_peak_rpm = last_ch0_max 'se reseteará, por lo tanto hay que guardarlo
                        max_peak_speed = curr_speed_max
                        max_peak_force = last_force_top
                        min_peak_force = last_force_bottom
                    End If

                    'máxima velocidad
                    last_ch0_max = 0
                    curr_speed_max = 0
                    last_force_top = 0
                    last_force_bottom = 0
                    current_tooth = 0

                Else
                    last_ch0_value = rpm_value
                    ch_value(ch) = rpm_value
                End If

                'calcula velocidad a partir de la del motor
                speed_value = CalculaVelocidad(rpm_value, angulo)
                'buscar máximo de la velocidad del shock
                If speed_value > curr_speed_max Then curr_speed_max = speed_value

                Contador_temp = 10

            Case 1 To 2
                ' The load cell zero is subtracted before the 16-bit sign conversion below.
                If ch = 1 Then dato = dato - loadcell_zero
                ' A zero scale is replaced by 1 so the channel never reads a constant zero.
                If ch_scale(ch) = 0 Then ch_scale(ch) = 1

                ' Two's complement: 65535 becomes -1, 40000 becomes -25536.
                If dato > 32767 Then dato = dato - 65536

                aux = dato * ch_scale(ch)

                If ch = 1 Then 'si es la célula de carga, buscar máximos y mínimos
                    If aux > last_force_top Then
                        last_force_top = aux
                    End If
                    If aux < last_force_bottom Then
                        last_force_bottom = aux
                    End If
                Else
                    'hacer media solo en el canal 2
                    aux = (ch_value(ch) * filtro + aux) / (filtro + 1)
                End If
                ' For channel 2 aux is the running filter (old * 5 + sample) / 6. Example: old 60
                ' and sample 66 give 61.
                ch_value(ch) = aux
        End Select

        ' In simulation channels 0 and 1 get fixed values; channel 2 keeps its filtered value.
        If simulate Then
            Select Case ch
                Case 0 : aux = 100
                Case 1 : aux = 300
                    If aux > last_force_top Then
                        last_force_top = aux
                    End If
                    If aux < last_force_bottom Then
                        last_force_bottom = aux
                    End If
            End Select
            dato = aux
            ch_value(ch) = aux
        End If

        If Not running Then Exit Sub
        ' Once contador passes the buffer end, capture is stopped instead of writing past canal.
        If (running And contador > UBound(canal)) Then
            'si llega un valor más de los previstos salir
            'no pasa nada porque sólo un último valor se salga un poco del buffer
            'sale llamando al botonpulsado() que parará la captura
            BotonPulsado()
        ElseIf running Then
            ' For channel 0, aux still holds dato / pic_clk here, not rpm_value.
            canal(contador, ch) = aux
            ' Only channel 0 advances the row, so each row is one tooth. Channel 2 is copied from
            ' its filtered value so every row has a temperature.
            If ch = 0 Then
                'al colocar los otros datos en 0 provocar un refresco con sólo llegar un valor
                'con esto se asegura el envío periódico de data cada vez que llegan nuevos valores de canal 0
                canal(contador, MEASURE.TEMP) = ch_value(2)
                contador = contador + 1
                frmRunning_.dibujar(dato)
            End If
        End If

    End Sub

    Private Sub ProcesaCadenas(ByRef texto As String)
        If VB.Left(texto, 4) = "#SHK" Then
            eco = True
            conectado = True
            ActualizaImgConexion(True)
            ' Version is read from the three characters after "#SHK" and one separator. Example:
            ' "#SHK 123" gives 123.
            version = Val(VB.Mid(texto, 6, 3))
        End If
    End Sub

    Public Sub RedibujarGraficas(ByVal im As Image, ByVal gr As Graphics, Optional ByVal dibujar As Boolean = True, Optional ByVal solo_ensayo_numero_ As Integer = -1)

        Dim y1 As Integer
        Dim y2 As Integer

        'Respetuoso, no hacer nada si no hay nada para dibujar
        'hay que poner el cursor de la gráfica oculto


        Inicializar(dibujar)

        total_ensayos = grd.RowCount
        If total_ensayos = 0 Then
            OcultaCursor()
        End If

        'seleccionar un ensayo específico o los dibujarlos todos desde el 0
        If solo_ensayo_numero_ >= 0 Then
            ' A single test is drawn when solo_ensayo_numero_ is 0 or more, otherwise all rows
            ' from 0.
            num_ensayo = solo_ensayo_numero_
        Else
            num_ensayo = 0
        End If

        ' Peak averages start empty on every redraw.
        ReDim peakAveragesCom(0)
        ReDim peakAveragesComCount(0)
        ReDim peakAveragesTen(0)
        ReDim peakAveragesTenCount(0)
        'unir los puntos
        Dim dibujar_original As Boolean
        ' dibujar_original keeps the caller's dibujar; it is restored before every viewed test.
        dibujar_original = dibujar
        Do Until num_ensayo >= total_ensayos

            If grd.Item("View", num_ensayo).Value Then

                InicioProceso(dibujar)
                Dim first_p As Boolean = True 'para repartir la compensación de muelle
                dibujar = dibujar_original
                While contador < test_length
                    primero = True 'primer punto con la primera vuelta
                    segundo = True 'primer punto de cada vuelta, para calcular las escalas
                    maxSpeed = 0
                    init_medias()

                    'Recalcula escalas en autoscale loops para que valga durante todo el ensayo
                    If dibujar And ajustar And ((modo = mode.FV) Or (modo = mode.FVP)) Then
                        CalcularEscalas()
                    End If
                    Dim loops As Integer
                    Dim inc_t As Integer
                    ' multi_test gives loops per segment. With 0 or less the limit is 999999999,
                    ' so the segment runs to the end of the test.
                    inc_t = Val(parse(multi_test, ";"))
                    vueltas_multi = inc_t
                    If inc_t > 0 Then
                        loops = vueltas + inc_t
                    Else
                        loops = 999999999
                    End If

                    ' rpm to rad/s. Example: 60 rpm gives 6.283.
                    curr_comp_rpm = pfv_rpm(current_speed) / 60 * 2 * Math.PI

                    'mientras quede ensayo y no acabe la vuelta
                    While contador < test_length And vueltas < loops
                        ' Leaving here skips FinProceso, the PFV average and the status text.
                        If contador > UBound(canal) Then GoTo end_drawing

                        proceso(im, gr, dibujar)
                    End While

                    If hacer_media() And Not modo = mode.PFV Then 'si no estamos contando picos
                        If vueltas > 0 Then
                            If dibujar And AverageLoops() Then
                                DibujarMediasLoops(gr, True)
                                DibujarMediasLoops(gr, False)
                            Else
                                DibujarMedias(gr, dibujar)
                            End If
                        End If
                    End If

                    ' Only the first segment of each test recalculates the spring over all teeth.
                    If first_p Then
                        'si es el primer ensayo, recalcula el muelle
                        Regresion(0, test_teeth - 1, test_spring_slope, test_spring_offset)
                        Dim c As Boolean
                        c = cargando
                        ' cargando is set while writing the grid cells and then restored, so code
                        ' that checks it treats these writes as loading.
                        cargando = True
                        'redondea los valores adaptándose al número de decimales de la tabla
                        grd.Item("spring_offset", num_ensayo).Value = redondeo(test_spring_offset, dec_force)
                        grd.Item("spring_slope", num_ensayo).Value = redondeo(test_spring_slope, dec_spring)
                        If Not dibujar Then
                            spring_offsets(num_ensayo) = test_spring_offset
                            spring_slopes(num_ensayo) = test_spring_slope
                        End If
                        cargando = c
                        ' Spring line ends at plus and minus maxPos. Example: offset 100, slope 2,
                        ' maxPos 50, escala_celula 0.5 give y1 100 and y2 0. With compensation
                        ' checked, y1 and y2 are not set here.
                        If Not chkCompensate.Checked Then
                            y1 = (test_spring_offset + test_spring_slope * maxPos) * escala_celula
                            y2 = (test_spring_offset - test_spring_slope * maxPos) * escala_celula
                        End If
                        Dim x1 As Integer
                        x1 = (maxPos * escalaX)
                        If dibujar And modo = mode.FP And chkSpring.Checked Then
                            gr.DrawLine(pa, ox + x1, oy - y1, ox - x1, oy - y2)
                        End If
                    End If

                    first_p = False
                    If dibujar = False Then
                        ' On the non-drawing pass each segment appends its value with "; ".
                        ' Example: "1.2; 1.5".
                        If cadena_maxspeed <> "" Then cadena_maxspeed = cadena_maxspeed & "; "
                        cadena_maxspeed = cadena_maxspeed + redondeo(maxSpeed, dec_speed)
                        If cadena_maxforce <> "" Then cadena_maxforce = cadena_maxforce & "; "
                        cadena_maxforce = cadena_maxforce + redondeo(Ften, dec_force)
                        If cadena_minforce <> "" Then cadena_minforce = cadena_minforce & "; "
                        cadena_minforce = cadena_minforce + redondeo(Fcom, dec_force)

                    End If

                    ' Only the first nonzero value per speed index current_speed - 1 is kept.
                    If pfv_speed_max(current_speed - 1) = 0 Then pfv_speed_max(current_speed - 1) = maxSpeed 'solo tomar el primero
                    If pfv_speed_min(current_speed - 1) = 0 Then pfv_speed_min(current_speed - 1) = minSpeed 'solo tomar el primero
                End While
                FinProceso()

                If dibujar And modo = mode.PFV Then
                    DrawPeakForceVelocityGraph(gr)
                End If

            End If
            ' A single requested test ends the loop after one row.
            If solo_ensayo_numero_ >= 0 Then Exit Do 'salir cuando se repiten ensayos para sacarnos de encima el bucle
            num_ensayo = num_ensayo + 1
        Loop

        If dibujar And modo = mode.PFV And chkPFVAvg.Checked Then
            DrawPeakForceVelocityAverage(gr, True)
        End If

        ' num_ensayo is left on the last row.
        num_ensayo = total_ensayos - 1
        estado.Panels(0).Text = total_ensayos & " " & msg(58)
        Exit Sub
end_drawing:
    End Sub

    Private Sub DibujarMedias(ByVal gr As Graphics, ByVal dibujar As Boolean)
        Dim diente As Integer
        Dim data As Boolean 'variable temporal que indicará si había o no dato en ese punto

        primero = True
        ang_leido = AnguloInicial()

        For pos = 0 To test_teeth - 1

            diente = pos
            ' Indices wrap into 1..test_teeth - 1, so index 0 is never read. Example: with 100
            ' teeth, pos 0 maps to 99.
            If diente < 1 Then diente = diente + (test_teeth - 1)
            If diente > (test_teeth - 1) Then diente = diente - (test_teeth - 1)

            data = zonas(diente)

            If data Then

                Get_Averaged_Data(diente)
                comprobar_limites(primero)

                If dibujar And vueltas_pos(diente) > 0 And (current_speed - 1 = test_view_speed Or test_view_speed = 0) Then
                    dibuja_linea(gr, data)
                End If

                primero = False
            Else
                ' A missing tooth breaks the line instead of joining across the gap.
                primero = True
            End If
            ' The angle advances even without data, so later points keep their angle.
            ang_leido = ang_leido + inc_ang

        Next

    End Sub

    Private Sub DibujarMediasLoops(ByVal gr As Graphics, ByVal max_min As Boolean)
        Dim diente As Integer
        Dim data As Boolean 'variable temporal que indicará si había o no dato en ese punto

        primero = True
        ang_leido = AnguloInicial()

        ' Walks about a quarter revolution outward from the peak speed tooth, averaging the tooth
        ' after it with the matching tooth before it.
        For pos = 0 To (test_teeth / 4) - 2

            ' Example: peak tooth 10 and pos 0 average teeth 11 and 10.
            diente = IIf(max_min, pos_max_speed, pos_min_speed) + pos + 1
            If diente < 1 Then diente = diente + (test_teeth - 1)
            If diente > (test_teeth - 1) Then diente = diente - (test_teeth - 1)

            data = zonas(diente)

            If data Then

                Get_Averaged_Data(diente)
                Dim force1, force2 As Single
                Dim valorX1, valorX2 As Single

                force1 = force
                valorX1 = valorX

                diente = IIf(max_min, pos_max_speed, pos_min_speed) - pos
                If diente < 1 Then diente = diente + (test_teeth - 1)
                If diente > (test_teeth - 1) Then diente = diente - (test_teeth - 1)
                Get_Averaged_Data(diente)

                force2 = force
                valorX2 = valorX

                force = (force1 + force2) / 2
                valorX = (valorX1 + valorX2) / 2

                Dim last_valorX As Single
                ' last_valorX has no initializer, so it keeps its value between iterations. The
                ' walk stops past a fifth of the teeth once x starts growing again.
                If pos > (test_teeth / 5) And valorX > last_valorX Then
                    Exit For
                End If
                last_valorX = valorX

                'a traición por aquí, lo calculo todo desde el final, para lograr sacar el pico máximo del vel-pos
                If pos >= test_teeth / 4 Then
                    force = 0
                    valorX = 0
                End If

                If vueltas_pos(diente) > 0 And (current_speed - 1 = test_view_speed Or test_view_speed = 0) Then
                    dibuja_linea(gr, zonas(diente))
                End If

                primero = False
            Else
                primero = True
            End If
            ang_leido = ang_leido + inc_ang

        Next

        ' A final point at zero force and zero x closes the loop on the origin.
        force = 0
        valorX = 0

        dibuja_linea(gr, zonas(diente))

    End Sub

    Private Sub DrawPeakForceVelocityGraph(ByVal gr As Graphics)
        Dim auxseq As Integer
        auxseq = 2
start:

        Dim strspeedaux As String
        ' The loop ends when parse returns an empty entry from cadena_maxspeed.
        strspeedaux = parse(cadena_maxspeed, ";")


        If strspeedaux = "" Then
            GoTo finish
        End If

        'dibujar los 4 puntos que hay
        resetDibuja = True
        ' resetDibuja starts a new line, so the maximum and minimum curves are drawn as separate
        ' segments between speed indices auxseq - 2 and auxseq - 1.
        valorX = Math.Abs(pfv_speed_max(auxseq - 2))
        force = pfv_force_max(auxseq - 2)
        dibuja_linea(gr, True)
        valorX = Math.Abs(pfv_speed_max(auxseq - 1))
        force = pfv_force_max(auxseq - 1)
        dibuja_linea(gr, True)
        resetDibuja = True
        valorX = Math.Abs(pfv_speed_min(auxseq - 2))
        force = pfv_force_min(auxseq - 2)
        dibuja_linea(gr, True)
        valorX = Math.Abs(pfv_speed_min(auxseq - 1))
        force = pfv_force_min(auxseq - 1)
        dibuja_linea(gr, True)

        auxseq = auxseq + 1
        If chkPFVAvg.Checked Then AddPeakAverageData()
        'meterlos en una array en averages

        GoTo start
finish:
    End Sub

    Private Sub DrawPeakForceVelocityAverage(ByVal gr As Graphics, ByVal dibujar As Boolean)
        Dim c As Integer
        resetDibuja = True
        drawPeakAverages = True
        For c = 1 To peakAveragesTen.Length - 1
            ' Each average bucket is 1/400 of a speed unit wide; the line joins the buckets that
            ' hold peaks.
            valorX = (c - 1) / DIVISIONS_PER_MS
            force = peakAveragesTen(c - 1) / peakAveragesTenCount(c - 1)
            If peakAveragesTenCount(c - 1) > 0 Then dibuja_linea(gr, True)
            valorX = (c) / DIVISIONS_PER_MS
            force = peakAveragesTen(c) / peakAveragesTenCount(c)
        Next

        resetDibuja = True
        For c = 1 To peakAveragesCom.Length - 1
            valorX = (c - 1) / DIVISIONS_PER_MS
            ' Compression averages are negated so they plot below the axis.
            force = -peakAveragesCom(c - 1) / peakAveragesComCount(c - 1)
            If peakAveragesComCount(c - 1) > 0 Then dibuja_linea(gr, True)
            valorX = (c) / DIVISIONS_PER_MS
            force = -peakAveragesCom(c) / peakAveragesComCount(c)
        Next

    End Sub

End Class
