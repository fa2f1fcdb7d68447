Option Strict Off
Option Explicit On

''' <summary>
''' Settings (under "ShockAnalyzer21"), the save folder, the grid columns and the recent files.
''' </summary>
Module Config
    Public save_path As String
    ''' <summary>Folder the exports go to, ending with a separator.</summary>
    Public default_folder As String
    ''' <summary>The last spring test's line, in system units.</summary>
    Public latest_spring_offset, latest_spring_slope As Single
    Public spring_test_date_str As String
    ''' <summary>chkCompensate's CheckState: 0, 1 or 2.</summary>
    Public comp_spring As Integer
    ''' <summary>Second chart of the detailed report: 0 FVP, 1 FV, 2 PFV.</summary>
    Public report_second_graph As Integer
    Public report_interpolation As Boolean

    Public Sub LoadConfig()
        Dim f As frmMain = frmMain.DefInstance

        ' Keeps the caller's flag and raises it for the whole load, so SaveConfig returns at once
        ' and a half-loaded state is never written back. The old value is restored at the end, not
        ' False, so a load inside another load stays guarded.
        Dim estado_cargando As Boolean = cargando
        cargando = True
        'ruta de instalacion
        save_path = GetSetting("ShockAnalyzer21", "main", "path")

        test_Name = GetSetting("ShockAnalyzer21", "main", "test_name", "TEST_001")
        ' The default is used only when the key is missing. A stored empty name needs this second
        ' check.
        If test_Name = "" Then test_Name = "TEST_001"
        ' Val reads only the leading number and always uses "." as the decimal point, so values
        ' written with Str round-trip on any locale. Str's leading space for positives is skipped.
        ' A non-numeric entry gives 0.
        vsd_maxrpm = Val(GetSetting("ShockAnalyzer21", "main", "vsd_maxrpm", "400"))
        min_PWM = Val(GetSetting("ShockAnalyzer21", "main", "min_pwm", "20"))
        TeethToStop = Val(GetSetting("ShockAnalyzer21", "main", "teeth_to_stop", "15"))
        StopPosition = Val(GetSetting("ShockAnalyzer21", "main", "stop_position", "0"))
        ' Any nonzero stored number counts as on. It is saved back as "1" or "0".
        closed_loop = (Val(GetSetting("ShockAnalyzer21", "main", "closed_loop", "1")) <> 0)
        Kp = Val(GetSetting("ShockAnalyzer21", "main", "kp", 1))
        Ki = Val(GetSetting("ShockAnalyzer21", "main", "ki", 1))
        direction = GetSetting("ShockAnalyzer21", "main", "direction", "-1")

        peak_max = GetSetting("ShockAnalyzer21", "main", "peak_max", 0)
        test_comment = GetSetting("ShockAnalyzer21", "main", "comment")
        puerto = Val(GetSetting("ShockAnalyzer21", "main", "commport", "2"))
        idioma = GetSetting("ShockAnalyzer21", "main", "language", "english")
        'pulgadas o mm
        unitsForce = Val(GetSetting("ShockAnalyzer21", "main", "units_force", "1"))
        'm/seg,km/h, o millas/h
        unitsVel = Val(GetSetting("ShockAnalyzer21", "main", "units_vel", "1"))
        unitsTemp = Val(GetSetting("ShockAnalyzer21", "main", "units_temp", "0"))
        single_test = Val(GetSetting("ShockAnalyzer21", "main", "single_test", 1))
        'cierre aplicacion dejar el ultimo ensayo grabado si esta en true
        autosave = Val(GetSetting("ShockAnalyzer21", "main", "autosave", "1"))
        compensation_ms = Val(GetSetting("ShockAnalyzer21", "main", "comp_ms", "0"))
        maxLength = Val(GetSetting("ShockAnalyzer21", "main", "maxlength", "50"))
        thickness = Val(GetSetting("ShockAnalyzer21", "main", "thickness", "2"))
        logo = Val(GetSetting("ShockAnalyzer21", "main", "logo", 1))
        apaisado = Val(GetSetting("ShockAnalyzer21", "main", "landscape", "1"))
        print_temperature = Val(GetSetting("ShockAnalyzer21", "main", "print_temperature", "1"))

        tabla = Val(GetSetting("ShockAnalyzer21", "main", "table", "0"))
        color_print = Val(GetSetting("ShockAnalyzer21", "main", "color_print", 1))
        report_type = Val(GetSetting("ShockAnalyzer21", "main", "report_type", 1))

        Dim G As String
        G = GetSetting("ShockAnalyzer21", "main", "optionx", "FP")
        ' An unknown stored value leaves modo and all six buttons unchanged.
        Select Case G
            Case "FP"
                f.optX_FP.Checked = True
                modo = mode.FP
            Case "FVP"
                f.optX_FVP.Checked = True
                modo = mode.FVP
            Case "FV"
                f.optX_FV.Checked = True
                modo = mode.FV
            Case "FPT"
                f.optX_FPT.Checked = True
                modo = mode.FPT
            Case "FVT"
                f.optX_FVT.Checked = True
                modo = mode.FVT
            Case "PFV"
                f.optX_PFV.Checked = True
                modo = mode.PFV
        End Select

        f.chkAverage.Checked = (Val(GetSetting("ShockAnalyzer21", "main", "average", 0)) <> 0)
        f.chkWidth.Checked = (Val(GetSetting("ShockAnalyzer21", "main", "adjust", 0)) <> 0)
        f.chkSpring.Checked = (Val(GetSetting("ShockAnalyzer21", "main", "spring", 0)) <> 0)
        f.chkCompensate.CheckState = Val(GetSetting("ShockAnalyzer21", "main", "compensate", 0))
        invert_cell = Val(GetSetting("ShockAnalyzer21", "main", "invert_cell", "0"))
        f.chkInvert.Checked = (invert_cell <> 0)

        dyno_name = GetSetting("ShockAnalyzer21", "dyno", "dyno_name", "ShockAnalyzer-1")
        gear_conrod = Val(GetSetting("ShockAnalyzer21", "dyno", "conrod", "50"))
        gear_teeth = Val(GetSetting("ShockAnalyzer21", "dyno", "teeth", "120"))
        gear_type = Val(GetSetting("ShockAnalyzer21", "dyno", "type", "0"))
        gear_offset = Val(GetSetting("ShockAnalyzer21", "dyno", "offset", "0"))

        ch_max(0) = Val(GetSetting("ShockAnalyzer21", "channels", "ch00_max", "500"))
        ch_scale(0) = Val(GetSetting("ShockAnalyzer21", "channels", "ch00_scale", "1"))
        ch_decs(0) = Val(GetSetting("ShockAnalyzer21", "channels", "ch00_decs", "1"))

        ch_max(1) = Val(GetSetting("ShockAnalyzer21", "channels", "ch01_max", "500"))
        ch_scale(1) = Val(GetSetting("ShockAnalyzer21", "channels", "ch01_scale", "0.01"))
        ch_decs(1) = Val(GetSetting("ShockAnalyzer21", "channels", "ch01_decs", "1"))
        ' The zero is kept where frmLoadCell and frmData (shared with 1.7) write it
        loadcell_zero = Val(GetSetting("ShockAnalyzer", "channels", "ch01_zero", "1"))

        ch_max(2) = Val(GetSetting("ShockAnalyzer21", "channels", "ch02_max", "300"))
        ch_scale(2) = Val(GetSetting("ShockAnalyzer21", "channels", "ch02_scale", "1"))
        ch_decs(2) = Val(GetSetting("ShockAnalyzer21", "channels", "ch02_decs", "0"))

        ' This key has no default: a missing key reads as "", Val gives 0, and the password stays
        ' off.
        passEnabled = (Val(GetSetting("ShockAnalyzer21", "admin", "password_enabled")) <> 0)
        CargarColor()
        default_folder = GetSetting("ShockAnalyzer21", "main", "default_folder", "")
        speed_filter_size = Val(GetSetting("ShockAnalyzer21", "main", "speed_filter_size", "4"))
        report_second_graph = Val(GetSetting("ShockAnalyzer21", "main", "report_second_graph", "2"))
        report_interpolation = (Val(GetSetting("ShockAnalyzer21", "main", "report_interpolation", "0")) <> 0)
        ' The last spring test's results, as frmSpringTest saves them
        latest_spring_offset = Val(GetSetting("ShockAnalyzer21", "main", "spring_offset", "0"))
        latest_spring_slope = Val(GetSetting("ShockAnalyzer21", "main", "spring_slope", "0"))
        spring_test_date_str = GetSetting("ShockAnalyzer21", "main", "spring_test_date", "")
        cargando = estado_cargando
    End Sub

    Public Sub SaveConfig()
        Dim f As frmMain = frmMain.DefInstance

        Dim C As DataGridViewColumn
        Dim I As Short

        ' Any save asked for while CargarINI or a grid update is running is dropped, not queued.
        If cargando Then
            Exit Sub
        End If
        SaveSetting("ShockAnalyzer21", "main", "path", save_path)
        SaveSetting("ShockAnalyzer21", "main", "test_name", test_Name)
        SaveSetting("ShockAnalyzer21", "main", "min_pwm", Str(min_PWM))
        SaveSetting("ShockAnalyzer21", "main", "teeth_to_stop", Str(TeethToStop))
        SaveSetting("ShockAnalyzer21", "main", "stop_position", Str(StopPosition))
        SaveSetting("ShockAnalyzer21", "main", "vsd_maxrpm", Str(vsd_maxrpm))
        SaveSetting("ShockAnalyzer21", "main", "closed_loop", IIf(closed_loop, "1", "0"))
        SaveSetting("ShockAnalyzer21", "main", "kp", Str(Kp))
        SaveSetting("ShockAnalyzer21", "main", "ki", Str(Ki))
        SaveSetting("ShockAnalyzer21", "main", "direction", Str(direction))

        SaveSetting("ShockAnalyzer21", "main", "peak_max", Str(peak_max))
        SaveSetting("ShockAnalyzer21", "main", "comment", test_comment)
        SaveSetting("ShockAnalyzer21", "main", "commport", Str(puerto))
        SaveSetting("ShockAnalyzer21", "main", "language", idioma)
        SaveSetting("ShockAnalyzer21", "main", "units_force", Str(unitsForce))
        SaveSetting("ShockAnalyzer21", "main", "units_vel", Str(unitsVel))
        SaveSetting("ShockAnalyzer21", "main", "units_temp", Str(unitsTemp))
        SaveSetting("ShockAnalyzer21", "main", "single_test", Str(single_test))
        SaveSetting("ShockAnalyzer21", "main", "autosave", Str(autosave))
        SaveSetting("ShockAnalyzer21", "main", "comp_ms", Str(compensation_ms))
        SaveSetting("ShockAnalyzer21", "main", "maxlength", Str(maxLength))
        SaveSetting("ShockAnalyzer21", "main", "thickness", Str(thickness))
        SaveSetting("ShockAnalyzer21", "main", "landscape", Str(apaisado))
        SaveSetting("ShockAnalyzer21", "main", "print_temperature", Str(print_temperature))

        SaveSetting("ShockAnalyzer21", "main", "table", Str(tabla))
        SaveSetting("ShockAnalyzer21", "main", "color_print", Str(color_print))
        SaveSetting("ShockAnalyzer21", "main", "report_type", Str(report_type))
        Dim G As String
        G = ""
        ' If more than one button is checked, the last test wins. If none is, "" is saved, and the
        ' next load ignores it.
        If f.optX_FP.Checked Then G = "FP"
        If f.optX_FVP.Checked Then G = "FVP"
        If f.optX_FV.Checked Then G = "FV"
        If f.optX_FPT.Checked Then G = "FPT"
        If f.optX_FVT.Checked Then G = "FVT"
        If f.optX_PFV.Checked Then G = "PFV"
        SaveSetting("ShockAnalyzer21", "main", "optionx", G)

        SaveSetting("ShockAnalyzer21", "main", "average", IIf(Average, 1, 0))
        SaveSetting("ShockAnalyzer21", "main", "adjust", IIf(ajustar, 1, 0))
        SaveSetting("ShockAnalyzer21", "main", "spring", IIf(f.chkSpring.Checked, 1, 0))
        SaveSetting("ShockAnalyzer21", "main", "compensate", Str(comp_spring))
        SaveSetting("ShockAnalyzer21", "main", "invert_cell", Str(invert_cell))

        SaveSetting("ShockAnalyzer21", "dyno", "dyno_name", dyno_name)
        SaveSetting("ShockAnalyzer21", "dyno", "conrod", Str(gear_conrod))
        SaveSetting("ShockAnalyzer21", "dyno", "teeth", Str(gear_teeth))
        SaveSetting("ShockAnalyzer21", "dyno", "offset", Str(gear_offset))
        SaveSetting("ShockAnalyzer21", "dyno", "type", Str(gear_type))

        ' Builds the keys ch00 to ch02, which match the names read in CargarINI. The pattern only
        ' fits single-digit channel numbers.
        For I = 0 To 2
            SaveSetting("ShockAnalyzer21", "channels", "ch0" & I & "_max", Str(ch_max(I)))
            SaveSetting("ShockAnalyzer21", "channels", "ch0" & I & "_scale", Str(ch_scale(I)))
            SaveSetting("ShockAnalyzer21", "channels", "ch0" & I & "_decs", Str(ch_decs(I)))
        Next 'I

        SaveSetting("ShockAnalyzer21", "main", "default_folder", default_folder)
        SaveSetting("ShockAnalyzer21", "main", "speed_filter_size", Str(speed_filter_size))
        SaveSetting("ShockAnalyzer21", "main", "report_second_graph", Str(report_second_graph))
        SaveSetting("ShockAnalyzer21", "main", "report_interpolation", IIf(report_interpolation, "1", "0"))

        For Each C In f.grd.Columns
            ' A hidden column is stored with width 0, so 0 reads back as hidden.
            SaveSetting("ShockAnalyzer21", "columns", C.Name, CStr(IIf(C.Visible, C.Width, 0)))
        Next

    End Sub

    ''' <summary>
    ''' Goes to dir; if that fails, to C:\TMP\ (made when missing). dir ends up holding the folder
    ''' used, or "" when both fail; it is shown in the title.
    ''' </summary>
    Public Sub ChangeDir(ByRef dir As String)
        Dim i As Short
        For i = 1 To 2
            If dir = "" Then
                dir = "C:\TMP\"
                On Error Resume Next                    'MKDIR gives error if directory exists
                MkDir(dir)
                On Error GoTo 0
            End If

            On Error Resume Next
            ChDir(dir)

            If Err.Number Then
                MsgBox(Err.Description, MsgBoxStyle.Information)
                dir = ""
            Else
                Exit For
            End If
            On Error GoTo 0
        Next i

        save_path = dir

        frmMain.DefInstance.Text = "SHOCK ANALYZER V2.1  " & dir
    End Sub

    ''' <summary>
    ''' Adds a column to frmMain's grid, or only renames it when it exists. A stored width of 10 or
    ''' less (or a default of 0 with none stored) hides it.
    ''' </summary>
    Public Sub AddColumn(ByVal nombre As String, ByVal texto As String, ByVal ancho As Integer, Optional ByVal left As Boolean = False, Optional ByVal noeditable As Boolean = False)
        Dim w As Integer, c As DataGridViewColumn
        Dim grd As DataGridView = frmMain.DefInstance.grd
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

            w = GetSetting("ShockAnalyzer21", "columns", c.Name, CStr(ancho))
            If w > 10 Then
                c.Width = w
            Else
                c.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills frmMain's Recent Files menu from the stored list ("recent", file0, file1, ...): each
    ''' item shows a path and carries it in its Tag.
    ''' </summary>
    Public Sub LoadRecentFiles()
        Dim f As frmMain = frmMain.DefInstance
        Dim i As Integer, s As String, m As MenuItem
        f.mnRecent.MenuItems.Clear()
        Do
            s = GetSetting("ShockAnalyzer21", "recent", "file" & i, "")
            If s = "" Then Exit Do
            m = New MenuItem(s)
            m.Tag = s
            AddHandler m.Click, AddressOf f.mnRecentFiles_Click
            f.mnRecent.MenuItems.Add(m)
            i = i + 1
        Loop
        f.mnRecent.Enabled = (i > 0)
    End Sub

    ''' <summary>
    ''' Puts path first in the stored recent files list that LoadRecentFiles shows, without
    ''' repeats and at most 8 of them; an empty entry ends the list.
    ''' </summary>
    Public Sub AddRecentFile(ByVal path As String)
        Dim lista As New Collection
        Dim i As Integer, s As String
        lista.Add(path)
        Do
            s = GetSetting("ShockAnalyzer21", "recent", "file" & i, "")
            If s = "" Then Exit Do
            If s <> path And lista.Count < 8 Then lista.Add(s)
            i = i + 1
        Loop
        For i = 1 To lista.Count
            SaveSetting("ShockAnalyzer21", "recent", "file" & (i - 1), lista.Item(i))
        Next
        SaveSetting("ShockAnalyzer21", "recent", "file" & lista.Count, "")
    End Sub

    ''' <summary>Leaves the file name in file and its folder (with the separator) in path.</summary>
    Public Sub split_path_file(ByRef file As String, ByRef path As String)
        Dim i As Integer = Math.Max(InStrRev(file, "\"), InStrRev(file, "/"))
        path = Strings.Left(file, i)
        file = Mid(file, i + 1)
    End Sub

    Public Function GetExt(ByVal file As String) As String
        Dim i As Integer = InStrRev(file, ".")
        If i = 0 Then Return ""
        Return Mid(file, i + 1)
    End Function

    ''' <summary>
    ''' Makes sure default_folder is set (asking for it when empty), exists and ends with a
    ''' separator. False when the user cancels or the folder cannot be made.
    ''' </summary>
    Public Function CheckDefaultFolder() As Boolean
        If default_folder = "" Then
            Dim cdlg As New FolderBrowserDialog
            cdlg.SelectedPath = save_path
            If cdlg.ShowDialog() <> DialogResult.OK Then Return False
            default_folder = cdlg.SelectedPath
        End If
        If Right(default_folder, 1) <> "\" And Right(default_folder, 1) <> "/" Then default_folder = default_folder & System.IO.Path.DirectorySeparatorChar
        Try
            System.IO.Directory.CreateDirectory(default_folder)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Hands the load cell's scale, the thermocouple's scale and the position sensor's
    ''' (its length, in mm over 65536 counts: gear_teeth, shown as "Sensor length") to the sample
    ''' reading (state_machine.ReadFifo). A zero scale counts as 1, so a channel never reads a
    ''' constant 0.
    ''' </summary>
    Public Sub SetDataScales()
        pos_scale = gear_teeth / 65536
        force_scale = IIf(ch_scale(1) = 0, 1, ch_scale(1))
        temp_scale = IIf(ch_scale(2) = 0, 1, ch_scale(2))
    End Sub
End Module
