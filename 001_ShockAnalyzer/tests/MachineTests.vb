''' <summary>Part 001 with the machine (the commsDLL stand-in at COM9): link, moves, tests, dialogs.</summary>
Public Class MachineTests

    ''' <summary>Runs before the test method is compiled, which sets up modulo (its port folder).</summary>
    Public Sub New()
        Directory.SetCurrentDirectory(DataFolder)
    End Sub

    Private Shared Function Start(Optional min_pwm As Integer = 300) As frmMain
        ' Options: minimum PWM 300 (117 rpm), so the slow runs take half a second a lap
        SaveSetting("ShockAnalyzer21", "main", "min_pwm", CStr(min_pwm))
        version = 0 : conectado = 0
        Dim f As frmMain = StartMain()
        Assert.True(Wait(Function() version > 0 And conectado = 1))
        Return f
    End Function

    Private Shared Sub Key(f As frmMain, k As Keys)
        Priv(f, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    <Fact>
    Public Sub ConnectionIconAndReconnect()
        Dim f As frmMain = Start()
        Assert.True(Wait(Function() f.estado.Panels(3).Text = Lan(61), 3))
        Assert.Same(f.estado.Panels(4).Icon, f.estado.Panels(3).Icon)
        ' The link drops: no data, then the port is opened again after three tmrRun ticks
        com.Close()
        Assert.True(Wait(Function() f.estado.Panels(3).Text = Lan(62), 3))
        Assert.True(Wait(Function() com.IsOpen And f.estado.Panels(3).Text = Lan(61), 6))
    End Sub

    <Fact>
    Public Sub CalibratesThenMovesToBdcAndTdcAndASecondClickStops()
        Dim f As frmMain = Start(100)
        pot_pos_min = 0
        f.chkBDC.PerformClick()
        Assert.True(Wait(Function() move_target = 0 And ch_value(0) = 0))
        Assert.True(f.lblpos.Visible)
        Assert.InRange(ch_value(4), 0, 1.5)
        f.chkTDC.PerformClick()
        Assert.True(Wait(Function() move_target = 0 And ch_value(0) = 0))
        Assert.InRange(ch_value(4), Machine.STROKE - 1.5, Machine.STROKE)
        Assert.Equal(redondeo(ch_value(4), 1), f.lblpos.Text)
        Assert.False(Machine.streaming)
        f.chkBDC.PerformClick()
        Assert.True(Wait(Function() ch_value(0) > 20))
        f.chkBDC.PerformClick()
        Assert.Equal(0, Machine.pwm)
        Assert.True(Wait(Function() move_target = 0))
    End Sub

    <Fact>
    Public Sub RunRecordsTheLapsOfAStepUntilEscape()
        SaveSetting("ShockAnalyzer", "channels", "ch01_zero", "0")
        Dim f As frmMain = Start()
        Threading.Thread.Sleep(1500)
        ' Set to zero under the gas spring's load reads 0 at once; x0 is where the rod stands
        Dim zeroed As Boolean, x0 As Single
        Dim shown = WhenShown(Of frmData)(Sub(d)
                                              d.btnZero.PerformClick()
                                              x0 = ch_value(4)
                                              zeroed = Wait(Function() ch_value(1) = 0, 2)
                                              d.grd.Rows.Insert(0, "300", "1", "20")
                                              d.txtStroke.Text = "50"
                                              d.cmdEmpezar.PerformClick()
                                          End Sub)
        Key(f, Keys.F5)
        Assert.True(shown())
        Assert.True(zeroed)
        ' frmData closed by Start: the main window takes clicks
        Assert.True(f.Enabled)
        ' 300 mm/s on a 50 mm stroke is 114.6 rpm, sent as the closed loop set-point
        Assert.Equal(115, Machine.rpm_set)
        Try
            RecordedUntilEscape(f, x0)
        Finally
            cTests.Clear() : total_tests = 0 : at = Nothing
        End Try
    End Sub

    Private Sub RecordedUntilEscape(f As frmMain, x0 As Single)
        Assert.True(Wait(Function() test_rec.counter > 600))
        Assert.Equal(ST_REC.ST_RECORDING, status_record)
        ' frmData's peaks of a lap
        Assert.InRange(max_peak_speed, 290, 310)
        Key(f, Keys.Escape)
        Assert.Equal(ST_REC.ST_NODATA, status_record)
        Assert.False(Machine.streaming)
        Assert.Equal(1, cTests.Count)
        Assert.Same(test_rec, at)
        Assert.Equal(test_rec.counter, f.grd.Rows(0).Cells("length").Value)
        ' processed as a loaded test: the row's peak speed is the step's
        Assert.InRange(Val(f.grd.Rows(0).Cells("Vmax").Value), 290, 310)
        ' Set From Last Spring Data on the row right-clicked, after a spring test (at Nothing):
        ' into the row and, with autosave, its file
        latest_spring_slope = 0.75
        at = Nothing : current_test = 0 : autosave = 1
        f.pmSpring.PerformClick()
        Assert.Equal(0.75F, test_rec.spring_slope)
        Assert.Equal(Str(0.75F), f.grd.Rows(0).Cells("spring_slope").Value)
        Assert.Contains("spring_slope=" & Str(0.75F), File.ReadAllText(test_rec.filename))
        ' Whole laps of the stroke; force as the shock gives it at the position and speed recorded,
        ' less its force at the zero
        Dim c(,) As Single = at.channels, k, xmin As Single
        xmin = 1000
        For k = 0 To at.counter - 1 : xmin = Math.Min(xmin, c(k, 4)) : Next
        For k = 1 To at.counter - 2
            Dim v As Single = (c(k + 1, 4) - c(k - 1, 4)) / (c(k + 1, 6) - c(k - 1, 6))
            Dim force As Double = Machine.Force(c(k, 4) - xmin, v) - Machine.Force(x0 - xmin, 0)
            Assert.InRange(c(k, 5), force - 0.6, force + 0.6)
            Assert.InRange(c(k, 3), v - 20, v + 20)
        Next
    End Sub

    <Fact>
    Public Sub SpringTestFitsTheShocksSpring()
        ' the load cell zeroed at no load (a zero taken under load by another test is kept)
        SaveSetting("ShockAnalyzer", "channels", "ch01_zero", Str(Machine.LC_ZERO))
        Dim f As frmMain = Start()
        Threading.Thread.Sleep(1500)
        Dim d As frmData = Nothing
        Dim shown = WhenShown(Of frmData)(Sub(x)
                                              d = x
                                              x.cmdSpringTest.PerformClick()
                                              x.Close()
                                          End Sub)
        f.mnRun.PerformClick()
        Assert.True(shown())
        Assert.True(f.Enabled)
        Assert.Equal(ST_REC.ST_NODATA, status_record)
        ' F = DAMPING v - (SPRING_F0 + SPRING_K (STROKE - x)), at mid-stroke
        Assert.Equal(Machine.SPRING_K, latest_spring_slope, 2)
        Dim mid As Double = Machine.Force(Machine.STROKE / 2, 0)
        Assert.InRange(latest_spring_offset, mid - 0.5, mid + 0.5)
        Assert.Equal(Str(latest_spring_slope), GetSetting("ShockAnalyzer21", "main", "spring_slope"))
        Assert.Equal(redondeo(latest_spring_offset, 3), d.txtSpringOffset.Text)
    End Sub

    <Fact>
    Public Sub LoadCellZeroAndConfigurationRepliesComeFromTheMachine()
        Dim f As frmMain = Start()
        Assert.True(Wait(Function() ch_value(0) = 0))
        Dim zero As Long = -1
        Dim lc = WhenShown(Of frmLoadCell)(Sub(x)
                                               x.btnZero.PerformClick()
                                               zero = loadcell_zero
                                               x.tab.SelectedTab = x.step2
                                               x.btnOK.PerformClick()
                                           End Sub)
        f.cmdLoadCell.PerformClick()
        Assert.True(lc())
        ' The machine stands still: with the zero taken, its load reads 0 (SetDataScales)
        Assert.True(Wait(Function() Math.Abs(ch_value(1)) < 0.02, 2))
        ' and the next start keeps that zero
        f.Close()
        loadcell_zero = 0
        f = Start()
        Assert.Equal(zero, loadcell_zero)

        Dim kp As Integer = -1
        Dim conf = WhenShown(Of frmConfiguracion)(Sub(x)
                                                      Wait(Function() x.cmbOffset.Enabled, 3)
                                                      kp = x.cmbKp.SelectedIndex
                                                      x.Close()
                                                  End Sub)
        f.cmdConf.PerformClick()
        Assert.True(conf())
        Assert.Equal(3, kp)
    End Sub

    <Fact>
    Public Sub ComAutoFindsTheMachine()
        Dim f As frmMain = Start()
        OpenPort(2, True)
        Assert.False(com.IsOpen)
        version = 0
        f.mnAuto.PerformClick()
        Assert.Equal(9, puerto)
        Assert.True(com.IsOpen)
        Assert.Equal(Machine.VERSION_NUMBER, version)
    End Sub
End Class
