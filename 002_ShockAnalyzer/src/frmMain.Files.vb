' Loads .shk test files into the grid, saves one test or all tests back to disk, and keeps a
' running average of peak force per speed bucket. CargarGrupo passes each file name to
' CargarEnsayo. CargarEnsayo adds a grid row through añadirEnsayo, reads "key=value" header lines
' up to a '#' byte, then reads three channels of test_length values each. Saving writes the
' Cabecera header, then '#', then the channels in the same channel-by-channel order. The methods
' share state through num_ensayo, total_ensayos, canal, test_length and the cargando flag, and
' file number 1 is used for every open, so only one file can be open at a time.
Option Explicit On
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the speed segment between the previous sample (current_speed - 2) and the newest one
    ''' (current_speed - 1) to the tension and compression sums. Each call needs current_speed &gt;=
    ''' 2. The Static maxima keep their values across calls, so the arrays only ever grow.
    ''' </summary>
    Private Sub AddPeakAverageData()
        Static biggestSpeedMax As Single = 0
        Static biggestSpeedMin As Single = 0
        Static speedCount As Short = 0

        speedCount = speedCount + 1
        ' The largest absolute speed seen so far sets the upper bound of the arrays. Every bucket
        ' index used below is at most CInt(biggest * DIVISIONS_PER_MS), so the loops stay in
        ' range.
        If System.Math.Abs(pfv_speed_max(current_speed - 1)) > biggestSpeedMax Then biggestSpeedMax = System.Math.Abs(pfv_speed_max(current_speed - 1))
        If System.Math.Abs(pfv_speed_min(current_speed - 1)) > biggestSpeedMin Then biggestSpeedMin = System.Math.Abs(pfv_speed_min(current_speed - 1))

        'Redimensionar arrays para alojar nueva información de picos y hacer scroll sin escollos.
        ReDim Preserve peakAveragesTen(CInt(biggestSpeedMax * DIVISIONS_PER_MS))
        ' The ...Count arrays record how many segments added to each bucket, so dividing a
        ' bucket's sum by its count gives the average force at that speed.
        ReDim Preserve peakAveragesTenCount(CInt(biggestSpeedMax * DIVISIONS_PER_MS))
        ReDim Preserve peakAveragesCom(CInt(biggestSpeedMin * DIVISIONS_PER_MS))
        ReDim Preserve peakAveragesComCount(CInt(biggestSpeedMin * DIVISIONS_PER_MS))

        'Recomputar promedio de picos para la informacion introducida hoy.
        'Ten
        Dim last As Integer = CInt(System.Math.Abs(pfv_speed_max(current_speed - 2)) * DIVISIONS_PER_MS)
        ' Buckets run from last + 1 through current, so a segment's shared start bucket is not
        ' counted twice. If speed did not rise (current <= last), the loop does nothing and the
        ' segment is skipped.
        Dim current As Integer = CInt(System.Math.Abs(pfv_speed_max(current_speed - 1)) * DIVISIONS_PER_MS)
        Dim progressInLine As Single
        Dim i As Integer
        For i = last + 1 To current
            'Averiguar proporción de linea para esta fuerza
            progressInLine = CSng((i - last) / (current - last))
            peakAveragesTen(i) = peakAveragesTen(i) + (1 - progressInLine) * System.Math.Abs(pfv_force_max(current_speed - 2)) + progressInLine * System.Math.Abs(pfv_force_max(current_speed - 1))
            peakAveragesTenCount(i) = peakAveragesTenCount(i) + 1
        Next
        'Com
        last = CInt(System.Math.Abs(pfv_speed_min(current_speed - 2)) * DIVISIONS_PER_MS)
        ' The same scheme is applied to the compression side, using the absolute minimum speeds
        ' and forces.
        current = CInt(System.Math.Abs(pfv_speed_min(current_speed - 1)) * DIVISIONS_PER_MS)
        Dim k As Integer
        For k = last + 1 To current
            'Averiguar proporción de linea para esta fuerza
            progressInLine = CSng((k - last) / (current - last))
            peakAveragesCom(k) = peakAveragesCom(k) + (1 - progressInLine) * System.Math.Abs(pfv_force_min(current_speed - 2)) + progressInLine * System.Math.Abs(pfv_force_min(current_speed - 1))
            peakAveragesComCount(k) = peakAveragesComCount(k) + 1
        Next
    End Sub

    ''' <summary>
    ''' mPos, mSpeed and mForce hold sums for slot j, and vueltas_pos(j) holds how many passes were
    ''' added. When the count is zero the sums are left undivided, which avoids a division by zero.
    ''' elejir_valor_X runs only after the shared position, speed and force fields are set.
    ''' </summary>
    Private Sub Get_Averaged_Data(ByVal j As Integer)
        position = mPos(j)
        speed = mSpeed(j)
        force = mForce(j)
        ' Se calcula el promedio
        If vueltas_pos(j) > 0 Then
            position = CSng(position / vueltas_pos(j))
            speed = CSng(speed / vueltas_pos(j))
            force = CSng(force / vueltas_pos(j))
        End If
        elejir_valor_X()
    End Sub

    ''' <summary>
    ''' An empty array (UBound = -1) returns without redrawing. Otherwise every file is loaded first
    ''' and the view is redrawn once at the end.
    ''' </summary>
    Private Sub CargarGrupo(ByRef cadena() As String)
        Dim n As Short
        Dim limite As Short

        If UBound(cadena) = -1 Then Exit Sub
        limite = CShort(UBound(cadena))
        For n = 0 To limite
            CargarEnsayo(cadena(n))
        Next
        redibujar()
    End Sub

    Private Sub CargarEnsayo(ByRef filename As String)
        Dim caracter As Byte
        Dim parametro, valor As String
        Dim i As Integer
        Dim cuenta As Short
        Dim num_canal As Short
        Dim ultimo_ensayo As DataGridViewRow
        Dim rellenar_multiplicador As DataGridViewComboBoxCell
        Dim nombre_parcial As String
        Dim path As String

        parametro = ""
        valor = ""
        path = ""

        nombre_parcial = filename

        ' Finds the last folder separator (a backslash on Windows). For "C:\a\b.shk", path is "C:\a"
        ' and nombre_parcial is "b.shk".
        Do
            i = InStr(i + 1, filename, IO.Path.DirectorySeparatorChar)
            If i > 0 Then
                path = Strings.Left(filename, i - 1)

                nombre_parcial = Mid(filename, i + 1)
            End If
        Loop Until i = 0

        ' Cambiar_dir runs before the extension check, so it gets the folder even of a file that
        ' is then rejected.
        If path <> "" Then Cambiar_dir(path)

        ' The extension test ignores case. Any file that is not .shk adds no row.
        If LCase(Strings.Right(filename, 4)) <> ".shk" Then Exit Sub

        ' The new row's index is total_ensayos. añadirEnsayo sets num_ensayo to this same value.
        num_ensayo = total_ensayos
        FileOpen(1, filename, OpenMode.Binary)

        If LCase(Strings.Right(nombre_parcial, 4)) = ".shk" Then
            nombre_parcial = Strings.Left(nombre_parcial, Len(nombre_parcial) - 4)
        End If

        ' The new row starts from the session's current settings, and any header key read below
        ' overwrites its cell.
        ultimo_ensayo = añadirEnsayo(UCase(nombre_parcial))
        cargando = True
        ' The file timestamp is only a default for the date. A "datetime" header line replaces it.
        ultimo_ensayo.Cells("date").Value = CStr(FileDateTime(filename))
        contador = 0
        caracter = 0
        ultimo_ensayo.Cells("offset").Value = gear_offset
        ultimo_ensayo.Cells("direction").Value = Int(direction)
        ' The header is read one byte at a time until a '#' byte or EOF. Either CR or LF ends a
        ' line, so a CRLF pair also produces an empty line, and the check parametro <> "" skips
        ' it.
        Do While Not (EOF(1) Or caracter = 35)
            FileGet(1, caracter)
            If Not (caracter = 10 Or caracter = 13) Then
                parametro = parametro & Chr(caracter)
            Else ' Salto de linea
                parse(parametro, valor, "=")

                ' Keys are matched in lowercase. Several keys have aliases, and keys not listed
                ' here (such as name, version and chcount) are ignored, so the row name always
                ' comes from the file name.
                parametro = LCase(parametro)
                If parametro <> "" Then
                    Select Case parametro
                        Case "max_time"
                            ultimo_ensayo.Cells("time").Value = valor
                        Case "max_speed"
                            ultimo_ensayo.Cells("Vmax").Value = valor
                        Case "max_force", "ften"
                            ultimo_ensayo.Cells("Ften").Value = valor
                        Case "fcom"
                            ultimo_ensayo.Cells("Fcom").Value = valor
                        Case "max_temp"
                            ultimo_ensayo.Cells("tmax").Value = valor
                        Case "diameter", "stroke"
                            ultimo_ensayo.Cells("stroke").Value = valor
                        Case "angle"
                            ultimo_ensayo.Cells("angle").Value = valor
                        Case "lever", "conrod"
                            ultimo_ensayo.Cells("conrod").Value = valor
                        Case "k"
                            ultimo_ensayo.Cells("k").Value = valor
                        Case "type"
                            ultimo_ensayo.Cells("type").Value = valor
                        Case "offset"
                            ultimo_ensayo.Cells("offset").Value = valor
                        Case "teeth"
                            ultimo_ensayo.Cells("teeth").Value = valor
                        Case "comments"
                            ultimo_ensayo.Cells("coment").Value = valor
                        Case "datetime"
                            ultimo_ensayo.Cells("date").Value = valor
                        ' Each semicolon-separated entry becomes an item such as "1 (x t)",
                        ' numbered from 1 because cuenta starts at zero. This format differs from
                        ' the "1: x" items that añadirEnsayo creates.
                        Case "multi"
                            'Controlar y cargar ensayos multiples
                            ultimo_ensayo.Cells("multi").Value = valor
                            'Cargar los multiples
                            rellenar_multiplicador = CType(ultimo_ensayo.Cells("view_speed"), DataGridViewComboBoxCell)
                            ' The list that añadirEnsayo filled from the session's multi_test starts
                            ' again from "All"
                            rellenar_multiplicador.Items.Clear()
                            rellenar_multiplicador.Items.Add("All")
                            Do While valor <> ""
                                cuenta = cuenta + 1
                                rellenar_multiplicador.Items.Add(CStr(cuenta) & " (" & parse(valor, ";") & " t)")
                            Loop
                            ' This check is always true here, because "All" was just added.
                            If rellenar_multiplicador.Items.Count > 0 Then
                                rellenar_multiplicador.Value = "All"
                                test_view_speed = 0
                            End If
                        Case "direction"
                            ultimo_ensayo.Cells("direction").Value = valor
                        Case "length", "lenght"
                            ultimo_ensayo.Cells("length").Value = valor
                            ' Val returns 0 for non-numeric text. If the header has no length key,
                            ' test_length keeps the value left by the previous load.
                            test_length = CLng(Val(valor))
                    End Select
                End If
                parametro = ""
            End If
        Loop
        ' The bounds leave one spare element in each dimension. Only channels 0 to 2, at indices 0
        ' to test_length - 1, are filled.
        ReDim canal(CInt(test_length), 3)
        For num_canal = 0 To 2
            contador = 0
            ' The data is stored channel by channel: all of channel 0, then channel 1, then
            ' channel 2. This matches the save order. If the file is short, the loop stops at EOF
            ' and the remaining elements stay at their default values.
            Do While contador <= test_length - 1
                If EOF(1) Then Exit Do
                FileGet(1, canal(CInt(contador), num_canal))
                contador = contador + 1
            Loop
        Next

        ' The length cell is rewritten with the value actually used for reading, which is either
        ' the header value or the value carried over from the previous load.
        ultimo_ensayo.Cells("length").Value = test_length

        FileClose(1)
        ' cargando is cleared before ActualizaEnsayo, CargarValores and Reset_Zoom run.
        cargando = False
        ActualizaEnsayo()
        CargarValores()
        Reset_Zoom()
    End Sub

    Private Function Cabecera() As String
        ' Construye la cabecera del ensayo
        Dim fila As DataGridViewRow
        Dim cabecera_texto As String
        ' The header always describes row num_ensayo. Its keys match those CargarEnsayo reads
        ' back, and each line ends with vbNewLine, which the loader splits on.
        fila = grd.Rows(num_ensayo)
        cabecera_texto = "ShockAnalyzer V2-NOV-2015" & vbNewLine
        cabecera_texto = cabecera_texto & "version=1.7.20" & vbNewLine

        cabecera_texto = cabecera_texto & "name=" & fila.Cells("name").Value & vbNewLine
        cabecera_texto = cabecera_texto & "max_time=" & fila.Cells("time").Value & vbNewLine
        cabecera_texto = cabecera_texto & "max_speed=" & fila.Cells("Vmax").Value & vbNewLine
        cabecera_texto = cabecera_texto & "Ften=" & fila.Cells("Ften").Value & vbNewLine
        cabecera_texto = cabecera_texto & "Fcom=" & fila.Cells("Fcom").Value & vbNewLine
        cabecera_texto = cabecera_texto & "max_temp=" & fila.Cells("Tmax").Value & vbNewLine
        cabecera_texto = cabecera_texto & "comments=" & fila.Cells("coment").Value & vbNewLine
        cabecera_texto = cabecera_texto & "datetime=" & fila.Cells("date").Value & vbNewLine
        cabecera_texto = cabecera_texto & "stroke=" & fila.Cells("stroke").Value & vbNewLine
        cabecera_texto = cabecera_texto & "angle=" & fila.Cells("angle").Value & vbNewLine
        cabecera_texto = cabecera_texto & "offset=" & fila.Cells("offset").Value & vbNewLine
        cabecera_texto = cabecera_texto & "teeth=" & fila.Cells("teeth").Value & vbNewLine
        cabecera_texto = cabecera_texto & "conrod=" & fila.Cells("conrod").Value & vbNewLine
        cabecera_texto = cabecera_texto & "k=" & fila.Cells("k").Value & vbNewLine
        cabecera_texto = cabecera_texto & "type=" & fila.Cells("type").Value & vbNewLine
        cabecera_texto = cabecera_texto & "chcount=" & fila.Cells("channels").Value & vbNewLine
        cabecera_texto = cabecera_texto & "multi=" & fila.Cells("multi").Value & vbNewLine
        cabecera_texto = cabecera_texto & "direction=" & fila.Cells("direction").Value & vbNewLine
        cabecera_texto = cabecera_texto & "length=" & fila.Cells("length").Value & vbNewLine
        Cabecera = cabecera_texto
    End Function

    ' Guarda todos los ensayos de la tabla en un solo archivo
    Public Sub GuardarEnsayo_MULTI()

        Dim indice As Integer
        Dim j As Short
        Dim fila As DataGridViewRow
        Dim i As Short
        Dim canal_temp As Short
        Dim atributos_temp As Short

        Dim path As String

        If total_ensayos = 0 Then Exit Sub

        'guarda el ensayo actual
        ' Apunta el elemento actual del array en el que están los datos de puesta en escena con el ensayo actual.
        canal = ensayos(num_ensayo + 1)
        ' Files are saved to the current directory, with a backslash added if it is not already
        ' there.
        path = CurDir()
        If Strings.Right(path, 1) <> "\" Then path = path & "\"
        fila = grd.Rows(num_ensayo)

        ' A file named nombre_antiguo is removed before writing, but the new file is named after
        ' the current row with a "_MULTI" suffix.
        If Dir(path & nombre_antiguo & ".shk") <> "" Then
            atributos_temp = CShort(GetAttr(path & nombre_antiguo & ".shk"))

            ' Comprueba si el archivo es de solo lectura
            If atributos_temp And 1 Then
                If MsgBox(msg(65), MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.No Then Exit Sub
                ' Quita los permisos de solo lectura
                On Error GoTo error_kill
                SetAttr(path & nombre_antiguo & ".shk", atributos_temp And Not 1)
                On Error GoTo 0
            End If
            Kill(path & nombre_antiguo & ".shk")
        End If

        FileOpen(1, path & fila.Cells("name").Value & "_MULTI.shk", OpenMode.Binary, OpenAccess.Write)

        FilePut(1, Cabecera())

        FilePut(1, "#")

        For i = 0 To grd.RowCount - 1
            fila = grd.Rows(i)

            ' Row i's channels are read from ensayos(i + 1). The single-test save below uses the
            ' same offset.
            canal = ensayos(i + 1)

            j = 0
            For canal_temp = 0 To 2

                test_length = CInt(fila.Cells("length").Value)
                For indice = 0 To test_length - 1
                    FilePut(1, canal(indice, j))
                Next
                j = j + 1
            Next
        Next

        estado.Panels(2).Text = msg(80)

        FileClose(1)
        ' Exit Sub keeps a successful save from falling into the error message below.
        Exit Sub

error_kill:
        MsgBox(msg(66), MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Saves only the active row, to "&lt;name&gt;.shk". num_ensayo is clamped to the last row
    ''' first, so an index left past the end still saves the last test.
    ''' </summary>
    Public Sub GuardarEnsayo()
        ' Guarda el ensayo activo en un archivo
        Dim num_canal, j As Short, indice As Integer
        Dim fila As DataGridViewRow
        Dim path As String
        Dim atributos_archivo As Short

        If total_ensayos = 0 Then Exit Sub
        If num_ensayo >= total_ensayos Then num_ensayo = total_ensayos - 1
        'guarda el ensayo actual

        ' Apunta el elemento actual del array en el que están los datos de puesta en escena con el ensayo actual.

        canal = ensayos(num_ensayo + 1)
        path = CurDir()
        If Strings.Right(path, 1) <> "\" Then path = path & "\"
        fila = grd.Rows(num_ensayo)

        ' A file is removed only if one named nombre_antiguo exists in the current directory.
        ' Otherwise the new file is simply created.
        If Dir(path & nombre_antiguo & ".shk") <> "" Then
            'Si existe seguimos. Si no, pasamos de todo
            atributos_archivo = CShort(GetAttr(path & nombre_antiguo & ".shk"))
            ' Detecta si es de solo lectura
            If atributos_archivo And 1 Then
                If MsgBox(msg(65), MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.No Then Exit Sub
                On Error GoTo kill_error
                ' Elimina los permisos de solo lectura
                SetAttr(path & nombre_antiguo & ".shk", atributos_archivo And Not 1)
                On Error GoTo 0
            End If
            Kill(path & nombre_antiguo & ".shk")
        End If

        FileOpen(1, path & fila.Cells("name").Value & ".shk", OpenMode.Binary, OpenAccess.Write)

        FilePut(1, Cabecera())

        FilePut(1, "#")
        j = 0
        For num_canal = 0 To 2

            ' The length comes from the row's length cell, so the file holds that many values per
            ' channel even if canal has room for more.
            test_length = CInt(fila.Cells("length").Value)
            For indice = 0 To test_length - 1
                FilePut(1, canal(indice, j))
            Next
            j = j + 1
        Next
        ' Only this single-test save clears the row's "changed" mark. GuardarEnsayo_MULTI leaves
        ' it as it is.
        fila.Cells("changed").Value = ""
        estado.Panels(2).Text = msg(80)

        FileClose(1)
        Exit Sub

kill_error:
        MsgBox(msg(66), MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' Appends a grid row and a fresh channel array to ensayos, then fills the row's cells from the
    ''' session's current settings. The caller gets the new row and is expected to overwrite cells
    ''' from a file header.
    ''' </summary>
    Private Function añadirEnsayo(ByRef nombre As String) As DataGridViewRow
        'Añade el ensayo como una nueva fila de la tabla
        total_ensayos = total_ensayos + 1
        num_ensayo = total_ensayos - 1

        Dim view_speed As DataGridViewComboBoxCell
        Dim multi As String
        Dim cuenta As Short

        ' cargando is set while the grid is being changed. If Rows.Add fails, the error is shown
        ' and the code carries on with whatever row is last.
        cargando = True
        Try
            grd.Rows.Add()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        cargando = False
        añadirEnsayo = grd.Rows(grd.Rows.Count - 1)
        ' The new array has room for maxLength * gear_teeth + 1 values in each of three channels
        ' (bounds 0 to 2). It is added to ensayos before any data is loaded.
        ReDim canal(maxLength * gear_teeth + 1, 2)
        ensayos.Add(canal)
        cargando = True

        añadirEnsayo.Cells("View").Value = True
        añadirEnsayo.Cells("name").Value = nombre
        color_ensayo(añadirEnsayo)
        añadirEnsayo.Cells("date").Value = Now
        añadirEnsayo.Cells("coment").Value = test_comment
        añadirEnsayo.Cells("conrod").Value = test_conrod
        añadirEnsayo.Cells("angle").Value = test_angle
        añadirEnsayo.Cells("teeth").Value = test_teeth
        añadirEnsayo.Cells("stroke").Value = test_stroke
        añadirEnsayo.Cells("offset").Value = test_offset
        añadirEnsayo.Cells("type").Value = test_gear_type
        añadirEnsayo.Cells("channels").Value = CShort(3)
        añadirEnsayo.Cells("multi").Value = multi_test
        añadirEnsayo.Cells("direction").Value = Int(direction)

        multi = multi_test
        view_speed = CType(grd.Item("view_speed", num_ensayo), DataGridViewComboBoxCell)

        ' The speed list is filled only if the cell has no items yet. It gets "All" plus one "n:
        ' value" item for each semicolon-separated entry in multi_test.
        If view_speed.Items.Count = 0 Then
            view_speed.Items.Add("All")
            Do While multi <> ""
                cuenta = cuenta + 1
                view_speed.Items.Add(CStr(cuenta) & ": " & parse(multi, ";"))
            Loop
        End If
        If view_speed.Items.Count > 0 Then
            view_speed.Value = "All"
            test_view_speed = 0
        End If

        cargando = False
        ' The status bar shows the running total of tests.
        estado.Panels(0).Text = CStr(total_ensayos) & " ensayos"

    End Function

End Class
