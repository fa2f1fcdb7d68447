' Shows live readings and lets the operator set up a test: name, comment, position, speed mode,
' and a sequence of steps in a grid, saved as named profiles in the application settings. A timer
' refreshes speed, force, temperature and held peaks from the shared channel values, and every few
' ticks it resends the run command through com. Grid rows are turned into test_seq as
' "speed,wait,record;" entries. Each profile sits in the combo box at index n and in the 1-based
' profiles collection at n+1. Empezar copies the fields into the shared test variables and closes
' with OK; closing while abortar is still set sends a stop command.
Option Strict Off
Option Explicit On
Friend Class frmData
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Default instance. DefInstance creates it on demand; otherwise the constructor may claim it.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmData
    Private Shared m_InitializingDefInstance As Boolean

	Public abortar As Boolean
    Private prueba As Boolean

    ''' <summary>
    ''' Tick countdown until the displayed peaks are cleared; 0 means no countdown is running.
    ''' </summary>
    Dim contador_clear As Integer
    ''' <summary>
    ''' Index of the current profile in cmbProfiles; -1 means none. The matching entry in profiles
    ''' is selected + 1.
    ''' </summary>
    Dim selected As Integer = -1
    ''' <summary>
    ''' Test sequences per profile, in the same order as cmbProfiles.Items, 1-based as a VB
    ''' Collection.
    ''' </summary>
    Dim profiles As New Collection

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            ' DefInstance sets this flag around its own New call, so that instance always becomes
            ' the default.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Reading the entry point can fail, and any failure only means this instance is
                ' not made the default.
                Try
                    ' El primer formulario de inicio creado es la instancia por defecto
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As frmData
        Get
            ' A disposed default is replaced, so callers never get a form that can no longer be
            ' shown.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmData()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmData)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub frmData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Stays True until Empezar, so closing before then stops the machine in frmData_Closing.
        abortar = True

        CambiarIdioma(Me)
        ' Cargar el Control de RPM
        relRPM.Text = "Speed"
        relRPM.Texto0 = "RPM"
        relRPM.Texto1 = " " & msg(57) & " (" & str_force & ")"
        relRPM.Max = ch_max(0)

        lblUnidad.Text = str_temp
        lblSpeedUnit.Text = str_speed
        lblSpeedUnit2.Text = str_speed
        lblForceUnit1.Text = str_force
        lblForceUnit2.Text = str_force


        ' Both speed modes are selectable only above 1.5. Below 1.5 open loop is forced, but at
        ' exactly 1.5 the stored closed_loop is kept with the options disabled.
        optSpeed0.Enabled = (version > 1.5)
        optSpeed1.Enabled = (version > 1.5)
        If version < 1.5 Then
            closed_loop = False
        End If
        If closed_loop Then
            optSpeed1.Checked = True
        Else
            optSpeed0.Checked = True
        End If

        peak_detected = False

        Run_mode()
        test = True

        Left = 0
        tmrRPM.Enabled = True

        test_seq = GetSetting("ShockAnalyzer", "profiles", "test_seq", "")
        LoadTestSeq()

        ' The form is centred horizontally on the primary screen, e.g. screen 1920 and form 800
        ' gives Left 560.
        Left = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Width) / 2
        ' Selecting the stored profile raises cmbProfiles_SelectedIndexChanged, which replaces the
        ' grid loaded from the "test_seq" setting above with that profile's sequence.
        LoadProfiles()
    End Sub

    Private Sub LoadTestSeq()
        Dim i As Integer
        Dim seq As String


        ' cargando keeps the grid and combo validation handlers from saving while rows are
        ' rebuilt.
        cargando = True
        seq = test_seq
        With grd
            .Columns(0).HeaderText = msg(16) & " (" & str_speed & ")"
            .Columns(1).HeaderText = msg(115)
            .Columns(2).HeaderText = msg(116)
            .Rows.Clear()
            ' parse is called with "," twice and then ";", which matches the "speed,wait,record;"
            ' layout UpdateTestSequence writes. One grid row is added per entry.
            Do While seq <> ""
                .Rows.Add()
                .Item(0, i).Value = parse(seq, ",")
                .Item(1, i).Value = parse(seq, ",")
                .Item(2, i).Value = parse(seq, ";")
                i = i + 1
            Loop
        End With
        cargando = False
    End Sub

    Private Sub Run_mode()
        ' Without a serial link nothing is sent. Write errors are ignored, because the timer
        ' resends "R" anyway.
        If serie Then
            Try
                com.Write("R")
            Catch err As Exception
            End Try
        End If
    End Sub

    Private Sub tmrRPM_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrRPM.Tick
        Static contador_run As Integer
        If Not Visible Then Exit Sub
        ' Cargar el Control de RPM
        relRPM.Value = Int(ch_value(0))
        relRPM.Value1 = redondeo(ToUserUnits(ch_value(1), UT.FORCE), dec_force)

        ' Temperatura
        If ch_value(2) < 1000 Then
            txtTemp.Text = redondeo(ToUserUnits(ch_value(2), UT.TEMP), 1)
        Else
            txtTemp.Text = "---"
        End If

        ' Peaks stay on screen for 30 ticks after the last update. Then they are zeroed and
        ' peak_detected is raised, so the zeros show in this same tick and the 30-tick count
        ' restarts.
        If contador_clear > 0 Then
            contador_clear = contador_clear - 1
            If contador_clear = 0 Then
                max_peak_rpm = 0
                max_peak_speed = 0
                max_peak_force = 0
                min_peak_force = 0
                peak_detected = True
            End If
        End If

        If peak_detected Then
            txtPeakRPM.Text = redondeo(max_peak_rpm, 0)
            txtPeakSpeed.Text = redondeo(ToUserUnits(max_peak_speed, UT.VEL), dec_speed)
            txtPeakCompresion.Text = redondeo(ToUserUnits(min_peak_force, UT.FORCE), dec_force)
            txtPeakExtension.Text = redondeo(ToUserUnits(max_peak_force, UT.FORCE), dec_force)
            peak_detected = False
            contador_clear = 30
        End If

        ' "R" is resent when the counter passes 10, i.e. every 11 ticks.
        contador_run = contador_run + 1
        If contador_run > 10 Then
            Run_mode()
            contador_run = 0
        End If
    End Sub

    Private Sub frmData_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        _lblPosicion.Visible = True
        lblFreq.Visible = True
        txtSpeed.Visible = True
        lblSpeedUnit2.Visible = True
        cmbPosition.Visible = True
        txtTestName.Text = test_Name
        txtComment.Text = test_comment
        cmdEmpezar.Text = msg(64)
        ' The text boxes are filled from the shared variables first, so UpdateVariables reads the
        ' same values back, plus the stroke and angle fields, and recomputes speed and sequence.
        chkBorrar.CheckState = single_test
        UpdateVariables()
    End Sub

    Private Sub chkBorrar_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBorrar.CheckStateChanged
        single_test = chkBorrar.CheckState
    End Sub

    Private Sub txtTestName_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtTestName.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtComment_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtComment.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cmbPosition_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPosition.SelectedIndexChanged
        ' The position index picks the stroke and angle from the pos_distance and pos_angle
        ' tables.
        txtStroke.Text = Str(pos_distance(cmbPosition.SelectedIndex))
        txtAngle.Text = Str(pos_angle(cmbPosition.SelectedIndex))
    End Sub

    Private Sub frmData_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        'Si se pulsa Esc, se cierra el formulario
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If

        If KeyCode = System.Windows.Forms.Keys.F5 Then
            ' F5 runs the same start path as the button.
            cmdEmpezar_Click(cmdEmpezar, New System.EventArgs())
        End If

        ' Tabular al pulsar el enter
        If KeyCode = Keys.Enter Then
            If txtComment.Focused = False Then
                SendKeys.Send(vbTab)
            End If
        End If

    End Sub

    Private Sub frmData_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        test = False
        ' Only while abortar is set is the run flag cleared and "S" sent through com. Errors are
        ' ignored so closing never fails on the port.
        If abortar Then
            running = False
            ' Resetear las velocidades a cero

            Try
                com.Write("S")
            Catch err As Exception
            End Try
        End If

        ' Closing is cancelled and the form only hidden, so DefInstance and its state survive for
        ' the next show. A modal show is left to close, which only hides it too (ended by Hide,
        ' Mono leaves its owner disabled).
        If Not Visible Or Modal Then Exit Sub

        Me.Hide()
        e.Cancel = True
    End Sub

    Private Sub UpdateVariables()
        test_Name = txtTestName.Text
        test_comment = txtComment.Text
        test_stroke = Val(txtStroke.Text)
        test_angle = Val(txtAngle.Text)
        test_offset = gear_offset
        test_teeth = gear_teeth
        ' Angle step in radians per tooth, e.g. 60 teeth gives 6.2832 / 60 ≈ 0.1047.
        inc_ang = 6.28318530717958 / test_teeth
        test_conrod = gear_conrod
        test_direction = direction
        test_gear_type = gear_type

        ' Because ActualizaVelocidad runs here, each activation while manual run is off calls
        ' PararLaMaquina.
        ActualizaVelocidad()
        UpdateTestSequence()
    End Sub

    Private Sub UpdateTestSequence()
        Dim i As Integer

        test_seq = ""
        multi_test = ""
        ' The last grid row is the empty new-entry row, so the loop stops one short. The loop also
        ' stops at the first row with zero speed or zero record, and rows after it are dropped.
        ' Example: rows (100,1,3) and (200,1,5) give test_seq "100,1,3;200,1,5;" and multi_test
        ' "3;5;".
        For i = 0 To grd.RowCount - 2
            If Val(grd.Item(0, i).Value) = 0 Or Val(grd.Item(2, i).Value) = 0 Then Exit For

            test_seq = test_seq & grd.Item(0, i).Value & ","
            test_seq = test_seq & grd.Item(1, i).Value & ","
            test_seq = test_seq & grd.Item(2, i).Value & ";"
            multi_test = multi_test & grd.Item(2, i).Value & ";"
        Next

        SaveSetting("ShockAnalyzer", "profiles", "test_seq", test_seq)
    End Sub

    Private Sub cmdEmpezar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmpezar.Click
        Empezar()
    End Sub

    Sub Empezar()
        ' Fewer than two rows means only the empty new-entry row exists.
        If grd.RowCount < 2 Then
            MsgBox("Please fill the Test Sequence List", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Cleared before closing so frmData_Closing does not send the stop command.
        abortar = False

        UpdateVariables()
        ' Setting DialogResult closes a modal show and reports OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZero.Click
        ' The current raw load cell reading becomes the zero. It is sent with "Z" and stored, so
        ' it survives restarts.
        loadcell_zero = ch_raw(1)
        enviar("Z", loadcell_zero)
        SaveSetting("ShockAnalyzer", "channels", "ch01_zero", Str(loadcell_zero))
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateVariables()
    End Sub

    Private Sub grd_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles grd.UserAddedRow
        ' Default wait and record values for a new row, so the row passes the non-zero record
        ' check in UpdateTestSequence.
        e.Row.Cells("wait").Value = 1
        e.Row.Cells("record").Value = 3
    End Sub

    Private Sub ActualizaVelocidad()
        closed_loop = optSpeed1.Checked
        test_stroke = Val(txtStroke.Text)
        ' While manual run is on, the motor frequency comes from the entered speed and stroke.
        ' Otherwise the RPM box shows 0 and the machine is stopped.
        If prueba Then
            txtRPM.Text = redondeo(ActualizarFrecuencia(Val(txtSpeed.Text), test_stroke), 1)
        Else
            txtRPM.Text = 0
            PararLaMaquina()
        End If
    End Sub

    Private Sub txtSpeed_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpeed.Validated
        ActualizaVelocidad()
    End Sub

    Private Sub txtStroke_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStroke.Validated
        ActualizaVelocidad()

    End Sub

    Private Sub optSpeed0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpeed0.Click
        ActualizaVelocidad()
    End Sub

    Private Sub optSpeed1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpeed1.Click
        ActualizaVelocidad()
    End Sub

    Private Sub cmdRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRun.Click
        ' Toggles manual run. The button label and colour show what the next click will do.
        If Not prueba Then
            prueba = True
            ActualizaVelocidad()
            cmdRun.Text = msg(147)
            cmdRun.BackColor = Color.Red
        Else
            prueba = False
            txtRPM.Text = 0
            PararLaMaquina()
            cmdRun.Text = msg(146)
            cmdRun.BackColor = Color.Green
        End If
    End Sub

    Private Sub cmdAddProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProfile.Click
        NewProfile()
    End Sub

    Private Sub cmdRemoveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProfile.Click
        If cmbProfiles.Items.Count > 0 And selected >= 0 Then
            If MsgBox("Are you sure to remove profile '" & cmbProfiles.Items(selected) & "'?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Profiles") = MsgBoxResult.Yes Then
                cmbProfiles.Items.RemoveAt(selected)
                ' The collection is 1-based, so combo index selected is removed at selected + 1.
                profiles.Remove(selected + 1)

                SaveProfiles()
                ' After a removal, the first remaining profile is selected and loaded. When none
                ' remain, the selection and grid are cleared.
                If cmbProfiles.Items.Count > 0 Then
                    cmbProfiles.SelectedIndex = 0
                    selected = 0
                    test_seq = profiles(selected + 1)
                Else
                    cmbProfiles.SelectedIndex = -1
                    cmbProfiles.Text = ""
                    selected = -1
                    test_seq = ""
                End If
                LoadTestSeq()
            End If
        End If
    End Sub

    Private Sub cmbProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfiles.SelectedIndexChanged
        If cmbProfiles.Items.Count > 0 And cmbProfiles.SelectedIndex >= 0 Then
            selected = cmbProfiles.SelectedIndex
            ' The selected index is persisted so LoadProfiles can restore it on the next start.
            SaveSetting("ShockAnalyzer", "profiles", "selected", selected)
            SaveProfiles()
            cargando = True
            test_seq = profiles(selected + 1)
            LoadTestSeq()
            cargando = False
        End If
    End Sub

    Private Sub cmbProfiles_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfiles.Validated
        If cargando Then Exit Sub
        If cmbProfiles.Items.Count > 0 And selected >= 0 Then
            ' The text typed into the combo becomes the profile name.
            cmbProfiles.Items(selected) = sender.text
            UpdateTestSequence()
            ' Replaces the entry in place. The new sequence is inserted before position selected +
            ' 1, and the old entry, now shifted to selected + 2, is removed. E.g. with selected 0,
            ' insert at 1 and remove the old item from 2.
            profiles.Add(test_seq, , selected + 1)
            profiles.Remove(selected + 2)
            SaveProfiles()
        End If
    End Sub

    ' Mono raises CellValidated before an edit is committed, CellEndEdit after it.
    Private Sub grd_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellValidated, grd.CellEndEdit
        ' Changes made while LoadTestSeq fills the grid are not saved back.
        If cargando Then Exit Sub

        UpdateTestSequence()
        If cmbProfiles.Items.Count > 0 And selected >= 0 Then
            profiles.Add(test_seq, , selected + 1)
            profiles.Remove(selected + 2)
            SaveProfiles()
        End If
    End Sub

    Private Sub LoadProfiles()
        Dim i As Integer
        Dim str As String
        Dim number As Integer

        ' Profiles are stored as "number" plus "profile_0" to "profile_{number-1}", each holding
        ' the name, "|" and the sequence.
        number = GetSetting("ShockAnalyzer", "profiles", "number", 0)
        selected = GetSetting("ShockAnalyzer", "profiles", "selected", 0)

        cmbProfiles.Items.Clear()
        For i = 0 To number - 1
            str = GetSetting("ShockAnalyzer", "profiles", "profile_" & i, "")
            cmbProfiles.Items.Add(parse(str, "|"))
            profiles.Add(str)
        Next

        ' A stored index outside the loaded range leaves nothing selected.
        If number > 0 And selected >= 0 And selected < number Then
            cmbProfiles.SelectedIndex = selected
        End If

        ' With no stored profiles, one empty profile is created, so a profile is always selected.
        If number = 0 Then NewProfile()
    End Sub

    Private Sub NewProfile()
        ' The new profile takes the next index and a 1-based name, e.g. two existing profiles give
        ' index 2 and "PROFILE 3". Selecting it loads its empty sequence into the grid.
        selected = cmbProfiles.Items.Count
        profiles.Add("")
        cmbProfiles.Items.Add("PROFILE " & selected + 1)
        cmbProfiles.SelectedIndex = selected
        cmbProfiles.Focus()
        SaveProfiles()
    End Sub

    Private Sub SaveProfiles()
        Dim i As Integer
        Dim str As String

        ' Every profile is rewritten from the combo names and the matching collection entries.
        SaveSetting("ShockAnalyzer", "profiles", "number", cmbProfiles.Items.Count)

        For i = 0 To cmbProfiles.Items.Count - 1
            str = cmbProfiles.Items(i)
            SaveSetting("ShockAnalyzer", "profiles", "profile_" & i, str & "|" & profiles(i + 1))
        Next

        ' After the loop, i equals the count, so this deletes the key left over when a profile was
        ' removed. E.g. 3 → 2 profiles deletes "profile_2". The key may not exist, so errors are
        ' ignored.
        On Error Resume Next
        DeleteSetting("ShockAnalyzer", "profiles", "profile_" & i)

        On Error GoTo 0
    End Sub
End Class
