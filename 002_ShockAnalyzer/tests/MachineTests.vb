Imports System.Reflection

''' <summary>
''' The jobs that drive or read the machine, through the program's own code, against the dyno
''' stand-in (stubs/dyno: 120 teeth, stroke 50, conrod 50, damper 1.2/0.4 Kg per mm/s in extension
''' and 0.6/0.2 in compression, knee at 50 mm/s).
''' </summary>
Public Class MachineTests

    ' What a window manager does when a dialog shows (Xvfb has none): activates it
    Private Shared Sub Activated(d As Form)
        ' Priv calls the form's protected OnActivated, raising its Activated event the way a
        ' window manager's activation of the dialog would.
        Priv(d, "OnActivated", EventArgs.Empty)
    End Sub

    Private Shared Function Said(text As String) As Boolean
        ' Read under a lock on DynoSaid, as SaidSince and the motor test's filter also do;
        ' Contains needs a whole logged line to match, where SaidSince only needs a line's start.
        SyncLock DynoSaid
            Return DynoSaid.Contains(text)
        End SyncLock
    End Function

    ' The main window on the dyno's port, past the start-up time in which Run is ignored
    Private Shared Function StartOnDyno() As frmMain
        Dyno()
        Dim f As frmMain = StartMain(2)
        ' The predicate is never true, so this Wait serves as a plain 1.5 s pause.
        Wait(Function() False, 1.5)
        ' Then up to 5 s for status panel 3 to read msg(61), the text the status test takes as
        ' connected.
        Wait(Function() f.estado.Panels(3).Text = msg(61), 5)
        Return f
    End Function

    ' Runs a test of sequence seq (speed,wait,record;) from Run; returns frmRunning's good|bad turns at its end
    Private Shared Function RecordTest(f As frmMain, seq As String, Optional during As Action(Of frmRunning) = Nothing) As String
        ' Stays empty if frmRunning never closes, which the callers' comparisons of the turn
        ' counts would catch.
        Dim turns As String = ""
        ' Handlers are registered before Run is clicked, so they are in place when Run's dialogs
        ' show.
        WhenShown(Of frmData)(Sub(d)
                                  Activated(d)
                                  ' The grid is emptied so only this seq runs: "300,1,2;" trims to
                                  ' one step and splits into three cells, speed 300, wait 1,
                                  ' record 2.
                                  d.grd.Rows.Clear()
                                  For Each stp As String In seq.TrimEnd(";"c).Split(";"c)
                                      d.grd.Rows.Add(stp.Split(","c))
                                  Next
                                  d.cmdEmpezar.PerformClick()
                              End Sub)
        WhenShown(Of frmRunning)(Sub(r)
                                     ' Panels 3 and 4 are read as the form closes, so the good and
                                     ' bad counts are those at the run's end, joined with "|".
                                     AddHandler r.FormClosing, Sub() turns = r.estado.Panels(3).Text & "|" & r.estado.Panels(4).Text
                                     If during IsNot Nothing Then during(r)
                                 End Sub)
        ' turns is read once PerformClick returns, so the result relies on Run's dialogs having
        ' finished and frmRunning having closed by then.
        f.mnRun.PerformClick()
        Return turns
    End Function

    <Fact>
    Public Sub StatusShowsConnectedWhileDynoRunsAndReconnects()
        Dyno()
        Dim f As frmMain = StartMain(2)
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(61)))
        Dyno("off")
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(62)))
        ' on the machine's end of the link, a version line whose end comes 3 s after its start
        Dim free As Boolean, read As Boolean
        ' The file named dyno in DataFolder is the machine's end of the link; what is written to
        ' it reaches the program as the machine's output.
        Using port As New FileStream(Path.Combine(DataFolder, "dyno"), FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
            Dim send As Action(Of String) = Sub(s)
                                                ' s.Length is also the byte count, since ASCII takes
                                                ' one byte a character.
                                                port.Write(Text.Encoding.ASCII.GetBytes(s), 0, s.Length)
                                                port.Flush()
                                            End Sub
            ' A version line split in two: "#SHK 1" now and ".5" with its carriage return 3 s
            ' later, so for 3 s the program holds a line without its end.
            send("#SHK 1")
            Dim rest As New Threading.Thread(Sub()
                                                 Threading.Thread.Sleep(3000)
                                                 send(".5" & vbCr)
                                             End Sub)
            rest.Start()
            Dim t As DateTime = Now
            Wait(Function() Now > t.AddSeconds(1))
            ' free is True only if the 1 s Wait came back before 2 s had passed, so nothing held
            ' this thread up during the gap.
            free = Now < t.AddSeconds(2)
            ' Join makes sure the second half was sent before the version is checked; 1.5 only
            ' comes from both halves read as one line.
            rest.Join()
            read = Wait(Function() version = 1.5F)
        End Using
        Assert.True(free)
        Assert.True(read)
        Dyno("on")
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(61)))
        Assert.True(Wait(Function() version = 2.0F))
        f.Close()
    End Sub

    <Fact>
    Public Sub MachineButtonOpensDataWithLiveReadingsAndZero()
        Dyno("load 5")
        Dyno("temp 40")
        Dim f As frmMain = StartOnDyno()
        Dim temp As String = "", force As Single, zeroed As Single = -1
        ' shown is the Func that WhenShown returns; Wait on it below tells whether the handler
        ' ran.
        Dim shown As Func(Of Boolean) = WhenShown(Of frmData)(Sub(d)
                                                                  Wait(Function() d.txtTemp.Text = "40.0", 20)
                                                                  temp = d.txtTemp.Text
                                                                  force = d.relRPM.Value1
                                                                  ' Zero brings the gauge's live force, Value1, to 0
                                                                  ' and keeps the raw count as ch01_zero.
                                                                  d.btnZero.PerformClick()
                                                                  Wait(Function() d.relRPM.Value1 = 0, 2)
                                                                  zeroed = d.relRPM.Value1
                                                                  d.Close()
                                                              End Sub)
        Dyno("button")
        Assert.True(Wait(shown))
        Assert.Equal("40.0", temp)
        ' 5 Kg and the shock's spring where the crank stands (within 2.5 Kg)
        Assert.InRange(force, 2.5F, 7.5F)
        Assert.Equal(0.0F, zeroed)
        ' the zero is the raw count of that force at the stand-in's 0.01 Kg a count over its count 1 at no load
        Assert.InRange(CInt(Val(GetSetting("ShockAnalyzer", "channels", "ch01_zero"))), CInt(force * 100) - 5, CInt(force * 100) + 5)
        SaveSetting("ShockAnalyzer", "channels", "ch01_zero", "1")
        loadcell_zero = 1
        Dyno("load 0")
        Dyno("temp 25")
        f.Close()
    End Sub

    <Fact>
    Public Sub DataProfilesKeepTheirSequencesAndPositionGivesStroke()
        Dim f As frmMain = StartOnDyno()
        Dim seen As New List(Of String), n As Integer, dialog As frmData = Nothing
        WhenShown(Of frmData)(Sub(d)
                                  Activated(d)
                                  dialog = d
                                  d.cmbPosition.SelectedIndex = 1 ' Long|75|0 in position.ini
                                  seen.Add(Val(d.txtStroke.Text) & " " & Val(d.txtAngle.Text))
                                  ' n is the count before the add: the new profile is kept under
                                  ' key profile_n and named PROFILE n+1, as the expected values
                                  ' below show.
                                  n = d.cmbProfiles.Items.Count
                                  d.cmdAddProfile.PerformClick()
                                  seen.Add(d.cmbProfiles.Text & " " & d.grd.Rows.Count)
                                  ' typed in the new row, each cell left as Tab leaves it
                                  For c As Integer = 0 To 2
                                      ' Each cell is put in edit mode and typed; moving
                                      ' CurrentCell on commits it, and the move back to (0,0)
                                      ' after the loop commits the last one, 2.
                                      d.grd.CurrentCell = d.grd.Item(c, 0)
                                      d.grd.BeginEdit(True)
                                      d.grd.EditingControl.Text = {"100", "1", "2"}(c)
                                  Next
                                  d.grd.CurrentCell = d.grd.Item(0, 0)
                                  ' Read right after that commit: the setting holds the profile's
                                  ' name, "|", then its rows as speed,wait,record; entries.
                                  seen.Add(GetSetting("ShockAnalyzer", "profiles", "profile_" & n))
                                  ' Selecting the first profile loads its sequence into test_seq;
                                  ' first keeps it for the check after the removal.
                                  d.cmbProfiles.SelectedIndex = 0
                                  Dim first As String = test_seq
                                  ' Back on the new profile, its grid reloads from the setting:
                                  ' one row, first cell 100.
                                  d.cmbProfiles.SelectedIndex = n
                                  seen.Add(d.grd.Item(0, 0).Value & " " & d.grd.Rows.Count)
                                  ' WhenBox answers the removal's confirmation box with Yes.
                                  WhenBox(f, DialogResult.Yes)
                                  d.cmdRemoveProfile.PerformClick()
                                  ' After the removal, number is back to n, key profile_n is gone
                                  ' (GetSetting returns the default "gone") and test_seq is the
                                  ' first profile's again.
                                  seen.Add(GetSetting("ShockAnalyzer", "profiles", "number") & " " & GetSetting("ShockAnalyzer", "profiles", "profile_" & n, "gone") & " " & (test_seq = first))
                                  ' Position back to its first entry for the tests that follow.
                                  d.cmbPosition.SelectedIndex = 0
                                  d.Close()
                              End Sub)
        f.mnRun.PerformClick()
        ' the new profile (empty grid), its grid row saved with it, chosen again, removed (back to the first)
        Assert.Equal({"75 0", "PROFILE " & n + 1 & " 1", "PROFILE " & n + 1 & "|100,1,2;", "100 2", n & " gone True"}, seen)
        ' closed, the dialog keeps its state for the next show and the main window takes clicks
        Assert.Same(dialog, frmData.DefInstance)
        ' The main window is enabled again once the dialog has closed.
        Assert.True(f.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub TestSpeedRunTurnsAtSpeedInClosedAndOpenLoopWithPeaks()
        Dim f As frmMain = StartOnDyno()
        Dim rpm As New List(Of String)
        WhenShown(Of frmData)(Sub(d)
                                  Activated(d)
                                  ' Position 0 gives the 50 mm stroke the rpm below is worked out
                                  ' on.
                                  d.cmbPosition.SelectedIndex = 0
                                  d.txtSpeed.Text = "300"
                                  ' Closed loop first (optSpeed1), then open loop (optSpeed0),
                                  ' each started and stopped with cmdRun.
                                  For Each loopOpt As RadioButton In {d.optSpeed1, d.optSpeed0}
                                      loopOpt.PerformClick()
                                      d.cmdRun.PerformClick()
                                      ' 300 mm/s on 50 mm: 114.6 rpm, sent as R 115 (closed) or O 293 of 1023 at 400 rpm (open)
                                      Wait(Function() Int(ch_value(0)) >= 114 AndAlso d.txtPeakRPM.Text = "115", 20)
                                      ' Two more seconds at speed so the peaks settle before they
                                      ' are read.
                                      Wait(Function() False, 2)
                                      ' Each entry holds the rpm text, channel 0's whole rpm, the
                                      ' peak rpm and the peak speed over 3 rounded: 338/3 = 112.7
                                      ' gives 113, 336.7/3 = 112.2 gives 112.
                                      rpm.Add(d.txtRPM.Text & " " & Int(ch_value(0)) & " " & d.txtPeakRPM.Text & " " & Math.Round(Val(d.txtPeakSpeed.Text) / 3))
                                      d.cmdRun.PerformClick()
                                      ' Stopped, with channel 0 back to 0, before the next loop
                                      ' mode starts.
                                      Wait(Function() ch_value(0) = 0, 15)
                                  Next
                                  d.Close()
                              End Sub)
        f.mnRun.PerformClick()
        ' peak shock speeds 338 and 336.7 mm/s, to the nearest 3
        Assert.Equal({"114.6 114 115 113", "114.6 114 115 112"}, rpm)
        Assert.True(Said("R 115") And Said("O 293"))
        f.Close()
        ' a wheel (continuous type) in m/s: the peak speed is its rim's, 0.301 m/s at 115 rpm on 50 mm
        SaveSetting("ShockAnalyzer", "dyno", "type", "1")
        SaveSetting("ShockAnalyzer", "main", "units_vel", "0")
        f = StartOnDyno()
        Dim peak As String = ""
        WhenShown(Of frmData)(Sub(d)
                                  Activated(d)
                                  ' 0.3 m/s is the same 300 mm/s, so the rpm is again 115; the rim
                                  ' at 115 rpm on a 25 mm radius moves 115 x 2 pi / 60 x 0.025 =
                                  ' 0.301 m/s, where the crank's peak was 338 mm/s.
                                  d.txtSpeed.Text = "0.3"
                                  d.cmdRun.PerformClick()
                                  Wait(Function() d.txtPeakRPM.Text = "115", 20)
                                  peak = d.txtPeakSpeed.Text
                                  d.cmdRun.PerformClick()
                                  Wait(Function() ch_value(0) = 0, 15)
                                  d.Close()
                              End Sub)
        f.mnRun.PerformClick()
        f.Close()
        ' Settings are restored before the assertion, so a failing peak still leaves type 0 and
        ' units_vel 1 for the other tests.
        SaveSetting("ShockAnalyzer", "dyno", "type", "0")
        SaveSetting("ShockAnalyzer", "main", "units_vel", "1")
        Assert.InRange(Val(peak), 0.29, 0.31)
    End Sub

    <Fact>
    Public Sub RecordedTestAddsRowWithMaximaAndSavesFile()
        Dim f As frmMain = StartOnDyno()
        ' test_Name, read before the run, is the name the recorded row and its file take.
        Dim name As String = test_Name
        ' Sequence of 300 mm/s, 1 s wait and 2 recorded turns: 2 good turns, 0 bad.
        Assert.Equal(msg(110) & ": 2|" & msg(111) & ": 0", RecordTest(f, "300,1,2;"))
        ' the main window takes clicks after the dialog's Start
        Assert.True(f.Enabled)
        ' running is False, so the test had fully ended by the time RecordTest returned.
        Assert.False(running)
        Dim row As DataGridViewRow = f.grd.Rows(f.grd.Rows.Count - 1)
        Assert.Equal(name, row.Cells("name").Value)
        ' two whole turns of 119 teeth; at 115 rpm the peak shock speed is 338 mm/s both ways
        Assert.Equal(238, CInt(row.Cells("length").Value))
        ' Vmax is shown with one decimal.
        Assert.Equal("338.0", row.Cells("Vmax").Value)
        ' Ften 175.2 is the damper at 338 mm/s, 1.2 x 50 + 0.4 x 288 = 60 + 115.2; Fcom 87.6 is
        ' 0.6 x 50 + 0.2 x 288; the 3 Kg either side allows for the spring.
        Assert.InRange(Val(row.Cells("Ften").Value), 175.2 - 3, 175.2 + 3)
        Assert.InRange(Val(row.Cells("Fcom").Value), 87.6 - 3, 87.6 + 3)
        Assert.True(File.Exists(Path.Combine(CurDir(), name & ".shk")))
        ' its speed report: the damper's extension forces at 50, 100, 200 and 300 mm/s (within the spring's)
        ChooseFile(Path.Combine(CurDir(), name & ".txt"))
        ' The file choice and this answer are set before the menu click, ready for the save dialog
        ' and the box after it.
        Answer("OK")
        f.mnExportSpeed.PerformClick()
        Dim report As String() = File.ReadAllLines(Path.Combine(CurDir(), name & ".txt"))
        For i As Integer = 0 To 3
            Dim damper As Double = 1.2 * Math.Min(speed_data(i), 50) + 0.4 * Math.Max(speed_data(i) - 50, 0)
            Assert.InRange(Val(Split(report(2 + i), vbTab)(1)), damper - 8, damper + 8)
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub EscapeInRunningOrF5OnMainEndsTestEarly()
        Dim f As frmMain = StartOnDyno()
        ' The same run is ended once by Escape on frmRunning and once by F5 on the main window.
        For Each key As Keys In {Keys.Escape, Keys.F5}
            RecordTest(f, "300,0,50;", Sub(r)
                                           ' status 1 with contador over 300: recording has begun
                                           ' and holds more than 300 samples, the lower bound
                                           ' checked below.
                                           Wait(Function() status = 1 AndAlso contador > 300, 10)
                                           ' CObj gives both branches of If one type, so Priv gets
                                           ' either the main form or frmRunning.
                                           Priv(If(key = Keys.F5, CObj(f), r), "OnKeyDown", New KeyEventArgs(key))
                                       End Sub)
            Assert.False(running)
            Dim length As Integer = CInt(f.grd.Rows(f.grd.Rows.Count - 1).Cells("length").Value)
            ' Between the 300 reached and one sample short of the full 50 x 119 = 5950, so the run
            ' was cut short.
            Assert.InRange(length, 300, 50 * 119 - 1)
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub WrongTurnsStopWithMessageThenRunGoesOn()
        Dim f As frmMain = StartOnDyno()
        ' WhenBox(f) returns a Func that gives the text of the message box shown over f, read
        ' after the run.
        Dim box As Func(Of String) = WhenBox(f)
        Dyno("bad 3")
        Dim turns As String = RecordTest(f, "300,0,1;")
        Assert.Contains(msg(112) & " 120" & msg(113), box())
        ' One turn asked for, one good and 0 bad: after the message the run still records its
        ' turn.
        Assert.Equal(msg(110) & ": 1|" & msg(111) & ": 0", turns)
        Dyno("bad 0")
        f.Close()
    End Sub

    <Fact>
    Public Sub LoadCellZeroAndCalibrationGiveTheWeightPut()
        ' before a zero and a factor are kept, the wizard opened and closed leaves those in use
        For Each k As String In {"ch01_zero", "ch01_scale"}
            ' Deleting only the keys that exist leaves both at their defaults for the first
            ' wizard.
            If GetSetting("ShockAnalyzer", "channels", k) <> "" Then DeleteSetting("ShockAnalyzer", "channels", k)
        Next
        Dim f As frmMain = StartOnDyno()
        WhenShown(Of frmLoadCell)(Sub(l) l.Close())
        f.cmdLoadCell.PerformClick()
        ' The defaults then in use: zero count 1 and 0.01 Kg a count.
        Assert.Equal("1 0.01", loadcell_zero & " " & ch_scale(1))
        Dim zeroTyped As Boolean
        Dim shown As Func(Of Boolean) = WhenShown(Of frmLoadCell)(Sub(l)
                                                                      Dyno("load 6") ' a load that keeps the zero count positive
                                                                      ' Waits for the machine to stand still, then 1 s
                                                                      ' more, before zeroing on the 6 Kg load.
                                                                      Wait(Function() Said("stopped at tooth " & 0) OrElse ch_value(0) = 0, 5)
                                                                      Wait(Function() False, 1)
                                                                      l.btnZero.PerformClick()
                                                                      Dyno("load 16")
                                                                      ' 10 Kg more at 0.01 Kg a count is 1000 counts over
                                                                      ' the new zero.
                                                                      Wait(Function() ch_raw(1) = loadcell_zero + 1000, 3)
                                                                      l.btnNext.PerformClick()
                                                                      l.txtWeight.Text = "10"
                                                                      ' 10 Kg over those 1000 counts gives 0.01 again, so
                                                                      ' the label reads 10.0.
                                                                      l.btnCalibrate.PerformClick()
                                                                      Wait(Function() l.lblLoadCell.Text = "10.0", 2)
                                                                      Assert.Equal("10.0", l.lblLoadCell.Text)
                                                                      ' the zero typed in its box goes to the controller as it is
                                                                      Dim n As Integer = DynoSaid.Count
                                                                      l.txtZero.Text = CStr(loadcell_zero)
                                                                      ' Priv raises OnValidated as leaving the box would,
                                                                      ' which sends the value.
                                                                      Priv(l.txtZero, "OnValidated", EventArgs.Empty)
                                                                      zeroTyped = Wait(Function() SaidSince(n, "Z " & loadcell_zero), 3)
                                                                      ' A VFD value of 100 is expected to set the machine
                                                                      ' turning, as the Wait on "turning" checks.
                                                                      l.txtVFD.Text = "100"
                                                                      Priv(l.txtVFD, "OnValidated", EventArgs.Empty)
                                                                      Assert.True(Wait(Function() Said("turning"), 3))
                                                                      l.btnOK.PerformClick()
                                                                  End Sub)
        f.cmdLoadCell.PerformClick()
        Assert.True(shown())
        Assert.True(zeroTyped)
        ' The kept factor is 0.01, as worked out above.
        Assert.Equal(0.01, Val(GetSetting("ShockAnalyzer", "channels", "ch01_scale")))
        ' Said needs "stopped at tooth 0" whole, while the Any on StartsWith accepts a stop at any
        ' tooth.
        Assert.True(Wait(Function() Said("stopped at tooth " & 0) OrElse DynoSaid.Any(Function(s) s.StartsWith("stopped")), 5))
        ' About 1000 counts over the zero times 0.01 gives 10.0 Kg once rounded to one decimal.
        Dim dRaw As Long = ch_raw(1) - loadcell_zero
        Assert.Equal(10.0F, CSng(Math.Round(dRaw * ch_scale(1), 1)))
        ' load 0 so later tests read no load.
        Dyno("load 0")
        f.Close()
    End Sub

    Private Shared Function SaidSince(n As Integer, text As String) As Boolean
        SyncLock DynoSaid
            ' Only lines logged after index n count, and each needs only to start with text.
            Return DynoSaid.Skip(n).Any(Function(l) l.StartsWith(text))
        End SyncLock
    End Function

    <Fact>
    Public Sub ConfigurationReadsBackAndWritesTheController()
        Dim f As frmMain = StartOnDyno()
        ' Log length before the dialog opens, so only what it sends is checked.
        Dim n As Integer = DynoSaid.Count
        Dim kp As Integer = -1, teeth As String = "", offset As Object = Nothing
        WhenShown(Of frmConfiguracion)(Sub(c)
                                           Wait(Function() c.cmbKp.SelectedIndex = 3, 3) ' the stand-in's Kp index; the settings hold 1
                                           kp = c.cmbKp.SelectedIndex
                                           teeth = c.txtDientes.Text
                                           ' The offset is read only once its list is enabled,
                                           ' after which the controller's value is expected to be
                                           ' shown.
                                           Wait(Function() c.cmbOffset.Enabled, 3)
                                           offset = c.cmbOffset.SelectedItem
                                           c.cmbKi.SelectedIndex = 2
                                           ' -3 goes out as one unsigned byte, 256 - 3 = 253,
                                           ' hence "T 253".
                                           c.cmbOffset.SelectedItem = -3
                                           Priv(c.txtDientes, "OnValidated", EventArgs.Empty)
                                           ' Up to 3 s for all three commands: I 2 from the Ki
                                           ' index, teeth 120 from validating txtDientes, T 253
                                           ' from the offset.
                                           Wait(Function() SaidSince(n, "I 2") AndAlso SaidSince(n, "teeth 120") AndAlso SaidSince(n, "T 253"), 3)
                                           c.Close()
                                       End Sub)
        f.mnConfiguracion.PerformClick()
        Assert.Equal(3, kp)
        Assert.Equal("120", teeth.Trim())
        ' the stand-in's offset adjust, 0
        Assert.Equal(CObj(0), offset)
        ' the offset chosen, -3, went as a byte and comes back the next time
        Assert.True(SaidSince(n, "I 2") And SaidSince(n, "teeth 120") And SaidSince(n, "T 253"))
        ' Reopened, the dialog shows the -3 read back; 0 is then set to return the controller's
        ' offset to where it was.
        WhenShown(Of frmConfiguracion)(Sub(c)
                                           Wait(Function() c.cmbOffset.Enabled, 3)
                                           offset = c.cmbOffset.SelectedItem
                                           c.cmbOffset.SelectedItem = 0
                                           c.Close()
                                       End Sub)
        f.mnConfiguracion.PerformClick()
        Assert.Equal(CObj(-3), offset)
        f.Close()
    End Sub

    <Fact>
    Public Sub ConfigurationMotorTestsTurnTheMachineAndStopItAtThePosition()
        ' min PWM 100 (39 rpm, a turn in 1.5 s); stop a quarter turn past the position's angle (0): 30 teeth past the index
        For Each kv As String() In {({"min_pwm", "100"}), ({"stop_position", "3"}), ({"teeth_to_stop", "0"})}
            ' Saved before StartOnDyno, so the program starts with these values.
            SaveSetting("ShockAnalyzer", "main", kv(0), kv(1))
        Next
        Dim f As frmMain = StartOnDyno()
        Dim n As Integer = DynoSaid.Count
        Dim pid As String = ""
        WhenShown(Of frmConfiguracion)(Sub(c)
                                           c.pestaña.SelectedTab = c.tab_VFD
                                           c.txtTestRPM.Text = "120"
                                           ' Max, Min, then PID: each clicked once to start and
                                           ' once to stop, first waiting for "turning" (or 120 rpm
                                           ' for PID), then for the stop.
                                           For Each t As Button In {c.cmdTestMax, c.cmdTestMin, c.cmdTestPID}
                                               Dim m As Integer = DynoSaid.Count
                                               t.PerformClick()
                                               Wait(Function() If(t Is c.cmdTestPID, c.txtRPM.Text = "120", SaidSince(m, "turning")), 5)
                                               If t Is c.cmdTestPID Then pid = c.txtRPM.Text
                                               t.PerformClick()
                                               Wait(Function() SaidSince(m, "stopped at tooth"), 8)
                                           Next
                                           c.Close()
                                       End Sub)
        f.mnConfiguracion.PerformClick()
        ' what the tests sent, before the stop at exit
        Dim tests As Integer = DynoSaid.Count - n
        f.Close()
        ' Defaults back before the assertions, so a failure does not carry these settings into
        ' other tests.
        For Each kv As String() In {({"min_pwm", "20"}), ({"stop_position", "0"}), ({"teeth_to_stop", "15"})}
            SaveSetting("ShockAnalyzer", "main", kv(0), kv(1))
        Next
        Assert.Equal("120", pid)
        Dim sent As String()
        SyncLock DynoSaid
            ' Only speed (O, R), stop (K) and stopped lines are kept for the comparison.
            sent = DynoSaid.Skip(n).Take(tests).Where(Function(l) l.StartsWith("O") OrElse l.StartsWith("R") OrElse l.StartsWith("K") OrElse l.StartsWith("stopped")).ToArray()
        End SyncLock
        Assert.Equal({"O 1023", "O 100", "K 30", "stopped at tooth 30", "O 100", "O 100", "K 30", "stopped at tooth 30",
                      "R 120", "O 100", "K 30", "stopped at tooth 30"}, sent)
    End Sub

    <Fact>
    Public Sub ConfigurationLanguageUnitsAndColoursAreSavedAndApplied()
        ' A copy of english.lan with one text changed serves as the language prueba; its Extensión
        ' then shows in the Ften header.
        File.WriteAllText(Path.Combine(DataFolder, "prueba.lan"), File.ReadAllText(Path.Combine(DataFolder, "english.lan")).Replace("20;Extension", "20;Extensión"))
        Dim f As frmMain = StartOnDyno()
        ' A recorded test gives a row whose maxima are converted below.
        RecordTest(f, "300,1,2;")
        Dim row As DataGridViewRow = f.grd.Rows(f.grd.Rows.Count - 1)
        ' kg keeps Ften in Kg before the units change.
        Dim kg As Double = Val(row.Cells("Ften").Value)
        WhenShown(Of frmConfiguracion)(Sub(c)
                                           c.cmbIdioma.SelectedItem = "prueba"
                                           c.cmbForce.SelectedIndex = 0 ' N
                                           c.cmbVel.SelectedIndex = 2 ' in/s
                                           c.cmbTemp.SelectedIndex = 1 ' ºF
                                           c.pestaña.SelectedTab = c.tab_Colours
                                           ' the colour dialog of a double click on test 1's force colour: pick teal
                                           Dim pick As Action(Of Form) = Sub(d)
                                                                             ' The colour dialog's form holds its ColorDialog in
                                                                             ' a non-public field named owner, and the
                                                                             ' ColorDialog its OK button in okButton, both
                                                                             ' reached by reflection.
                                                                             Dim cd As ColorDialog = d.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)
                                                                             cd.Color = Color.Teal
                                                                             DirectCast(cd.GetType().GetField("okButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(cd), Button).PerformClick()
                                                                         End Sub
                                           ' Registered before the double click, so pick runs when
                                           ' the colour dialog's form shows.
                                           WhenShown("DialogForm", pick)
                                           ' Column 1, row 0 is test 1's force colour, which ends
                                           ' up in colores(0, 0).
                                           Priv(c.grd, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
                                           c.cmdAceptar.PerformClick()
                                       End Sub)
        f.mnConfiguracion.PerformClick()
        ' Settings after Accept: language prueba, port 2, force units 0 (N), speed units 2 (in/s).
        Assert.Equal("prueba| 2| 0| 2", GetSetting("ShockAnalyzer", "main", "language") & "|" & GetSetting("ShockAnalyzer", "main", "commport") & "|" & GetSetting("ShockAnalyzer", "main", "units_force") & "|" & GetSetting("ShockAnalyzer", "main", "units_vel"))
        Assert.Equal("Extensión (N)", f.grd.Columns("Ften").HeaderText)
        Assert.Equal(msg(19) & " (in/s)", f.grd.Columns("Vmax").HeaderText)
        ' the test's maxima in the new units: 338 mm/s, and its force at 9.8 N a Kg
        Assert.Equal("13.31", row.Cells("Vmax").Value)
        ' Vmax 338 mm/s over 25.4 mm an inch is 13.307, shown as 13.31; Ften scales by 9.8 N a Kg,
        ' with 1 N either side.
        Assert.InRange(Val(row.Cells("Ften").Value), kg * 9.8 - 1, kg * 9.8 + 1)
        ' and its 25 ºC (within 1 ºC)
        Assert.InRange(Val(row.Cells("Tmax").Value), 75.2, 78.8)
        ' colores holds OLE colour numbers, as ToOle gives them, and the same number is kept as
        ' color00.
        Assert.Equal(ColorTranslator.ToOle(Color.Teal), colores(0, 0))
        Assert.Equal(CStr(ColorTranslator.ToOle(Color.Teal)), GetSetting("ShockAnalyzer", "color", "color00"))
        f.Close()
        ' Colours and main settings back to english and units 1, 1 and 0 for the next tests.
        DeleteSetting("ShockAnalyzer", "color")
        For Each kv As String() In {({"language", "english"}), ({"units_force", "1"}), ({"units_vel", "1"}), ({"units_temp", "0"})}
            SaveSetting("ShockAnalyzer", "main", kv(0), kv(1))
        Next
    End Sub

    <Fact>
    Public Sub ConfigurationPortAndComAutoFindTheDynoPort()
        Dyno()
        Dim f As frmMain = StartMain(9)
        Dim seen As New List(Of String)
        WhenShown(Of frmConfiguracion)(Sub(c)
                                           For Each p As String In {"COM2", "COM9"}
                                               c.cmbCOM.SelectedItem = p
                                               ' Validating the port list moves the program to that
                                               ' port; the status follows, msg(61) on COM2 and
                                               ' msg(62) on COM9.
                                               Priv(c.cmbCOM, "OnValidated", EventArgs.Empty)
                                               Wait(Function() f.estado.Panels(3).Text = If(p = "COM2", msg(61), msg(62)), 5)
                                               seen.Add(puerto & " " & f.estado.Panels(3).Text)
                                           Next
                                           c.Close()
                                       End Sub)
        f.mnConfiguracion.PerformClick()
        Assert.Equal({"2 " & msg(61), "9 " & msg(62)}, seen)
        f.mnAuto.PerformClick()
        Assert.Equal(2, CInt(puerto))
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(61)))
        f.Close()
    End Sub

    <Fact>
    Public Sub JogTurnsTheMachineSlowlyAndStopsIt()
        Dim f As frmMain = StartOnDyno()
        ' Up to 5 s for the machine to stand still before the jog.
        Wait(Function() ch_value(0) = 0, 5)
        Dim n As Integer = DynoSaid.Count
        ' Checking chkMove is expected to send O 20 and set the machine turning; unchecking it, O
        ' 0 and a stop at some tooth.
        f.chkMove.Checked = True
        Assert.True(Wait(Function() SaidSince(n, "O 20") AndAlso SaidSince(n, "turning"), 3))
        f.chkMove.Checked = False
        Assert.True(Wait(Function() SaidSince(n, "O 0") AndAlso SaidSince(n, "stopped at tooth"), 5))
        f.Close()
    End Sub
End Class
