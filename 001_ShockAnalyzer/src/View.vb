Option Strict Off
Option Explicit On

''' <summary>
''' Drawing of the tests on frmMain's graph: zoom, pan, cursor and the display options.
''' </summary>
Module View
    Public zoom As Single = 1
    ''' <summary>Pan in axis units (offsetx) and force units (offsety).</summary>
    Public offsetx, offsety As Single
    ''' <summary>Pixels per x unit and per force unit.</summary>
    Public scaleX, scale_cell As Single
    ''' <summary>Longest test time, in seconds.</summary>
    Public MaxSecT As Single
    Public show_turn_marks As Integer
    Public do_not_hide_ends As Boolean
    Public ShowPeakDots As Integer
    Public MultiSpeedColour As Boolean
    ''' <summary>0-based sub-test drawn; -1 draws them all.</summary>
    Public subtest_filter As Integer = -1

    Private Const ml As Integer = 30     ' side margin, pixels
    Private Const NB As Integer = 120    ' slots of a lap for the averages
    Private ox, ax As Integer
    Private oy, ay, saltoX, salto_celula, escala_pos, salto_pos As Single
    Private MAX_POS, MAX_SPEED, MAX_FORCE, MAX_TEMP As Single
    ''' <summary>Rows the last DrawAll drew; DrawTempChannel draws the same ones.</summary>
    Private drawn_rows As New System.Collections.Generic.List(Of Integer)
    ''' <summary>Points (x, force) of the cursor's test as drawn; a NaN x breaks the line.</summary>
    Private cur_pts As New System.Collections.Generic.List(Of PointF)
    ' One test as Proceso leaves it, in user units: position about its centre, speed, force, time
    ' from the start, temperature; the lap and the speed step of each sample, and whether it is drawn.
    Private n, n_subs As Integer
    Private vp(), vv(), vf(), vt(), vtemp() As Single
    Private sub_of() As Integer
    Private shown() As Boolean
    Private laps As New System.Collections.Generic.List(Of Integer)
    ''' <summary>The test's spring line at its two ends (x, force), as drawn.</summary>
    Private spring_a, spring_b As PointF

    Public Sub Reset_Zoom()
        offsety = 0
        offsetx = 0
        zoom = 1
        frmMain.DefInstance.moviendo = False
    End Sub

    Public Sub zoom_mas()
        zoom = zoom * 1.4
        If zoom > 10 Then zoom = 10
        ReDrawAll()
    End Sub

    Public Sub zoom_menos()
        zoom = zoom / 2
        ' Below 1 the pan offsets are cleared too.
        If zoom < 1 Then
            Reset_Zoom()
        End If
        ReDrawAll()
    End Sub

    ''' <summary>Enables the options that fit the view (modo), then draws all visible tests.</summary>
    Public Sub ReDrawAll()
        With frmMain.DefInstance
            .chkSpring.Enabled = (modo = mode.FP)
            .chkWidth.Enabled = (modo = mode.FV) Or (modo = mode.FVP)
            .chkAverage.Enabled = (modo = mode.FP) Or (modo = mode.FV) Or (modo = mode.FVP)
        End With
        Dim img As Image = Nothing
        DrawAll(img, -1)
    End Sub

    Private Function hacer_media() As Boolean
        Dim loops As Boolean = frmMain.DefInstance.chkAverageLoops.Checked And (modo = mode.FV Or modo = mode.FVP)
        Return (Average Or loops) And modo <> mode.FPT And modo <> mode.FVT And modo <> mode.PFV
    End Function

    ''' <summary>Value of sample i on the x axis of the view (modo).</summary>
    Private Function ValorX(ByVal i As Integer) As Single
        Select Case modo
            Case mode.FP
                Return vp(i)
            Case mode.FV
                Return vv(i)
            Case mode.FPT, mode.FVT
                Return vt(i)
            Case Else
                Return Math.Abs(vv(i))
        End Select
    End Function

    ''' <summary>
    ''' Reads test t (grid row row) into the per-sample arrays: user units, the delay (test_delay,
    ''' s), the load cell sign, the laps and the speed steps (the row's multi cell: laps per step,
    ''' ";" apart). The part before the first lap and after the last is hidden unless
    ''' do_not_hide_ends; subtest_filter hides the other steps.
    ''' </summary>
    Private Sub Proceso(ByVal t As TestDoc, ByVal row As Integer)
        Dim i, k, d As Integer, pmax, pmin, mid, dt As Single
        n = 0
        If t IsNot Nothing AndAlso t.channels IsNot Nothing Then n = Math.Min(t.counter, UBound(t.channels, 1) + 1)
        ReDim vp(n), vv(n), vf(n), vt(n), vtemp(n), sub_of(n), shown(n)
        laps.Clear()
        n_subs = 1
        If n = 0 Then Exit Sub
        pmax = t.channels(0, 4) : pmin = pmax
        For i = 1 To n - 1
            pmax = Math.Max(pmax, t.channels(i, 4)) : pmin = Math.Min(pmin, t.channels(i, 4))
        Next
        mid = (pmax + pmin) / 2
        If n > 1 Then dt = (t.channels(n - 1, 6) - t.channels(0, 6)) / (n - 1)
        If dt > 0 Then d = CInt(test_delay / dt)
        For i = 0 To n - 1
            ' Force is drawn against the position and speed of test_delay seconds before.
            k = Math.Max(i - d, 0)
            vp(i) = ToUserUnits(t.channels(k, 4) - mid, UT.POS)
            vv(i) = ToUserUnits(t.channels(k, 3), UT.VEL)
            vf(i) = ToUserUnits(t.channels(i, 5), UT.FORCE) * IIf(invert_cell <> 0, -1, 1)
            vt(i) = t.channels(i, 6) - t.channels(0, 6)
            vtemp(i) = ToUserUnits(t.channels(i, 2), UT.TEMP)
        Next
        ' The spring line (force = offset + slope * position about the centre) across the stroke;
        ' with compensation on, the curves' force (channel 5) has it taken off, so it lies on zero.
        Dim sgn As Integer = IIf(invert_cell <> 0, -1, 1), half As Single = (pmax - pmin) / 2
        Dim f As Single = IIf(comp_spring <> 0, 0, 1)
        spring_a = New PointF(ToUserUnits(-half, UT.POS), sgn * f * ToUserUnits(t.spring_offset - t.spring_slope * half, UT.FORCE))
        spring_b = New PointF(ToUserUnits(half, UT.POS), sgn * f * ToUserUnits(t.spring_offset + t.spring_slope * half, UT.FORCE))
        ' A lap starts at the bottom of the stroke: the lowest sample each time the position goes a
        ' quarter stroke below its centre and comes back above it.
        Dim armed As Boolean, lowest As Integer
        For i = 0 To n - 1
            If t.channels(i, 4) < mid - (pmax - pmin) / 4 Then
                If Not armed OrElse t.channels(i, 4) < t.channels(lowest, 4) Then lowest = i
                armed = True
            ElseIf armed And t.channels(i, 4) >= mid Then
                laps.Add(lowest) : armed = False
            End If
        Next
        Dim multi As String = frmMain.DefInstance.grd.Item("multi", row).Value & ""
        Dim per_step As New System.Collections.Generic.List(Of Integer)
        Do While multi <> ""
            k = Val(modulo.parse(multi, ";"))
            If k > 0 Then per_step.Add(k)
        Loop
        If per_step.Count > 0 Then n_subs = per_step.Count
        Dim lap As Integer = -1, s, used As Integer
        For i = 0 To n - 1
            If lap + 1 < laps.Count AndAlso i >= laps(lap + 1) Then lap = lap + 1
            s = 0 : used = 0
            ' The part before the first lap counts as the first lap of the first step.
            Do While s < per_step.Count - 1 AndAlso lap + 1 >= used + per_step(s)
                used = used + per_step(s) : s = s + 1
            Loop
            sub_of(i) = s
            shown(i) = do_not_hide_ends OrElse laps.Count < 2 OrElse (lap >= 0 And i < laps(laps.Count - 1))
            ' Peak force vs speed always takes every step (the filter is disabled in that view).
            If subtest_filter >= 0 And s <> subtest_filter And modo <> mode.PFV Then shown(i) = False
        Next
    End Sub

    ''' <summary>Largest values of the drawn samples of the rows, for the scales.</summary>
    Private Sub Limites(ByVal rows As System.Collections.Generic.List(Of Integer))
        Dim i As Integer
        MAX_POS = 0 : MAX_SPEED = 0 : MAX_FORCE = 0 : MAX_TEMP = 0 : MaxSecT = 0
        For Each r As Integer In rows
            Proceso(cTests.Item(r + 1), r)
            For i = 0 To n - 1
                If shown(i) Then
                    MAX_POS = Math.Max(MAX_POS, Math.Abs(vp(i)))
                    MAX_SPEED = Math.Max(MAX_SPEED, Math.Abs(vv(i)))
                    MAX_FORCE = Math.Max(MAX_FORCE, Math.Abs(vf(i)))
                    MAX_TEMP = Math.Max(MAX_TEMP, vtemp(i))
                    MaxSecT = Math.Max(MaxSecT, vt(i))
                End If
            Next
        Next
    End Sub

    Private Sub CalcularEscalas()
        If MAX_POS < 0.001 Then MAX_POS = 0.001
        If MaxSecT < 0.1 Then MaxSecT = 0.1
        If MAX_SPEED < 0.1 Then MAX_SPEED = 0.1
        If MAX_FORCE < 5 Then MAX_FORCE = 5
        If MAX_TEMP < 50 Then MAX_TEMP = 50
        Select Case modo
            Case mode.FP
                scaleX = ax / MAX_POS
                saltoX = calcularSalto(MAX_POS)
            Case mode.FPT, mode.FVT
                scaleX = (ax / MaxSecT) * zoom
                saltoX = calcularSalto(MaxSecT / zoom)
            Case Else
                scaleX = ax / MAX_SPEED
                saltoX = calcularSalto(MAX_SPEED)
        End Select
        scaleX *= 0.9
        If imprimiendo Then saltoX *= 2
        scale_cell = (ay / MAX_FORCE) * 0.9
        salto_celula = calcularSalto(MAX_FORCE / zoom)
        If modo = mode.FPT Then
            escala_pos = (ay / MAX_POS) * 0.9
            salto_pos = calcularSalto(MAX_POS)
        ElseIf modo = mode.FVT Then
            escala_pos = (ay / MAX_SPEED) * 0.9
            salto_pos = calcularSalto(MAX_SPEED)
        End If
        scale_cell *= zoom
    End Sub

    ''' <summary>
    ''' Draws all visible tests (test = -1) or only row test on im; with im Nothing, on a new bitmap
    ''' the size of the graph, and the temperature strip on graph2 when chkThermocouple is ticked.
    ''' </summary>
    Public Sub DrawAll(ByRef im As Image, ByVal test As Integer)
        Dim f As frmMain = frmMain.DefInstance
        Dim graph As PictureBox = f.graph
        Dim screen As Boolean = im Is Nothing
        If screen Then
            If graph.Width = 0 Or graph.Height = 0 Then Exit Sub
            graph.Image = New Bitmap(graph.Width, graph.Height)
            im = graph.Image
        End If
        If im.Width = 0 Or im.Height = 0 Then Exit Sub
        Dim gr As Graphics = Graphics.FromImage(im)
        gr.Clear(IIf(imprimiendo, Color.White, Color.Black))
        ' Nothing is drawn while the form loads.
        If f.cargando Then gr.Dispose() : Exit Sub

        Dim r As Integer
        drawn_rows.Clear()
        For r = 0 To Math.Min(f.grd.Rows.Count, cTests.Count) - 1
            If (test < 0 AndAlso doc_IsVisible(r)) Or r = test Then drawn_rows.Add(r)
        Next
        grosor = IIf(hacer_media() Or modo = mode.PFV, thickness, 1)
        ox = IIf(modo = mode.FP Or modo = mode.FV, im.Width / 2, ml)
        ax = im.Width - ox - ml
        ay = im.Height / 2
        Limites(drawn_rows)
        CalcularEscalas()
        If modo = mode.FPT Or modo = mode.FVT Then ox = ox + offsetx * scaleX
        oy = im.Height / 2 + offsety * scale_cell
        DibujaCuadricula(gr, im)

        cur_pts.Clear()
        Dim cursor_row As Integer = -1
        If drawn_rows.Contains(current_test) Then
            cursor_row = current_test
        ElseIf drawn_rows.Count > 0 Then
            cursor_row = drawn_rows(0)
        End If
        For Each r In drawn_rows
            Proceso(cTests.Item(r + 1), r)
            DibujaEnsayo(gr, r, r = cursor_row)
        Next
        gr.Dispose()
        f.estado.Panels(0).Text = total_tests & " " & msg(58)
        graph.Invalidate()
        If screen AndAlso f.chkThermocouple.Checked AndAlso f.graph2.Width > 0 AndAlso f.graph2.Height > 0 Then
            f.graph2.Image = New Bitmap(f.graph2.Width, f.graph2.Height)
            DrawTempChannel(f.graph2.Image)
        End If
    End Sub

    Private Sub DibujaCuadricula(ByVal gr As Graphics, ByVal im As Image)
        Dim font As New Font("Times", 8.25, FontStyle.Regular)
        Dim format As New StringFormat()
        Dim pv As New Pen(Color.Green)
        Dim v, steps As Single
        Dim b As Brush
        format.Alignment = StringAlignment.Far
        pv.DashStyle = Drawing2D.DashStyle.Dot
        ' Stretched loops change scale per speed step, so they get no speed grid.
        If Not (ajustar And (modo = mode.FV Or modo = mode.FVP)) Then
            steps = 0
            For v = 0 To ax Step scaleX * saltoX
                gr.DrawLine(pv, v + ox, 0, v + ox, im.Height)
                gr.DrawString(redondeo(steps, dec_speed), font, Brushes.Green, v + ox, oy)
                If (modo = mode.FP) Or (modo = mode.FV) Then
                    gr.DrawLine(pv, ox - v, 0, ox - v, im.Height)
                    gr.DrawString(redondeo(-steps, dec_speed), font, Brushes.Green, ox - v, oy)
                End If
                steps = steps + saltoX
            Next
            gr.DrawString(Choose(modo + 1, str_pos, str_speed, str_speed, "s", "s", str_speed), font, Brushes.Green, ox, oy + 10)
        End If
        steps = 0
        For v = 0 To ay * zoom + Math.Abs(offsety * scale_cell) Step scale_cell * salto_celula
            If oy - v > 0 Then gr.DrawLine(pv, ml, oy - v, im.Width - ml, oy - v)
            If oy + v < im.Height Then gr.DrawLine(pv, ml, oy + v, im.Width - ml, oy + v)
            If v > 0 Then
                gr.DrawString(redondeo(steps, 0), font, Brushes.Red, ml, oy - v - 7, format)
                gr.DrawString(redondeo(-steps, 0), font, Brushes.Red, ml, oy + v - 7, format)
            End If
            steps = steps + salto_celula
        Next
        gr.DrawString(str_force, font, Brushes.Red, ml, oy - 7, format)
        ' Time views show position (FPT) or speed (FVT) on a second axis at the right.
        If modo = mode.FPT Or modo = mode.FVT Then
            b = IIf(imprimiendo, Brushes.DarkOrange, Brushes.LightBlue)
            steps = 0
            For v = 0 To ay * 0.9 Step escala_pos * salto_pos
                If v > 0 Then
                    gr.DrawString(redondeo(steps, dec_speed), font, b, im.Width - 10, oy - v - 7, format)
                    gr.DrawString(redondeo(-steps, dec_speed), font, b, im.Width - 10, oy + v - 7, format)
                End If
                steps = steps + salto_pos
            Next
            gr.DrawString(IIf(modo = mode.FVT, str_speed, str_pos), font, b, im.Width - 10, oy - 7, format)
        End If
        pv.DashStyle = Drawing2D.DashStyle.Solid
        gr.DrawLine(pv, ox, 0, ox, im.Height)
        gr.DrawLine(pv, ml, oy, im.Width - ml, oy)
    End Sub

    ''' <summary>Pen of test row (slot 0 the force, slot 1 the second curve); by speed step with MultiSpeedColour.</summary>
    Private Function Pluma(ByVal row As Integer, ByVal s As Integer, ByVal slot As Integer) As Pen
        Return New Pen(ColorTranslator.FromOle(ColorCanal(IIf(MultiSpeedColour, s, row), slot)), grosor)
    End Function

    ''' <summary>Draws the test Proceso holds: its samples, its averages or its peak force vs speed.</summary>
    Private Sub DibujaEnsayo(ByVal gr As Graphics, ByVal row As Integer, ByVal cursor As Boolean)
        Dim i, s As Integer
        Dim sx(n_subs - 1), vm(n_subs - 1) As Single
        For i = 0 To n - 1
            If shown(i) Then vm(sub_of(i)) = Math.Max(vm(sub_of(i)), Math.Abs(vv(i)))
        Next
        ' Width stretch: in FVP and FV each speed step fills the width with its own top speed.
        For s = 0 To n_subs - 1
            sx(s) = scaleX
            If ajustar And (modo = mode.FVP Or modo = mode.FV) And vm(s) > 0 Then sx(s) = ax / vm(s) * 0.9
        Next
        If modo = mode.FP And frmMain.DefInstance.chkSpring.Checked Then
            gr.DrawLine(Pluma(row, 0, 1), ox + spring_a.X * scaleX, oy - spring_a.Y * scale_cell, ox + spring_b.X * scaleX, oy - spring_b.Y * scale_cell)
        End If
        If modo = mode.PFV Then
            DibujaPFV(gr, row, cursor)
        ElseIf hacer_media() Then
            For s = 0 To n_subs - 1
                If subtest_filter < 0 Or s = subtest_filter Then DibujaMedias(gr, row, s, sx(s), cursor)
            Next
        Else
            Dim p0, p As PointF
            Dim pens(n_subs - 1, 1) As Pen
            For s = 0 To n_subs - 1
                pens(s, 0) = Pluma(row, s, 0) : pens(s, 1) = Pluma(row, s, 1)
            Next
            For i = 0 To n - 1
                If shown(i) Then
                    p = New PointF(ox + ValorX(i) * sx(sub_of(i)), oy - vf(i) * scale_cell)
                    If i > 0 AndAlso shown(i - 1) Then
                        gr.DrawLine(pens(sub_of(i), 0), p0, p)
                        If modo = mode.FPT Or modo = mode.FVT Then
                            gr.DrawLine(pens(sub_of(i), 1), p0.X, oy - IIf(modo = mode.FPT, vp(i - 1), vv(i - 1)) * escala_pos, p.X, oy - IIf(modo = mode.FPT, vp(i), vv(i)) * escala_pos)
                        End If
                    End If
                    If cursor Then cur_pts.Add(New PointF(ValorX(i), vf(i)))
                    p0 = p
                ElseIf cursor Then
                    cur_pts.Add(New PointF(Single.NaN, 0))
                End If
            Next
            DibujaMarcas(gr, sx)
        End If
    End Sub

    ''' <summary>
    ''' Turn marks (show_turn_marks: a ring and the lap number where each lap starts) and the peak
    ''' dots of each lap (ShowPeakDots: 1 extension, 2 compression, 3 both).
    ''' </summary>
    Private Sub DibujaMarcas(ByVal gr As Graphics, ByVal sx() As Single)
        Dim k, i, a, hi, lo As Integer
        Dim font As New Font("Times", 8.25, FontStyle.Regular)
        For k = 0 To laps.Count - 1
            a = laps(k)
            If show_turn_marks <> 0 And shown(a) Then
                gr.DrawEllipse(Pens.LightBlue, ox + ValorX(a) * sx(sub_of(a)) - 3, oy - vf(a) * scale_cell - 3, 6, 6)
                gr.DrawString(CStr(k + 1), font, Brushes.LightBlue, ox + ValorX(a) * sx(sub_of(a)), oy - vf(a) * scale_cell)
            End If
            If ShowPeakDots <> 0 And k + 1 < laps.Count Then
                hi = -1 : lo = -1
                For i = a To laps(k + 1) - 1
                    If shown(i) Then
                        If hi < 0 OrElse vf(i) > vf(hi) Then hi = i
                        If lo < 0 OrElse vf(i) < vf(lo) Then lo = i
                    End If
                Next
                If hi >= 0 And (ShowPeakDots And 1) <> 0 Then gr.FillEllipse(Brushes.Yellow, ox + ValorX(hi) * sx(sub_of(hi)) - 3, oy - vf(hi) * scale_cell - 3, 6, 6)
                If lo >= 0 And (ShowPeakDots And 2) <> 0 Then gr.FillEllipse(Brushes.Cyan, ox + ValorX(lo) * sx(sub_of(lo)) - 3, oy - vf(lo) * scale_cell - 3, 6, 6)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Averages the laps of speed step s slot by slot (NB slots a lap) and draws the mean lap. With
    ''' chkAverageLoops (FVP, FV) the slots either side of the top and of the bottom speed are
    ''' averaged too, so each half loop becomes one line from its peak speed back to zero.
    ''' </summary>
    Private Sub DibujaMedias(ByVal gr As Graphics, ByVal row As Integer, ByVal s As Integer, ByVal sx As Single, ByVal cursor As Boolean)
        Dim mp(NB), mv(NB), mf(NB), cnt(NB) As Single
        Dim k, i, slot As Integer
        For k = 0 To laps.Count - 2
            For i = laps(k) To laps(k + 1) - 1
                If shown(i) And sub_of(i) = s Then
                    slot = Math.Min(Int((i - laps(k)) / (laps(k + 1) - laps(k)) * NB), NB - 1)
                    mp(slot) += vp(i) : mv(slot) += vv(i) : mf(slot) += vf(i) : cnt(slot) += 1
                End If
            Next
        Next
        For slot = 0 To NB - 1
            If cnt(slot) > 0 Then mp(slot) /= cnt(slot) : mv(slot) /= cnt(slot) : mf(slot) /= cnt(slot)
        Next
        Dim pen As Pen = Pluma(row, s, 0)
        Dim pts As New System.Collections.Generic.List(Of PointF)
        If frmMain.DefInstance.chkAverageLoops.Checked And (modo = mode.FVP Or modo = mode.FV) Then
            Dim top As Integer = 0, bottom As Integer = 0, a, b As Integer
            For slot = 0 To NB - 1
                If cnt(slot) > 0 And mv(slot) > mv(top) Then top = slot
                If cnt(slot) > 0 And mv(slot) < mv(bottom) Then bottom = slot
            Next
            For Each slot In New Integer() {top, bottom}
                pts.Clear()
                For k = 0 To NB \ 4 - 1
                    a = (slot + k + 1) Mod NB : b = (slot - k + NB) Mod NB
                    If cnt(a) > 0 And cnt(b) > 0 Then
                        Dim v As Single = (mv(a) + mv(b)) / 2
                        pts.Add(New PointF(IIf(modo = mode.FVP, Math.Abs(v), v), (mf(a) + mf(b)) / 2))
                    End If
                Next
                pts.Add(New PointF(0, 0))
                DibujaPuntos(gr, pen, pts, sx, cursor)
            Next
        Else
            For k = 0 To NB
                slot = k Mod NB
                If cnt(slot) > 0 Then pts.Add(New PointF(Choose(modo + 1, mp(slot), Math.Abs(mv(slot)), mv(slot)), mf(slot)))
            Next
            DibujaPuntos(gr, pen, pts, sx, cursor)
        End If
    End Sub

    ''' <summary>Peak force against peak speed of each speed step: extension above, compression below.</summary>
    Private Sub DibujaPFV(ByVal gr As Graphics, ByVal row As Integer, ByVal cursor As Boolean)
        Dim i, s As Integer
        Dim vmax(n_subs - 1), vmin(n_subs - 1), ften(n_subs - 1), fcom(n_subs - 1) As Single
        For i = 0 To n - 1
            If shown(i) Then
                s = sub_of(i)
                vmax(s) = Math.Max(vmax(s), vv(i)) : vmin(s) = Math.Min(vmin(s), vv(i))
                ften(s) = Math.Max(ften(s), vf(i)) : fcom(s) = Math.Min(fcom(s), vf(i))
            End If
        Next
        Dim ten As New System.Collections.Generic.List(Of PointF), com As New System.Collections.Generic.List(Of PointF)
        For s = 0 To n_subs - 1
            If vmax(s) <> 0 Or vmin(s) <> 0 Then
                ten.Add(New PointF(Math.Abs(vmax(s)), ften(s)))
                com.Add(New PointF(Math.Abs(vmin(s)), fcom(s)))
            End If
        Next
        DibujaPuntos(gr, Pluma(row, 0, 0), ten, scaleX, cursor)
        DibujaPuntos(gr, Pluma(row, 0, 1), com, scaleX, cursor)
        ten.AddRange(com)
        For Each p As PointF In ten
            gr.FillEllipse(New SolidBrush(Pluma(row, 0, 0).Color), ox + p.X * scaleX - 3, oy - p.Y * scale_cell - 3, 6, 6)
        Next
    End Sub

    ''' <summary>Joins points (x, force) given in axis units; keeps them for the cursor when asked.</summary>
    Private Sub DibujaPuntos(ByVal gr As Graphics, ByVal pen As Pen, ByVal pts As System.Collections.Generic.List(Of PointF), ByVal sx As Single, ByVal cursor As Boolean)
        For k As Integer = 1 To pts.Count - 1
            gr.DrawLine(pen, ox + pts(k - 1).X * sx, oy - pts(k - 1).Y * scale_cell, ox + pts(k).X * sx, oy - pts(k).Y * scale_cell)
        Next
        If cursor Then
            cur_pts.AddRange(pts)
            cur_pts.Add(New PointF(Single.NaN, 0))
        End If
    End Sub

    ''' <summary>Temperature against time of the tests the last DrawAll drew, on im (graph2 on screen).</summary>
    Public Sub DrawTempChannel(ByVal im As Image)
        Dim gr As Graphics = Graphics.FromImage(im)
        Dim font As New Font("Times", 8.25, FontStyle.Regular)
        Dim format As New StringFormat()
        Dim pv As New Pen(Color.Green)
        Dim i As Integer, sx, sy, y0, v, salto As Single
        format.Alignment = StringAlignment.Far
        pv.DashStyle = Drawing2D.DashStyle.Dot
        gr.Clear(IIf(imprimiendo, Color.White, Color.Black))
        Limites(drawn_rows)
        If MAX_TEMP < 50 Then MAX_TEMP = 50
        If MaxSecT < 0.1 Then MaxSecT = 0.1
        sx = (im.Width - 2 * ml) / MaxSecT
        y0 = im.Height - 8
        sy = (im.Height - 16) / MAX_TEMP
        salto = calcularSalto(MAX_TEMP)
        Do While salto * sy < im.Height / 6
            salto *= 2
        Loop
        For v = 0 To MAX_TEMP Step salto
            gr.DrawLine(pv, ml, y0 - v * sy, im.Width - ml, y0 - v * sy)
            gr.DrawString(redondeo(v, 0), font, Brushes.Red, ml, y0 - v * sy - 7, format)
        Next
        gr.DrawString(str_temp, font, Brushes.Red, ml, 0, format)
        salto = calcularSalto(MaxSecT)
        For v = 0 To MaxSecT Step salto
            gr.DrawLine(pv, ml + v * sx, 0, ml + v * sx, im.Height)
            gr.DrawString(redondeo(v, 1), font, Brushes.Green, ml + v * sx, y0 - 12)
        Next
        For Each r As Integer In drawn_rows
            Proceso(cTests.Item(r + 1), r)
            Dim pen As New Pen(ColorTranslator.FromOle(ColorCanal(r, 0)), 1)
            For i = 1 To n - 1
                If shown(i) And shown(i - 1) Then gr.DrawLine(pen, ml + vt(i - 1) * sx, y0 - vtemp(i - 1) * sy, ml + vt(i) * sx, y0 - vtemp(i) * sy)
            Next
        Next
        gr.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the vertical cursor line to x and reads the curve of the current test under it: the
    ''' highest and the lowest force where the drawn curve crosses that x, marked by picLineH and
    ''' picLineH2 and written in txtLabel.
    ''' </summary>
    Public Sub DrawCursor(ByVal x As Integer)
        Dim xv, fv, fmax, fmin As Single, k As Integer, found As Boolean
        With frmMain.DefInstance
            Dim border As Integer = (.graph.Width - .graph.ClientSize.Width) \ 2
            .picLineV.Top = .graph.Top
            .picLineV.Height = .graph.Height
            ' Beside the pointer, so that a press lands on the graph
            .picLineV.Left = .graph.Left + border + x + 2
            If scaleX = 0 Then Exit Sub
            xv = (x - ox) / scaleX
            For k = 1 To cur_pts.Count - 1
                Dim a As PointF = cur_pts(k - 1), b As PointF = cur_pts(k)
                If Not Single.IsNaN(a.X) And Not Single.IsNaN(b.X) AndAlso a.X <> b.X AndAlso (a.X - xv) * (b.X - xv) <= 0 Then
                    fv = a.Y + (b.Y - a.Y) * (xv - a.X) / (b.X - a.X)
                    If Not found Or fv > fmax Then fmax = fv
                    If Not found Or fv < fmin Then fmin = fv
                    found = True
                End If
            Next
            .picLineH.Visible = found
            .picLineH2.Visible = found
            .txtLabel.Visible = found
            If Not found Then Exit Sub
            .picLineH.SetBounds(.picLineV.Left - 10, .graph.Top + border + oy - fmax * scale_cell - 1, 20, 2)
            .picLineH2.SetBounds(.picLineV.Left - 10, .graph.Top + border + oy - fmin * scale_cell - 1, 20, 2)
            .txtLabel.Text = "X=" & redondeo(xv, dec_speed) & vbCrLf & "F=" & redondeo(fmax, dec_force) & vbCrLf & "F=" & redondeo(fmin, dec_force)
            .txtLabel.Left = .picLineV.Left + 4
            .txtLabel.Top = .graph.Top + border + 4
            .txtLabel.BringToFront()
        End With
    End Sub

    Public Sub HideCursor()
        With frmMain.DefInstance
            .picLineV.Visible = False
            .picLineH.Visible = False
            .picLineH2.Visible = False
            .txtLabel.Visible = False
        End With
    End Sub
End Module
