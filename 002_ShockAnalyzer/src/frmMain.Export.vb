' Handles several frmMain actions: prompting to save edited tests, stepping the graph zoom, two
' file exports of the selected test, a few checkbox handlers, and enabling controls by user level.
' Both exports copy the grid's current row into the shared num_ensayo before writing. The CSV
' export walks every sample of the shared canal array and prints one line per sample. The speed
' export redraws in the force-speed view to get per-tooth averages, then interpolates force at
' each speed listed in speed_data. The login dialogs lead into UpdateMenusAfterPasswordChange,
' which sets what is enabled here and on frmData.
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The locals named n in ComprobarCambios and GuardarExcel hide this field, so those methods do
    ''' not change it.
    ''' </summary>
    Private n As Short
    Private r As Boolean
    Private t As Integer

    ''' <summary>
    ''' Asks about each grid row with unsaved edits and saves the ones the user accepts. Returns
    ''' False only when the user cancels, and True otherwise.
    ''' </summary>
    Private Function ComprobarCambios(Optional ByVal selected As Integer = -1) As Boolean
        Dim n, resp As Integer
        If selected >= 0 Then
            n = selected
        Else
            n = 0
        End If
        While n <= grd.Rows.Count - 1
            ' A non-empty changed cell marks unsaved edits. The prompt is msg(119) with % replaced
            ' by the row name.
            If grd.Item("changed", n).Value <> "" Then
                resp = CInt(MsgBox(Replace(msg(119), "%", CStr(grd.Item("name", n).Value)), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question))
                ' Cancel returns False at once, so later rows are not asked about and the caller
                ' can abort what it was doing.
                If resp = MsgBoxResult.Cancel Then Return False
                If resp = MsgBoxResult.Yes Then
                    ' GuardarEnsayo saves the test at num_ensayo, so it is pointed at this row
                    ' first.
                    num_ensayo = CShort(n)
                    ' nombre_antiguo may be another row's name, whose file the save would delete.
                    nombre_antiguo = ""
                    GuardarEnsayo()
                End If
            End If
            ' Only a selected index above 0 stops after its single row. Both 0 and the default -1
            ' walk every row starting from the first.
            If selected > 0 Then
                Return True
            End If
            n = n + 1
        End While
        ComprobarCambios = True
    End Function

    Public Sub Reset_Zoom()
        offsety = 0
        offsetx = 0
        zoom = 1
        moviendo = False
    End Sub

    Private Sub zoom_mas()
        ' Each step multiplies by 1.4, capped at 10. For example 1 becomes 1.4 and then 1.96,
        ' while 8 would give 11.2 and is held at 10.
        zoom = zoom * 1.4
        If zoom > 10 Then zoom = 10
        redibujar()
    End Sub

    Private Sub zoom_menos()
        zoom = zoom / 2

        ' Dropping below 1 also clears the pan offsets. For example 1.4 halves to 0.7, which
        ' resets to zoom 1 with offsets 0.
        If zoom < 1 Then
            Reset_Zoom()
        End If

        redibujar()
    End Sub

    Private Sub mnExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnExportExcel.Click
        ' Muestra el cuadro de dialogo y guarda el resultado
        If ensayos.Count = 0 Or num_ensayo = -1 Then Exit Sub

        Dim SaveDialog As New System.Windows.Forms.SaveFileDialog()

        With SaveDialog
            ' The current grid row replaces any earlier num_ensayo, and its name becomes the
            ' suggested file name.
            num_ensayo = CShort(grd.CurrentRow.Index)
            .FileName = CStr(grd.CurrentRow.Cells("name").Value)
            .DefaultExt = "*.csv"
            .Title = msg(26)
            .Filter = msg(157)
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If Err.Number Then Exit Sub
            If .FileName = "" Then Exit Sub
            GuardarExcel(.FileName)
        End With
    End Sub

    Private Sub GuardarExcel(ByVal fichero As String)
        Dim angulo As Double
        Dim n As Long
        Dim item As Integer
        Dim row As DataGridViewRow
        Dim i As Integer
        Dim str_sep As String = "; "
        Dim vel_pos As Single
        Try
            ' The file number 1 is fixed. If it is already open or the path cannot be written, the
            ' message is shown and nothing is exported.
            FileOpen(1, fichero, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        Print(1, Cabecera() & vbNewLine)
        Print(1, vbNewLine)
        Print(1, "TOOTH" & str_sep & "ANGLE (deg)" & str_sep & "TIME INC (ms)" & str_sep & "RPM" & str_sep & "SPEED (" & _
                    str_speed & ")" & str_sep & "FORCE (" & str_force & ")" & str_sep & "TEMP (" & str_temp & ")" & vbNewLine)

        row = grd.Rows(num_ensayo)
        InicioProceso(False)
        ' The first data line is tooth 2, because the angle is advanced one inc_ang past
        ' AnguloInicial before the loop starts.
        i = 2
        angulo = AnguloInicial()
        rpm_value = 1
        vel_pos = ToUserUnits(CalculaVelocidad(rpm_value, CSng(angulo)), UT.VEL)
        angulo = angulo + inc_ang
        ' Writes one line per sample. Each pass of the inner loop writes one column, in the order
        ' of the header above.
        For n = 0 To test_length - 1
            With Me
                For item = 0 To 6
                    Select Case item

                        Case 0 ' Tooth
                            Print(1, CStr(i) & str_sep)

                        Case 1 ' Angle (degrees)
                            ' Converts radians to degrees. For example pi/2 prints as 90.0.
                            Print(1, Format(angulo * 360 / 2 / Math.PI, "0.0") & str_sep)

                        Case 2 ' Time increment (ms)
                            Print(1, CStr(canal(n, MEASURE.TIME_INC) * 1000) & str_sep)

                        Case 3 ' RPM
                            ' The time increment is in seconds per tooth. For example 0.001 s with
                            ' 100 teeth gives 60 / 0.001 / 100 = 600 rpm, and a zero increment
                            ' gives Infinity.
                            rpm_value = 60 / canal(n, MEASURE.TIME_INC) / test_teeth
                            Print(1, Format(rpm_value, "0.000") & str_sep)

                        Case 4 ' Speed
                            ' proceso runs for each sample, and the printed value is the shared
                            ' speed as it stands after that call.
                            proceso(Nothing, Nothing, False)
                            Print(1, CStr(CSng(speed)) & str_sep)
                            i = i + 1
                            angulo = angulo + inc_ang
                            ' Tooth and angle move on here for the next line. With test_teeth 4
                            ' the lines read teeth 2, 3, 1, 2, 3, 1, and tooth 1 gets the angle
                            ' from AnguloInicial again.
                            If i > test_teeth - 1 Then
                                i = 1
                                angulo = AnguloInicial()
                            End If

                        Case 5 ' Fuerza
                            Print(1, CStr(ToUserUnits(canal(n, MEASURE.FORCE), UT.FORCE)) & str_sep)

                        Case 6 ' Temp (C)
                            Print(1, CStr(ToUserUnits(canal(n, MEASURE.TEMP), UT.TEMP)) & vbNewLine)

                    End Select
                Next
            End With
        Next
        FileClose(1)
        MsgBox("Export Excel OK", MsgBoxStyle.Information) ' Export Excel OK
    End Sub

    Private Sub mnExportSpeed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnExportSpeed.Click
        ' Muestra el cuadro de dialogo y guarda el resultado
        If ensayos.Count = 0 Or num_ensayo = -1 Then Exit Sub

        Dim SaveDialog As New System.Windows.Forms.SaveFileDialog()

        With SaveDialog
            num_ensayo = CShort(grd.CurrentRow.Index)
            .FileName = CStr(grd.CurrentRow.Cells("name").Value)
            .DefaultExt = "*.txt"
            .Title = msg(26)
            .Filter = "Text Files (*.txt)|*.txt|All files|*.*"
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If Err.Number Then Exit Sub
            If .FileName = "" Then Exit Sub
            GuardarSpeed(.FileName)
        End With
    End Sub

    Private Sub GuardarSpeed(ByVal fichero As String)
        Dim v_modo As Integer
        Dim v_ajustar, v_average As Boolean
        Dim v_fraccion, v_fuerza, v_fuerza_ant, v_mforce(), v_mspeed(), v_velocidad_ant As Single
        Dim ang As Integer
        Dim n, j As Integer
        v_modo = modo
        v_average = Average
        v_ajustar = ajustar
        ' The redraw runs in the force-speed view with Average and ajustar forced on. The caller's
        ' settings are restored once the per-tooth arrays have been read.
        modo = mode.FV
        Average = True
        ajustar = True
        RedibujarGraficas(Nothing, Nothing, False, num_ensayo)
        ' The arrays cover indices 0 to test_teeth, so teeth can be indexed from 1.
        ReDim v_mspeed(test_teeth)
        ReDim v_mforce(test_teeth)

        Try
            ' Deletes any old file first, because opening in Binary mode does not truncate it. A
            ' missing file raises an error, which is ignored.
            Kill(fichero)
        Catch
        End Try
        Try
            FileOpen(1, fichero, OpenMode.Binary, OpenAccess.Write)
        Catch eMsg As Exception
            MsgBox(eMsg.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        ' Averages each tooth as its total divided by its pass count. For example, 300 over 3
        ' passes gives 100. Teeth with no passes stay at 0, and index 0 is never filled. Speeds go
        ' back to the units of speed_data; v_velocidad_ant ends on the last tooth's, the one before tooth 1.
        For ang = 1 To test_teeth
            If vueltas_pos(ang) > 0 Then
                v_mspeed(ang) = ToSystemUnits(mSpeed(ang) / vueltas_pos(ang), UT.VEL)
                v_mforce(ang) = mForce(ang) / vueltas_pos(ang)
                v_velocidad_ant = v_mspeed(ang)
            End If
        Next
        modo = v_modo
        Average = v_average
        ajustar = v_ajustar
        ' Pass 1 writes the stroke with positive speed under msg(143). Pass 2 writes the stroke
        ' with negative speed under msg(144).
        For n = 1 To 2
            ang = 1
            If n = 1 Then
                FilePut(1, "SPEED" & vbTab & "FORCE" & vbNewLine)
                FilePut(1, str_speed & vbTab & str_force & " (" & msg(143) & ")" & vbNewLine)
                ' Advance to the first tooth where speed turns from zero or negative to positive,
                ' which is the start of the first stroke, or to the last tooth when none does.
                Do While Not (v_velocidad_ant <= 0 And v_mspeed(ang) > 0) And ang < test_teeth
                    v_velocidad_ant = v_mspeed(ang)
                    v_fuerza_ant = v_mforce(ang)
                    ang = ang + 1
                Loop
            Else
                FilePut(1, "SPEED" & vbTab & "FORCE" & vbNewLine)
                FilePut(1, str_speed & vbTab & str_force & " (" & msg(144) & ")" & vbNewLine)
                ' Advance to the first tooth where speed turns from positive to zero or negative,
                ' which is the start of the second stroke, or to the last tooth when none does.
                Do While Not (v_velocidad_ant > 0 And v_mspeed(ang) <= 0) And ang < test_teeth
                    v_velocidad_ant = v_mspeed(ang)
                    v_fuerza_ant = v_mforce(ang)
                    ang = ang + 1
                Loop
            End If

            ' The previous speed and force are reset after positioning, so the first interpolation
            ' of each pass starts from speed 0 and force 0.
            j = 0
            vueltas = 0
            v_fuerza_ant = 0
            v_velocidad_ant = 0
            ' Targets are read in order and stop at the first one that is not positive. Because
            ' ang never moves back within a pass, each target is searched from the tooth where the
            ' previous one was reached.
            Do While j < speed_data.GetLength(0) AndAlso speed_data(j) > 0
                ' On pass 2 the speed is negated, so the negative speeds of that stroke compare as
                ' magnitudes. Wrapping past the last tooth counts a turn.
                Do While (IIf(n = 1, v_mspeed(ang), -v_mspeed(ang)) < speed_data(j)) And (vueltas < 2)
                    v_velocidad_ant = v_mspeed(ang)
                    v_fuerza_ant = v_mforce(ang)
                    ang = ang + 1
                    If ang > test_teeth Then
                        ang = 1
                        vueltas = vueltas + 1
                    End If

                Loop
                ' After two full turns without reaching the target, the pass ends and no further
                ' targets are written.
                If vueltas = 2 Then Exit Do
                ' Linear interpolation between the previous tooth and this one. For example,
                ' previous speed 2, this speed 6 and target 3 give a fraction of 0.25, and forces
                ' 10 and 30 then give 10 + 20 * 0.25 = 15.
                v_fraccion = (speed_data(j) - Math.Abs(v_velocidad_ant)) / Math.Abs(v_mspeed(ang) - v_velocidad_ant)
                v_fuerza = (v_mforce(ang) - v_fuerza_ant) * v_fraccion + v_fuerza_ant
                FilePut(1, CStr(ToUserUnits(speed_data(j), UT.VEL)) & vbTab & CStr(v_fuerza) & vbTab)
                FilePut(1, vbNewLine)
                j = j + 1
            Loop
            FilePut(1, "----------------------------" & vbNewLine) ' separador
        Next
        FileClose(1)
        MsgBox("Export Speed OK", MsgBoxStyle.Information) ' Export Speed OK
    End Sub

    Private Sub chkCompensate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCompensate.CheckedChanged
        redibujar()
    End Sub


    Private Sub chkInvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInvert.Click
        ' CShort of True is -1 and of False is 0, so invert_cell holds -1 or 0.
        invert_cell = CShort(chkInvert.Checked)
        redibujar()
    End Sub

    Private Sub chkMove_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMove.CheckedChanged
        ' Checking sends "O" with min_PWM through enviar, and unchecking calls PararLaMaquina.
        If chkMove.Checked Then
            enviar("O", min_PWM)
        Else
            PararLaMaquina()
        End If
    End Sub

    Private Sub UpdateMenusAfterPasswordChange()
        ' While cargando is set, the user labels are first loaded from msg(176) to msg(178).
        If cargando Then
            Dim s() As String

            s = New String() {msg(176), msg(177), msg(178)}
            InitUserLabels(s)
        End If
        ' Level 0 disables the configuration, load cell and frmData editing controls. Level 1
        ' enables frmData editing except btnZero. Level 2 enables everything, and any other value
        ' leaves the controls as they were.
        Select Case user
            Case 0
                ' Haces logout
                mnConfiguracion.Enabled = False
                mnLoadCell.Enabled = False
                cmdConf.Enabled = False
                cmdLoadCell.Enabled = False
                frmData.DefInstance.cmbPosition.Enabled = False
                frmData.DefInstance.txtStroke.Enabled = False
                frmData.DefInstance.txtAngle.Enabled = False
                frmData.DefInstance.grd.Enabled = False
                frmData.DefInstance.btnZero.Enabled = False
                frmData.DefInstance.cmdAddProfile.Enabled = False
                frmData.DefInstance.cmdRemoveProfile.Enabled = False
                frmData.DefInstance.cmdRun.Enabled = False
                frmData.DefInstance.txtSpeed.Enabled = False
            Case 1
                mnConfiguracion.Enabled = False
                mnLoadCell.Enabled = False
                cmdConf.Enabled = False
                cmdLoadCell.Enabled = False
                frmData.DefInstance.cmbPosition.Enabled = True
                frmData.DefInstance.txtStroke.Enabled = True
                frmData.DefInstance.txtAngle.Enabled = True
                frmData.DefInstance.grd.Enabled = True
                frmData.DefInstance.btnZero.Enabled = False
                frmData.DefInstance.cmdAddProfile.Enabled = True
                frmData.DefInstance.cmdRemoveProfile.Enabled = True
                frmData.DefInstance.cmdRun.Enabled = True
                frmData.DefInstance.txtSpeed.Enabled = True
            Case 2
                mnConfiguracion.Enabled = True
                mnLoadCell.Enabled = True
                cmdConf.Enabled = True
                cmdLoadCell.Enabled = True
                frmData.DefInstance.cmbPosition.Enabled = True
                frmData.DefInstance.txtStroke.Enabled = True
                frmData.DefInstance.txtAngle.Enabled = True
                frmData.DefInstance.grd.Enabled = True
                frmData.DefInstance.btnZero.Enabled = True
                frmData.DefInstance.cmdAddProfile.Enabled = True
                frmData.DefInstance.cmdRemoveProfile.Enabled = True
                frmData.DefInstance.cmdRun.Enabled = True
                frmData.DefInstance.txtSpeed.Enabled = True
        End Select
        ' When passwords are off, cmdUsers is disabled and the status panel is left unchanged.
        If passEnabled Then
            estado.Panels.Item(1).Text = user_s(CInt(user))
            cmdUsers.Enabled = True
        Else
            cmdUsers.Enabled = False
        End If
    End Sub


    Private Sub mnPass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnPass.Click
        Dim frm As New frmLogin
        ' ShowDialog blocks until the login form closes, so the refresh below sees the new user
        ' level.
        frm.ShowDialog()
        UpdateMenusAfterPasswordChange()
    End Sub

    Private Sub cmdUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUsers.Click
        Dim frm As New frmLogin
        frm.ShowDialog()
        UpdateMenusAfterPasswordChange()
    End Sub
End Class
