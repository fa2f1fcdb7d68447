' Holds the shock analyzer's shared state (test settings, unit choices, channel colours,
' translated messages and the serial link) together with the helpers that read and act on it. The
' unit helpers rely on the coefficients that ConstantesEscalas derives from unitsForce, unitsVel
' and unitsTemp, so it must run before ToUserUnits, ToSystemUnits or ActualizarFrecuencia give
' meaningful results. CargarIdioma fills msg, which CambiarIdioma then maps onto form controls
' through their Tag values. CargarINIposicion fills the position combo and the pos_distance and
' pos_angle arrays in step, and PararLaMaquina later reads them by the combo's selected index.
' Every command to the machine goes out through enviar as a four-byte frame on com.
Option Explicit On

Imports System.Windows.Forms.Control
Imports System.Drawing.Size
Imports System.Reflection

Module modulo
    Public Const app_name = "ShockAnalyzer"
#If ShockAnalyzer21 Then
    Public Const version_software = "2.1"
    Public Const fecha_software = ""
#Else
    Public Const version_software = "1.7.20"
    Public Const fecha_software = "2-NOV-2015"
#End If
    Public version As Single
    Public Const MAX_RPM = 399
    Public Const MAX_PWM = 1023
    Public Const MAX_SPEEDS = 20
    Public dyno_name As String
    ''' <summary>
    ''' Serial link shared by every sender; enviar writes to it only while serie is set and cargando
    ''' is clear.
    ''' </summary>
    Public WithEvents com As New comms
    Public Enum mode
        FP
        FVP
        FV
        FPT
        FVT
        PFV
    End Enum
    Public Enum P_USER
        OPE
        ENG
        ADM
    End Enum
    ' Columnas de canal(,), como las llena ProcesarDato
    Public Enum MEASURE
        TIME_INC
        FORCE
        TEMP
    End Enum
    Public Enum UT
        FORCE
        POS
        VEL
        TEMP
        SLOPE
    End Enum
    Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" _
                                  (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Declare Function RegSetValue Lib "advapi32.dll" Alias "RegSetValueA" _
                        (ByVal hKey As Integer, ByVal lpSubKey As String, _
                        ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    Public Const HKEY_CLASSES_ROOT = &H80000000
    Public Const REG_SZ = 1
    ''' <summary>
    ''' Associates the .shk extension with the program under HKEY_CLASSES_ROOT, building the icon
    ''' and open-command paths from the current directory at call time, so it must run while that
    ''' directory holds the executable.
    ''' </summary>
    Public Sub RegistraExtension()
        On Error Resume Next ' advapi32.dll is only on Windows
        RegSetValue(HKEY_CLASSES_ROOT, ".shk", REG_SZ, "shk", 0)
        RegSetValue(HKEY_CLASSES_ROOT, "shk", REG_SZ, "Ensayo de amortiguadores", 0)
        RegSetValue(HKEY_CLASSES_ROOT, "shk\DefaultIcon", REG_SZ, CurDir() & "\prilavik.ico", 0)
        RegSetValue(HKEY_CLASSES_ROOT, "shk\shell\open\command", REG_SZ, CurDir() & "\ShockAnalyzer.exe %1", 0)
    End Sub
    Public Sub DesRegistraExtension()
        RegDeleteKey(HKEY_CLASSES_ROOT, ".shk")
        RegDeleteKey(HKEY_CLASSES_ROOT, "shk")
    End Sub
    Public test_Name, test_comment As String
    Public test_stroke, test_angle, test_conrod, test_delay As Single
    Public test_teeth As Short
    Public test_spring_slope, test_spring_offset As Single
    Public compensation_ms As Integer
    Public gear_conrod As Single
    Public gear_teeth As Short 'número de dientes de la rueda
    Public gear_type As Short '0 leva, 1 continuo
    Public direction As Single
    Public peak_max As Integer
    Public closed_loop As Boolean
    Public Kp, Ki As Integer
    Public report_type As Integer
    Public max_peak_rpm, max_peak_speed, max_peak_force, min_peak_force As Single
    Public peak_detected As Boolean
    Public user As Short
    Public user_s() As String
    Public passEnabled As Boolean
    Public Const pic_clk = 115200
    Public pic_cte As Integer
    Public single_test As Short 'TEST_DRIVEN_VEL, TEST_DRIVEN_FORCE, TEST_DRIVEN_POSITION
    Public puerto As Short
    ''' <summary>
    ''' First index is the test number, wrapped by ColorCanal to 0..7; the second picks one of two
    ''' colours per test.
    ''' </summary>
    Public colores(8, 2) As Integer 'color de los canales
    Public cargando, serie As Boolean
    Public todas_las_zonas As Boolean
    Public running As Boolean = False, test As Boolean = False
    Public semaforo As Boolean
    Public appdir As String
    'uso general
    Public gear_offset, test_offset As Single
    Public multi_test, test_seq As String
    Public status, thickness As Integer
    Public drawPeakAverages As Boolean
    Public pfv_rpm() As Single
    Public pfv_speed_max() As Single
    Public pfv_speed_min() As Single
    Public pfv_force_max() As Single
    Public pfv_force_min() As Single
    Public Const DIVISIONS_PER_MS = 400
    Public tiempo, valorX, speed, force, position, temp As Double
    Public vueltas, current_speed, test_view_speed, vueltas_multi, loop_current_speed, num_speeds As Integer
    ''' <summary>
    ''' Module-level counter used by CargarINIposicion and CargarINIspeed_data; CargarIdioma
    ''' declares its own local i instead.
    ''' </summary>
    Dim i As Short
    Public idioma As String
    Public msg(241) As String 'mensajes
    Public apaisado As Short
    Public print_temperature As Short
    Public tabla As Short
    Public ver_puntos As Short
    Public logo As Short
    Public color_print As Short
    Public invert_cell As Short
    Public loadcell_zero As Long
    Public autosave As Short
    Public vsd_maxrpm As Single
    Public min_PWM As Integer
    Public StopPosition As Integer
    Public TeethToStop As Integer
    Public ensayos As New Collection
    Public canal(,) As Single
    Public peakAveragesCom() As Single 'averages of compresion peak
    Public peakAveragesComCount() As Single
    Public peakAveragesTen() As Single 'averages of tension peak
    Public peakAveragesTenCount() As Single
    Public test_length As Long 'duración del ensayo
    Public contador, contador_ant As Long
    Public test_direction As Single
    Public test_gear_type As Short 'leva: 0, rueda:1
    Public num_ensayo As Short, total_ensayos As Short
    Public inc_ang As Double
    Public grosor As Integer
    Public str_pos As String, coef_force As Single, dec_force As Integer, str_force As String
    Public coef_speed As Single, dec_speed As Single, str_speed As String
    Public coef_temp As Single, offset_temp As Integer, str_temp As String
    Public dec_spring As Integer, str_spring As String
    Public unitsForce, unitsVel, unitsTemp As Short
    Public pos_distance(MAX_SPEEDS) As Single
    Public pos_angle(MAX_SPEEDS) As Single
    Public speed_data(MAX_SPEEDS) As Single
    Public rpm_value, speed_value As Single
    Public Const ch_count As Short = 3
    Public ch_value(5) As Single
    Public ch_max(ch_count) As Single
    Public ch_raw(ch_count) As Long
    Public ch_scale(ch_count) As Single
    Public ch_decs(ch_count) As Integer
    Public load_cell_raw_filtered(10) As Single
    Public imprimiendo As Boolean
    Public modo As Integer 'SERIE, FUERZAPOSICION, READ_FORCE, 
    'LABEL, LOAD_CELL_STATES1, LOAD_CELL_STATES2, CORRECTION, SPEED_LIMIT, 
    'TEST_DRIVEN_FREQ, TEST_DRIVEN_HOLDPOTE_NEG, TEST_DRIVEN_HOLDPOTE_POS, 
    'TEST_DRIVEN_FORCE, TEST_DRIVEN_DEAD_ZONE1, TEST_DRIVEN_DEAD_ZONE2,
    'TEST_DRIVEN_HOLDANDGO, TEST_DRIVEN_ZERO, TEST_DRIVEN_TRASLATION, TEST_DRIVEN_IDLE
    Public Average, ajustar As Boolean
    Public maxLength As Integer
    Public Const pi As Double = 3.14159265358979
    Public Const maxCanales As Short = 2

    ''' <summary>
    ''' Built-in defaults are set first and then passed to GetSetting as fallbacks, so a stored
    ''' colour overrides its default and a missing one keeps it.
    ''' </summary>
    Public Sub CargarColor()
        colores(0, 0) = RGB(255, 50, 0)
        colores(1, 0) = RGB(255, 0, 255)
        colores(2, 0) = RGB(140, 140, 0)
        colores(3, 0) = RGB(0, 255, 0)
        colores(4, 0) = RGB(0, 140, 0)
        colores(5, 0) = RGB(255, 140, 0)
        colores(6, 0) = RGB(140, 0, 0)
        colores(7, 0) = RGB(140, 80, 0)
        colores(0, 1) = RGB(0, 0, 255)
        colores(1, 1) = RGB(0, 255, 255)
        colores(2, 1) = RGB(140, 255, 255)
        colores(3, 1) = RGB(140, 255, 140)
        colores(4, 1) = RGB(190, 190, 190)
        colores(5, 1) = RGB(0, 0, 255)
        colores(6, 1) = RGB(0, 0, 255)
        colores(7, 1) = RGB(0, 0, 255)
        Dim j As Short, ss As String
        For j = 0 To UBound(colores, 1) - 1
            ss = "color" & Format(j, "00")
            colores(j, 0) = GetSetting(app_name, "color", ss, colores(j, 0))
            colores(j, 1) = GetSetting(app_name, "color", "1" & ss, colores(j, 1))
        Next
    End Sub
    ''' <summary>
    ''' While printing, the stored colour is halved and masked by a fixed constant; on screen it is
    ''' returned unchanged. Test numbers wrap every eight, so test 9 uses the colours of test 1.
    ''' </summary>
    Public Function ColorCanal(ByRef ensayo As Short, i As Integer) As Long
        If imprimiendo Then
            ColorCanal = Int(colores(ensayo And 7, i) / 2) And 8355711
        Else
            ColorCanal = colores(ensayo And 7, i)
        End If
    End Function
    ''' <summary>
    ''' Builds a format such as "0.00" for two decimals, so 3.14159 gives "3.14"; zero or negative
    ''' decimals give "0" and a whole number. Commas are replaced so the result always uses a dot.
    ''' </summary>
    Public Function redondeo(ByVal numero As Object, ByVal decimales As Integer) As String
        'pasa un valor numérico a string con el número de decimales indicados 
        Dim c As String = "0"
        If decimales > 0 Then
            c = "0."
        End If
        Do While decimales > 0
            c = c & "0"
            decimales = decimales - 1
        Loop
        redondeo = Replace(Format(numero, c), ",", ".")
    End Function
    ''' <summary>
    ''' Later tests win, so the smallest threshold not below numero sets the step: 300 gives 50.
    ''' </summary>
    Public Function calcularSalto(ByRef numero As Object) As Single
        ' Values above 40000 keep the starting step of 5000.
        Dim s As Single
        s = 5000
        If numero <= 40000 Then s = 3000
        If numero <= 15000 Then s = 2000
        If numero <= 10000 Then s = 1000
        If numero <= 5000 Then s = 500
        If numero <= 2000 Then s = 250
        If numero <= 1200 Then s = 100
        If numero <= 500 Then s = 50
        If numero <= 220 Then s = 20
        If numero <= 150 Then s = 15
        If numero <= 100 Then s = 10
        If numero <= 50 Then s = 5
        If numero <= 20 Then s = 2
        If numero <= 10 Then s = 1
        If numero <= 5 Then s = 0.5
        If numero <= 2 Then s = 0.2
        If numero <= 1 Then s = 0.1
        If numero <= 0.5 Then s = 0.05
        If numero <= 0.2 Then s = 0.02
        If numero <= 0.1 Then s = 0.01
        If numero <= 0.05 Then s = 0.005
        If numero <= 0.02 Then s = 0.002
        If numero <= 0.01 Then s = 0.001
        calcularSalto = s
    End Function
    ''' <summary>
    ''' Splits s0 at the first occurrence of c: s0 keeps the part before it and s1 gets the rest, so
    ''' "a|b|c" leaves s0 "a" and s1 "b|c". Without c, s0 is unchanged and s1 is empty.
    ''' </summary>
    Public Sub parse(ByRef s0 As String, ByRef s1 As String, ByRef c As String)
        Dim j As Short
        s1 = ""
        j = InStr(s0, c)
        If j > 0 Then
            s1 = Mid(s0, j + 1)
            s0 = Strings.Left(s0, j - 1)
        End If
    End Sub
    ''' <summary>
    ''' Force is stored in Kg and lengths in mm; these coefficients multiply stored values into the
    ''' chosen units.
    ''' </summary>
    Public Sub ConstantesEscalas()
        coef_temp = 1
        Select Case unitsForce
            Case 0 'N
                coef_force = 9.8
                str_force = "N"
                dec_force = 0
                dec_spring = 3
            Case 1 'Kg
                coef_force = 1
                str_force = "Kg"
                dec_force = 1
                dec_spring = 5
            Case 2 'Lbs
                coef_force = 2.2272756
                str_force = "Lbs"
                dec_spring = 4
        End Select
        Select Case unitsVel
            Case 0 'mtr
                coef_speed = 0.001
                str_pos = "m"
                str_speed = "m/s"
                dec_speed = 3
            Case 1 'mm
                coef_speed = 1
                str_pos = "mm"
                str_speed = "mm/s"
                dec_speed = 1
            Case 2 'inch
                coef_speed = 0.03937008
                str_pos = "in"
                str_speed = "in/s"
                dec_speed = 2
        End Select
        ' Spring-rate label combines the chosen force and length units, for example "N/mm".
        str_spring = str_force & "/" & str_pos
        Select Case unitsTemp
            Case 0 'ºC
                str_temp = "ºC"
                coef_temp = 1
                offset_temp = 0
            Case 1 'ºF
                str_temp = "ºF"
                coef_temp = 9 / 5
                offset_temp = 32
                dec_force = 1
        End Select
    End Sub
    ''' <summary>
    ''' Walks the form's control tree breadth-first, using the collection as a queue, and replaces
    ''' each Tag holding a message index with that msg entry. A "~" in the message separates the
    ''' caption from the tooltip, so "Save~Stores the test" sets Text to "Save" and the tooltip to
    ''' "Stores the test".
    ''' </summary>
    Public Sub CambiarIdioma(ByRef f As Form)
        Dim aux As String
        Dim c As New Collection
        Dim hijo, padre As Control
        If f.Tag <> "" Then f.Text = msg(f.Tag)
        c.Add(f)
        Do While c.Count > 0
            padre = c(1)
            For Each hijo In padre.Controls
                aux = hijo.Tag
                If aux <> "" Then
                    aux = msg(aux)
                    Dim tips As String = ""
                    parse(aux, tips, "~")
                    If aux <> "" Then hijo.Text = aux
                    If tips <> "" Then
                        On Error Resume Next 'por lo visto necesario porque a veces no hay tool tips
                        ' Late-bound call reaching a ToolTip member on the form; the error handler
                        ' above lets it fail without stopping the walk.
                        CObj(f).ToolTip.SetToolTip(hijo, tips)
                    End If
                    On Error GoTo 0
                End If
                ' Only controls that have children are queued, and the front of the queue is
                ' removed once its children are done.
                If Not hijo.Controls Is Nothing Then
                    If hijo.Controls.Count > 0 Then
                        c.Add(hijo)
                    End If
                End If
            Next
            c.Remove(1)
        Loop
    End Sub
    ''' <summary>
    ''' For KeyPress handlers: a typed comma becomes a dot, matching the dot that redondeo outputs,
    ''' and Enter is swallowed and replaced by a Tab so focus moves to the next field.
    ''' </summary>
    Public Sub enter(ByRef KeyAscii As Short)
        If KeyAscii = 44 Then KeyAscii = 46
        If KeyAscii = 13 Then
            SendKeys.Send(vbTab)
            KeyAscii = 0
        End If
    End Sub
    ''' <summary>
    ''' Steps through every file that Dir matches for the given pattern without keeping any of the
    ''' names.
    ''' </summary>
    Private Sub DirIdiomas(ByRef path As String)
        Dim archivo As String
        archivo = Dir(path)
Label:  If archivo <> "" Then
            archivo = Dir()
            GoTo Label
        End If
    End Sub
    Public Sub CargarIdioma()
        Dim leido As String, u As Short
        Dim i As Short

        ' Any error, such as a missing file or more than 241 lines, ends loading silently and
        ' keeps what was read.
        On Error GoTo errores

        If idioma = "" Then idioma = "English"
        FileOpen(1, appdir + "\" & idioma & ".lan", OpenMode.Input)
        Dim s As String
        ' Reads the whole language file at once; lines are then split on CRLF, so a final line
        ' without a trailing CRLF is never stored.
        s = InputString(1, LOF(1))
        FileClose(1)

        'busca y recorre las distintas lineas
        u = InStr(s, vbCrLf)
        Do While u > 0
            leido = Strings.Left(s, u - 1)
            s = Mid(s, u + 2)
            ' Text after the first ";" is the message, and the position of the line sets its
            ' index, not the text before the ";". The 12th line "12;Guardar" fills msg(12); a line
            ' without ";" is stored whole, and msg(0) is never filled.
            u = InStr(leido, ";")
            i = i + 1
            msg(i) = Mid(leido, u + 1)
            u = InStr(s, vbCrLf)
        Loop
errores:
    End Sub
    ''' <summary>
    ''' For TextBoxes only, selects all of the text so typing replaces it; other controls are left
    ''' alone.
    ''' </summary>
    Public Sub foco(ByRef ctl As Control)
        If Not TypeOf ctl Is TextBox Then Exit Sub
        DirectCast(ctl, TextBox).SelectionStart = 0
        DirectCast(ctl, TextBox).SelectionLength = Len(ctl.Text)
    End Sub
    Public Sub CargarINIposicion()
        'lo pasado esta en la línea de abajo
        Dim leido, p As String
        'abre el ini
        FileOpen(1, CurDir() & "\position.ini", OpenMode.Input)
        i = 0
        ' The first field is read and discarded before the loop.
        Input(1, leido)
        Do While Not EOF(1)
            Input(1, leido)
            'parte la leida
            parse(leido, p, "|")
            frmData.DefInstance.cmbPosition.Items.Add(leido)
            leido = p : parse(leido, p, "|")
            pos_distance(i) = Val(leido)
            leido = p : parse(leido, p, "|")
            pos_angle(i) = Val(leido)
            i = i + 1
        Loop
        FileClose(1) 'INI
    End Sub
    Public Sub CargarINIspeed_data()
        'lo pasado esta en la línea de abajo
        Dim leido As String
        'abre el ini
        FileOpen(1, CurDir() & "\speed_data.ini", OpenMode.Input)
        i = 0
        ' Each field read becomes the next speed_data entry, starting at index 0.
        Do While Not EOF(1)
            Input(1, leido)
            speed_data(i) = Val(leido)
            i = i + 1
        Loop
        FileClose(1) 'INI
    End Sub
    ''' <summary>
    ''' Pads the name with zeros to at least three characters, then increments a numeric
    ''' three-character suffix or appends "001". "TEST007" becomes "TEST008", "Shock12" becomes
    ''' "Shock12001", and "A999" becomes "A1000".
    ''' </summary>
    Public Sub SiguienteNombre()
        Dim j As String
        Do While Len(test_Name) < 3 : test_Name = test_Name & "0" : Loop
        j = Strings.Right(test_Name, 3)
        If IsNumeric(j) Then
            j = Format(Val(j) + 1, "000")
            test_Name = Strings.Left(test_Name, Len(test_Name) - 3)
        Else
            j = "001"
        End If
        test_Name = test_Name & j
    End Sub
    ''' <summary>
    ''' Returns the text before the first c and leaves the remainder in cadena; without c it returns
    ''' the whole string and empties cadena, so repeated calls consume a comma list field by field.
    ''' </summary>
    Public Function parse(ByRef cadena As String, c As String) As String
        Dim i As Integer
        Dim comando As String
        i = InStr(cadena, c)
        If i > 0 Then
            comando = Strings.Left(cadena, i - 1)
            cadena = Mid(cadena, i + 1)
        Else
            comando = cadena
            cadena = ""
        End If
        parse = comando
    End Function
    ''' <summary>
    ''' Reads "left,top,width,height,state" as written by SaveWindow; the fifth field is not read
    ''' here. A saved -32000 coordinate is replaced by 0. Returns True only when a saved setting
    ''' exists.
    ''' </summary>
    Public Function LoadWindow(ByVal f As Form) As Boolean
        Dim aux As String
        aux = GetSetting(app_name, f.Name, "window")
        If aux <> "" Then
            f.Left = Val(parse(aux, ","))
            If f.Left = -32000 Then f.Left = 0
            f.Top = Val(parse(aux, ","))
            If f.Top = -32000 Then f.Top = 0
            f.Width = Val(parse(aux, ","))
            f.Height = Val(parse(aux, ","))
            LoadWindow = True
        End If
    End Function
    Public Sub SaveWindow(ByVal f As Form)
        If f.Visible Then SaveSetting(app_name, f.Name, "window", CStr(f.Left) & "," & CStr(f.Top) & "," & CStr(f.Width) & "," & CStr(f.Height) & "," & f.WindowState)
    End Sub
    ''' <summary>
    ''' Frame: key code plus 128, low byte, high byte, then the XOR of those three as a check byte.
    ''' Key "R" with value 300 gives 210, 44, 1, 255. Values are clamped to 0..65535 to fit two
    ''' bytes.
    ''' </summary>
    Public Sub enviar(ByVal key As String, ByVal valor As Long)
        If cargando Then Exit Sub
        If Not serie Then Exit Sub
        If valor < 0 Then valor = 0
        If valor > 65535 Then valor = 65535
        Dim c As Integer
        c = Asc(key) + 128
        c = c Xor (valor And 255)
        c = c Xor (Int(valor / 256))
        Dim byts As Byte()
        ReDim byts(3)
        byts(0) = Asc(key) + 128
        byts(1) = valor And 255
        byts(2) = Int(valor / 256)
        byts(3) = c
        com.Write(byts)
    End Sub
    ''' <summary>
    ''' Converts a user-unit speed to mm/s and divides by the travel per revolution (stroke times
    ''' pi) to get rpm. For 500 mm/s and a 50 mm stroke, r is about 191. A zero stroke forces 10
    ''' rpm, and the result is capped at MAX_RPM.
    ''' </summary>
    Public Function ActualizarFrecuencia(ByVal speed_UU As Single, ByVal stroke As Single) As Single
        Dim r As Single
        r = ToSystemUnits(speed_UU, modulo.UT.VEL) / (stroke * modulo.pi) * 60
        If stroke = 0 Then r = 10
        If r > MAX_RPM Then r = MAX_RPM
        If closed_loop Then
            enviar("R", r)
        Else
            Dim pic_PWM As Long
            ' In open loop the rpm is scaled against the drive's top rpm: 191 of 300 gives a PWM
            ' of about 651 out of 1023.
            pic_PWM = r / vsd_maxrpm * MAX_PWM
            If pic_PWM > MAX_PWM Then pic_PWM = MAX_PWM
            enviar("O", pic_PWM)
        End If
        ActualizarFrecuencia = r
    End Function

    ''' <summary>
    ''' Weighted brightness of an RGB() value, taking 0.15 of the low byte, 0.5 of the middle and
    ''' 0.35 of the high, so white gives 255.
    ''' </summary>
    Public Function Intensidad(ByVal color As Integer) As Integer
        Intensidad = (color And 255) * 0.15 + (color And &HFF00&) / 256 * 0.5 + (color And &HFF0000) / 65536 * 0.35
    End Function
    Public Function AnguloInicial() As Double
        ' Adds the offset to the test angle and converts degrees to radians, so 90 plus 0 gives
        ' pi/2.
        AnguloInicial = (test_angle + test_offset) / 180 * modulo.pi
    End Function
    ''' <summary>
    ''' Position from the previous cam-mode call of CalculaVelocidad; on the first call it is 0.
    ''' </summary>
    Private posicion_ant As Double
    ''' <summary>
    ''' In cam mode, speed is the change in position since the previous call divided by the time per
    ''' tooth, 60/rpm/teeth, so it assumes the calls come one tooth apart. At 60 rpm and 100 teeth
    ''' that time is 0.01 s, and a 0.5 mm move gives 50 mm/s. Otherwise it is rpm/60 times stroke
    ''' times pi.
    ''' </summary>
    Public Function CalculaVelocidad(ByVal rpm As Single, ByVal angulo As Single) As Single
        Dim posicion As Double
        ' Raises the shared test_stroke to at least 1, which the caller keeps seeing afterwards.
        If test_stroke < 1 Then test_stroke = 1
        If test_gear_type = 0 Then
            ' Passing modulo.position ByRef lets CalcularPosicion update the shared position value
            ' as a side effect.
            posicion = CalcularPosicion(angulo, modulo.position)
            CalculaVelocidad = System.Math.Abs((posicion_ant - posicion) / (60 / rpm / test_teeth))
            posicion_ant = posicion
        Else
            CalculaVelocidad = rpm / 60 * (test_stroke * modulo.pi)
        End If
    End Function
    ''' <summary>
    ''' Slider-crank geometry: the crank offset is written back through position, and in cam mode
    ''' the connecting-rod projection is added. For a 50 mm stroke, a 100 mm rod and an angle of 0,
    ''' b is 0.25, cos(asin 0.25) is about 0.968, and the result is about 96.8.
    ''' </summary>
    Public Function CalcularPosicion(ByVal ang As Double, ByRef position As Double) As Double
        Dim bt As Single, b, a As Double, s As Single
        s = 0
        position = (test_stroke - s) / 2 * System.Math.Sin(test_direction * ang)
        If test_gear_type = 0 Then
            b = test_stroke / 2 * System.Math.Cos(test_direction * ang) / (test_conrod - s)
            ' Computes asin(b) through atan; when b squared reaches 1 bt stays 0, and the full rod
            ' length is added.
            If 1 - b * b > 0 Then bt = System.Math.Atan(b / System.Math.Sqrt(1 - b * b))
            a = position + (test_conrod - s) * System.Math.Cos(bt)
        Else
            a = position
        End If
        CalcularPosicion = a
    End Function
    ''' <summary>
    ''' Turns the selected position's angle into a tooth count, shifts it by a quarter or half turn
    ''' for StopPosition, subtracts TeethToStop and wraps it into the non-negative range. With angle
    ''' 90, 40 teeth, StopPosition 1 and TeethToStop 5: 10, then 0, then -5, then 35. A negative
    ''' index returns 0.
    ''' </summary>
    Public Function CalcularTeethToStartToStop(ByVal ShockPosition As Integer) As Integer
        If ShockPosition < 0 Then Exit Function 'not selected
        Dim ret As Integer
        ret = pos_angle(ShockPosition) * gear_teeth / 360
        Select Case StopPosition
            Case 1
                ret -= gear_teeth / 4 'abajo
            Case 2
                ret += 0 'medio
            Case 3
                ret += gear_teeth / 4 'arriba
            Case 4
                ret += gear_teeth / 2 'automatico
        End Select
        ret -= TeethToStop
        Do While ret < 0 : ret = ret + gear_teeth : Loop
        CalcularTeethToStartToStop = ret
    End Function
    ''' <summary>
    ''' With a positive tooth count and a stop position chosen, it drops to the minimum PWM and
    ''' sends the count under "K"; otherwise it sends PWM 0 directly.
    ''' </summary>
    Public Sub PararLaMaquina()
        Dim halt As Integer
        halt = CalcularTeethToStartToStop(frmData.DefInstance.cmbPosition.SelectedIndex)
        If halt > 0 And StopPosition > 0 Then
            enviar("O", min_PWM)
            enviar("K", halt)
        Else
            enviar("O", 0)
        End If
    End Sub
    Public Sub InitUserLabels(ByVal labels() As String)
        modulo.user_s = labels
    End Sub
    ''' <summary>
    ''' Multiplies stored Kg and mm values into the chosen units; position and speed share
    ''' coef_speed. For ºF, 20 gives 20*1.8+32 = 68. An unlisted unit type returns 0.
    ''' </summary>
    Public Function ToUserUnits(ByVal value As Single, ByVal unit_type As modulo.UT) As Single
        Select Case unit_type
            Case modulo.UT.FORCE
                ToUserUnits = value * coef_force
            Case modulo.UT.POS
                ToUserUnits = value * coef_speed
            Case modulo.UT.VEL
                ToUserUnits = value * coef_speed
            Case modulo.UT.TEMP
                ToUserUnits = value * coef_temp + offset_temp
            Case modulo.UT.SLOPE
                ToUserUnits = value * coef_force / coef_speed
        End Select
    End Function
    ''' <summary>
    ''' Exact inverse of ToUserUnits: in ºF, 68 gives (68-32)/1.8 = 20, and a slope divides by the
    ''' force coefficient and multiplies by the length one.
    ''' </summary>
    Public Function ToSystemUnits(ByVal value As Single, ByVal unit_type As modulo.UT) As Single
        Select Case unit_type
            Case modulo.UT.FORCE
                ToSystemUnits = value / coef_force
            Case modulo.UT.POS
                ToSystemUnits = value / coef_speed
            Case modulo.UT.VEL
                ToSystemUnits = value / coef_speed
            Case modulo.UT.TEMP
                ToSystemUnits = (value - offset_temp) / coef_temp
            Case modulo.UT.SLOPE
                ToSystemUnits = value / coef_force * coef_speed
        End Select
    End Function
End Module
