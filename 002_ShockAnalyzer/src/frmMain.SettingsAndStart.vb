Option Strict Off
Option Explicit On
Imports ShockAnalyzer.modulo
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


    'true hasta que no se identifica el punto inferior, (espacio muerto entre punto minimo y maximo
    'true si proviene de un punto minimo, o reversible sin punto minimo. Flase si es en el minimo reversible.
    'Booleanos que delimitan si es 1 reversible, 2 reversible, 3 pulsante
    'medias
    'calculos de correccion por desalinemaiento con el muelle

    Private Sub CargarINI()

        ' Saves the caller's cargando value and forces it True until the end of the method. Any
        ' GuardarINI call made while the option buttons, check boxes and combo below are being set
        ' then returns without writing. Restoring the saved value, rather than setting False,
        ' keeps the flag of an outer load that is still running.
        Dim estado_cargando As Boolean = cargando
        cargando = True
        'ruta de instalacion
        ruta = GetSetting("ShockAnalyzer", "main", "path")

        test_Name = GetSetting("ShockAnalyzer", "main", "test_name", "TEST_001")
        ' The GetSetting default only applies when the key is missing, so a stored but blank test
        ' name is replaced here as well.
        If test_Name = "" Then test_Name = "TEST_001"
        ' Val parses the leading number of the text and gives 0 for non-numeric text, so a damaged
        ' setting loads as zero instead of raising an error.
        vsd_maxrpm = Val(GetSetting("ShockAnalyzer", "main", "vsd_maxrpm", "400"))
        min_PWM = Val(GetSetting("ShockAnalyzer", "main", "min_pwm", "20"))
        TeethToStop = Val(GetSetting("ShockAnalyzer", "main", "teeth_to_stop", "15"))
        StopPosition = Val(GetSetting("ShockAnalyzer", "main", "stop_position", "0"))
        ' Any nonzero stored number turns closed loop on; for example "2" gives True and "0" gives
        ' False, matching the "1"/"0" that GuardarINI writes.
        closed_loop = (Val(GetSetting("ShockAnalyzer", "main", "closed_loop", "1")) <> 0)
        Kp = Val(GetSetting("ShockAnalyzer", "main", "kp", 1))
        Ki = Val(GetSetting("ShockAnalyzer", "main", "ki", 1))
        direction = GetSetting("ShockAnalyzer", "main", "direction", "-1")

        ' With Option Strict Off the stored text is converted implicitly when assigned to
        ' peak_max, without Val.
        peak_max = GetSetting("ShockAnalyzer", "main", "peak_max", 0)
        test_comment = GetSetting("ShockAnalyzer", "main", "comment")
        puerto = Val(GetSetting("ShockAnalyzer", "main", "commport", "2"))
        idioma = GetSetting("ShockAnalyzer", "main", "language", "english")
        'pulgadas o mm
        unitsForce = Val(GetSetting("ShockAnalyzer", "main", "units_force", "1"))
        'm/seg,km/h, o millas/h
        unitsVel = Val(GetSetting("ShockAnalyzer", "main", "units_vel", "1"))
        unitsTemp = Val(GetSetting("ShockAnalyzer", "main", "units_temp", "0"))
        single_test = Val(GetSetting("ShockAnalyzer", "main", "single_test", 1))
        'cierre aplicacion dejar el ultimo ensayo grabado si esta en true
        autosave = Val(GetSetting("ShockAnalyzer", "main", "autosave", "1"))
        compensation_ms = Val(GetSetting("ShockAnalyzer", "main", "comp_ms", "0"))
        maxLength = Val(GetSetting("ShockAnalyzer", "main", "maxlength", "50"))
        thickness = Val(GetSetting("ShockAnalyzer", "main", "thickness", "2"))
        logo = Val(GetSetting("ShockAnalyzer", "main", "logo", 1))
        apaisado = Val(GetSetting("ShockAnalyzer", "main", "landscape", "1"))
        print_temperature = Val(GetSetting("ShockAnalyzer", "main", "print_temperature", "1"))

        tabla = Val(GetSetting("ShockAnalyzer", "main", "table", "0"))
        color_print = Val(GetSetting("ShockAnalyzer", "main", "color_print", 1))
        report_type = Val(GetSetting("ShockAnalyzer", "main", "report_type", 1))

        Dim G As String
        G = GetSetting("ShockAnalyzer", "main", "optionx", "FP")
        ' There is no Case Else, so text that matches none of the six modes leaves the option
        ' buttons and modo as they already were.
        Select Case G
            Case "FP"
                optX_FP.Checked = True
                modo = mode.FP
            Case "FVP"
                optX_FVP.Checked = True
                modo = mode.FVP
            Case "FV"
                optX_FV.Checked = True
                modo = mode.FV
            Case "FPT"
                optX_FPT.Checked = True
                modo = mode.FPT
            Case "FVT"
                optX_FVT.Checked = True
                modo = mode.FVT
            Case "PFV"
                optX_PFV.Checked = True
                modo = mode.PFV
        End Select

        ' The check boxes are set from stored numbers, where any nonzero value means checked.
        chkAverage.Checked = (Val(GetSetting("ShockAnalyzer", "main", "average", 0)) <> 0)
        chkWidth.Checked = (Val(GetSetting("ShockAnalyzer", "main", "adjust", 0)) <> 0)
        chkSpring.Checked = (Val(GetSetting("ShockAnalyzer", "main", "spring", 0)) <> 0)
        chkCompensate.Checked = (Val(GetSetting("ShockAnalyzer", "main", "compensate", 0)) <> 0)
        ' The stored number is kept in invert_cell and mirrored onto chkInvert, so both agree
        ' after loading.
        invert_cell = Val(GetSetting("ShockAnalyzer", "main", "invert_cell", "0"))
        chkInvert.Checked = (invert_cell <> 0)

        dyno_name = GetSetting("ShockAnalyzer", "dyno", "dyno_name", "ShockAnalyzer-1")
        gear_conrod = Val(GetSetting("ShockAnalyzer", "dyno", "conrod", "50"))
        gear_teeth = Val(GetSetting("ShockAnalyzer", "dyno", "teeth", "120"))
        gear_type = Val(GetSetting("ShockAnalyzer", "dyno", "type", "0"))
        gear_offset = Val(GetSetting("ShockAnalyzer", "dyno", "offset", "0"))

        ' The stored value sets an index on the combo of another form, so it has to fall inside
        ' that combo's item range.
        frmData.DefInstance.cmbPosition.SelectedIndex = Val(GetSetting("ShockAnalyzer", "dyno", "position", 0))

        MAX_SEC = Val(GetSetting("ShockAnalyzer", "scale", "max_sec", 10))
        MAX_SPEED = Val(GetSetting("ShockAnalyzer", "scale", "max_speed", 10))
        MAX_FORCE = Val(GetSetting("ShockAnalyzer", "scale", "max_force", 10))

        ' Channel keys follow the pattern "ch0" + index + suffix for indices 0 to 2, the same keys
        ' the loop in GuardarINI builds; index 1 gives "ch01_max".
        ch_max(0) = Val(GetSetting("ShockAnalyzer", "channels", "ch00_max", "500"))
        ch_scale(0) = Val(GetSetting("ShockAnalyzer", "channels", "ch00_scale", "1"))
        ch_decs(0) = Val(GetSetting("ShockAnalyzer", "channels", "ch00_decs", "1"))

        ch_max(1) = Val(GetSetting("ShockAnalyzer", "channels", "ch01_max", "500"))
        ch_scale(1) = Val(GetSetting("ShockAnalyzer", "channels", "ch01_scale", "0.01"))
        ch_decs(1) = Val(GetSetting("ShockAnalyzer", "channels", "ch01_decs", "1"))
        loadcell_zero = Val(GetSetting("ShockAnalyzer", "channels", "ch01_zero", "1"))

        ch_max(2) = Val(GetSetting("ShockAnalyzer", "channels", "ch02_max", "300"))
        ch_scale(2) = Val(GetSetting("ShockAnalyzer", "channels", "ch02_scale", "1"))
        ch_decs(2) = Val(GetSetting("ShockAnalyzer", "channels", "ch02_decs", "0"))

        passEnabled = (Val(GetSetting("ShockAnalyzer", "admin", "password_enabled")) <> 0)
        ' CargarColor runs before cargando is restored, so its work also happens with the flag
        ' still True.
        CargarColor()
        cargando = estado_cargando

    End Sub

    Sub GuardarINI()

        Dim C As DataGridViewColumn
        Dim I As Short

        ' Returns at once during loading or grid edits that set cargando, so values that are only
        ' half set up are never written back.
        If cargando Then
            Exit Sub
        End If
        SaveSetting("ShockAnalyzer", "main", "path", ruta)
        SaveSetting("ShockAnalyzer", "main", "test_name", test_Name)
        ' Str puts a leading space before non-negative numbers; for example Str(20) is " 20". Val
        ' ignores that space when CargarINI reads the value back.
        SaveSetting("ShockAnalyzer", "main", "min_pwm", Str(min_PWM))
        SaveSetting("ShockAnalyzer", "main", "teeth_to_stop", Str(TeethToStop))
        SaveSetting("ShockAnalyzer", "main", "stop_position", Str(StopPosition))
        SaveSetting("ShockAnalyzer", "main", "vsd_maxrpm", Str(vsd_maxrpm))
        SaveSetting("ShockAnalyzer", "main", "closed_loop", IIf(closed_loop, "1", "0"))
        SaveSetting("ShockAnalyzer", "main", "kp", Str(Kp))
        SaveSetting("ShockAnalyzer", "main", "ki", Str(Ki))
        SaveSetting("ShockAnalyzer", "main", "direction", Str(direction))

        SaveSetting("ShockAnalyzer", "main", "peak_max", Str(peak_max))
        SaveSetting("ShockAnalyzer", "main", "comment", test_comment)
        SaveSetting("ShockAnalyzer", "main", "commport", Str(puerto))
        SaveSetting("ShockAnalyzer", "main", "language", idioma)
        SaveSetting("ShockAnalyzer", "main", "units_force", Str(unitsForce))
        SaveSetting("ShockAnalyzer", "main", "units_vel", Str(unitsVel))
        SaveSetting("ShockAnalyzer", "main", "units_temp", Str(unitsTemp))
        SaveSetting("ShockAnalyzer", "main", "single_test", Str(single_test))
        SaveSetting("ShockAnalyzer", "main", "autosave", Str(autosave))
        SaveSetting("ShockAnalyzer", "main", "comp_ms", Str(compensation_ms))
        SaveSetting("ShockAnalyzer", "main", "maxlength", Str(maxLength))
        SaveSetting("ShockAnalyzer", "main", "thickness", Str(thickness))
        SaveSetting("ShockAnalyzer", "main", "landscape", Str(apaisado))
        SaveSetting("ShockAnalyzer", "main", "print_temperature", Str(print_temperature))

        SaveSetting("ShockAnalyzer", "main", "table", Str(tabla))
        SaveSetting("ShockAnalyzer", "main", "color_print", Str(color_print))
        SaveSetting("ShockAnalyzer", "main", "report_type", Str(report_type))
        Dim G As String
        ' The option checks run in order and the last checked one wins. If none is checked, an
        ' empty string is stored, which CargarINI matches to no mode.
        G = ""
        If optX_FP.Checked Then G = "FP"
        If optX_FVP.Checked Then G = "FVP"
        If optX_FV.Checked Then G = "FV"
        If optX_FPT.Checked Then G = "FPT"
        If optX_FVT.Checked Then G = "FVT"
        If optX_PFV.Checked Then G = "PFV"
        SaveSetting("ShockAnalyzer", "main", "optionx", G)

        ' Average and adjust are saved from the variables Average and ajustar, while CargarINI
        ' loads these keys into chkAverage and chkWidth.
        SaveSetting("ShockAnalyzer", "main", "average", IIf(Average, 1, 0))
        SaveSetting("ShockAnalyzer", "main", "adjust", IIf(ajustar, 1, 0))
        SaveSetting("ShockAnalyzer", "main", "spring", IIf(chkSpring.Checked, 1, 0))
        SaveSetting("ShockAnalyzer", "main", "compensate", IIf(chkCompensate.Checked, 1, 0))
        SaveSetting("ShockAnalyzer", "main", "invert_cell", Str(invert_cell))

        SaveSetting("ShockAnalyzer", "dyno", "dyno_name", dyno_name)
        SaveSetting("ShockAnalyzer", "dyno", "conrod", Str(gear_conrod))
        SaveSetting("ShockAnalyzer", "dyno", "teeth", Str(gear_teeth))
        SaveSetting("ShockAnalyzer", "dyno", "offset", Str(gear_offset))
        SaveSetting("ShockAnalyzer", "dyno", "type", Str(gear_type))
        ' Saves the selected index of the other form's combo, which CargarINI restores into the
        ' same combo.
        SaveSetting("ShockAnalyzer", "dyno", "position", Str(frmData.DefInstance.cmbPosition.SelectedIndex))

        SaveSetting("ShockAnalyzer", "scale", "max_sec", Str(MAX_SEC))
        SaveSetting("ShockAnalyzer", "scale", "max_speed", Str(MAX_SPEED))
        SaveSetting("ShockAnalyzer", "scale", "max_force", Str(MAX_FORCE))


        ' The key is built by concatenation, so I = 2 writes "ch02_max", "ch02_scale" and
        ' "ch02_decs".
        For I = 0 To 2
            SaveSetting("ShockAnalyzer", "channels", "ch0" & I & "_max", Str(ch_max(I)))
            SaveSetting("ShockAnalyzer", "channels", "ch0" & I & "_scale", Str(ch_scale(I)))
            SaveSetting("ShockAnalyzer", "channels", "ch0" & I & "_decs", Str(ch_decs(I)))
        Next 'I

        ' Each grid column's width is stored under its name, and a hidden column is stored as
        ' width 0.
        For Each C In grd.Columns
            SaveSetting("ShockAnalyzer", "columns", C.Name, CStr(IIf(C.Visible, C.Width, 0)))
        Next

    End Sub
    ''' <summary>
    ''' Resets the scale maxima before a pass over the tests. A processing pass (dibujar False) also
    ''' clears the force and temperature maxima. It resizes the spring arrays to total_ensayos + 1
    ''' entries so that InicioProceso can index them by test number. A drawing pass keeps them.
    ''' </summary>
    Sub Inicializar(ByVal dibujar As Boolean)

        MAX_SEC = 0
        MAX_SPEED = 0
        MIN_SPEED = 0
        MAX_POS = 0
        If (dibujar = False) Then
            MAX_FORCE = 0
            MAX_TEMP = 0

            ReDim spring_slopes(total_ensayos)
            ReDim spring_offsets(total_ensayos)
        End If

    End Sub

    ''' <summary>
    ''' Prepares the per-test state for test num_ensayo: it clears the counters and extremes, then
    ''' loads the test's grid row, data and pens. With dibujar True it reads results the processing
    ''' pass left in the grid and spring arrays.
    ''' </summary>
    Sub InicioProceso(ByVal dibujar As Boolean)

        comp_delay = 0
        contador = 0
        contador_ant = 0
        tiempo = 0

        maxPos = 0
        maxSec = 0
        minSpeed = 0
        maxSpeed = 0
        Fcom = 0
        Ften = 0
        maxtemp = 0.0!

        primero = True
        segundo = True
        vueltas = 0
        loop_current_speed = 0
        ' current_speed starts at 1 while loop_current_speed starts at 0.
        current_speed = 1
        If (dibujar = False) Then
            ' Only a processing pass clears pfv_rpm, and drawing keeps it. The four force and
            ' speed extreme arrays are cleared on every call, each with 21 entries, indices 0 to
            ' 20.
            ReDim pfv_rpm(20)
        End If
        ReDim pfv_force_max(20)
        ReDim pfv_speed_max(20)
        ReDim pfv_force_min(20)
        ReDim pfv_speed_min(20)

        If (dibujar) Then
            ' Drawing reuses the grid's vmax and force texts and the spring fit from the processing
            ' pass. The spring arrays must already hold at least num_ensayo + 1 entries from
            ' Inicializar(False).
            cadena_maxspeed = grd.Item("Vmax", num_ensayo).Value
            cadena_maxforce = grd.Item("Ften", num_ensayo).Value
            cadena_minforce = grd.Item("Fcom", num_ensayo).Value
            test_spring_offset = spring_offsets(num_ensayo)
            test_spring_slope = spring_slopes(num_ensayo)
        Else
            ' A processing pass starts with no vmax or force texts and a zero spring fit, because
            ' it computes them itself.
            cadena_maxspeed = ""
            cadena_maxforce = ""
            cadena_minforce = ""
            test_spring_offset = 0
            test_spring_slope = 0
        End If

        ReDim canal(0, 0)
        ' Tests in ensayos are offset by one from grid rows, so grid row 0 draws its data from
        ' ensayos(1).
        canal = ensayos(num_ensayo + 1)
        With grd.Rows(num_ensayo)
            ' Row cells are parsed with Val, so a non-numeric cell gives 0.
            test_length = Val(.Cells("length").Value)
            test_gear_type = Val(.Cells("type").Value)
            test_stroke = Val(.Cells("stroke").Value)
            test_angle = Val(.Cells("angle").Value)
            test_conrod = Val(.Cells("conrod").Value)
            test_gear_type = Val(.Cells("type").Value)
            test_teeth = Val(.Cells("teeth").Value)
            test_offset = Val(.Cells("offset").Value)
            test_direction = Val(.Cells("direction").Value)

            If dibujar = False Then
                ' cargando is raised around clearing the "maximos" cell, so a GuardarINI call
                ' during this edit returns without saving.
                cargando = True
                .Cells("maximos").Value = ""
                cargando = False
            End If

            ' A zero tooth count would make the angle step below divide by zero. The machine's
            ' gear_teeth is used instead and written into the row.
            If test_teeth = 0 Then
                .Cells("teeth").Value = gear_teeth
                test_teeth = gear_teeth
            End If
            ' This is the angle covered by one tooth; with 120 teeth it is 2π/120 ≈ 0.0524 rad,
            ' which is 3 degrees.
            inc_ang = (2 * Math.PI) / test_teeth

            multi_test = .Cells("multi").Value

            ' init_medias sizes its arrays from test_teeth, so it has to run after the zero-teeth
            ' fallback above.
            init_medias()
            ' The pens take their colours from the two ColorCanal columns for this test, 0 and 1,
            ' and use grosor as their width.
            pr = New Pen(ColorTranslator.FromOle(ColorCanal(num_ensayo, 0)), grosor)
            pa = New Pen(ColorTranslator.FromOle(ColorCanal(num_ensayo, 1)), grosor)

        End With

    End Sub

    ''' <summary>
    ''' Each array gets test_teeth + 1 entries, indices 0 to test_teeth, one slot per tooth
    ''' position, and any earlier contents are discarded.
    ''' </summary>
    Private Sub init_medias()
        ReDim zonas(test_teeth)
        ReDim mSpeed(test_teeth)
        ReDim mPos(test_teeth)
        ReDim mForce(test_teeth)
        ReDim vueltas_pos(test_teeth)
        ReDim tmp_pos(test_teeth)


    End Sub


    ' particularidades del ensayo

End Class
