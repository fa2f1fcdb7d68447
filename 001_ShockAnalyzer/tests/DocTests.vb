''' <summary>Part 001's tests: open, save, grid, exports, filters and spring data.</summary>
Public Class DocTests

    ''' <summary>
    ''' Runs before the test methods, whose compiling already builds modulo's comms, which takes
    ''' the current folder as the one holding its ports.
    ''' </summary>
    Shared Sub New()
        Directory.SetCurrentDirectory(DataFolder)
    End Sub

    ''' <summary>The main window with no tests open, and autosave on or off.</summary>
    Private Shared Function Main(Optional autosaveOn As Boolean = True) As frmMain
        cTests.Clear() : total_tests = 0 : current_test = -1 : at = Nothing
        Dim f As frmMain = StartMain()
        CloseForgottenDialogs()
        autosave = If(autosaveOn, 1, 0)
        comp_spring = 0
        Return f
    End Function

    ''' <summary>
    ''' Saves with the program's own code a test of three speed steps (multi "2;2;2": two laps each
    ''' at 1, 2 and 3 Hz, sampled every 2 ms): position 50 - 40 cos (mm), force 0.1 kg per mm/s plus
    ''' a spring of 5 kg + 0.2 kg/mm from the centre, temperature 25 ºC rising 1 ºC/s. Returns its path.
    ''' </summary>
    Private Shared Function SaveSample(name As String, Optional spikes As Integer() = Nothing) As String
        Dim t As New TestDoc
        Dim fase, hz, v As Double
        t.name = name : t.multi = "2;2;2" : t.counter = 1834
        ReDim t.channels(CInt(t.counter), 6)
        For n As Integer = 0 To CInt(t.counter) - 1
            hz = If(n < 1000, 1, If(n < 1500, 2, 3))
            v = 40 * 2 * Math.PI * hz * Math.Sin(fase)
            t.channels(n, 0) = CSng(60 * hz)
            t.channels(n, 4) = CSng(50 - 40 * Math.Cos(fase))
            t.channels(n, 3) = CSng(v)
            t.channels(n, 1) = CSng(0.1 * v + 5 + 0.2 * (t.channels(n, 4) - 50))
            t.channels(n, 5) = t.channels(n, 1)
            t.channels(n, 2) = CSng(25 + n * 0.002)
            t.channels(n, 6) = CSng(n * 0.002)
            fase += 2 * Math.PI * hz * 0.002
        Next
        If spikes IsNot Nothing Then
            For Each n As Integer In spikes
                t.channels(n, 1) = 900 : t.channels(n, 5) = 900
            Next
        End If
        doc_AddTest(t)
        t.SaveTestFile()
        RemoveAll()
        Return t.filename
    End Function

    Private Shared Function Cell(f As frmMain, row As Integer, column As String) As String
        Return CStr(f.grd.Item(column, row).Value)
    End Function

    ''' <summary>Types value in the cell of row 0 and leaves the cell.</summary>
    Private Shared Sub Edit(f As frmMain, column As String, value As String)
        f.grd.Columns(column).Visible = True
        f.grd.CurrentCell = f.grd.Item(column, 0)
        f.grd.BeginEdit(True)
        ' As typing does: the editor's text, marked dirty; leaving the cell commits it after
        ' CellValidated, as Mono does under the user's hand
        f.grd.EditingControl.Text = value
        f.grd.NotifyCurrentCellDirty(True)
        f.grd.CurrentCell = f.grd.Item("date", 0)
    End Sub

    Private Shared Sub Key(f As frmMain, k As Keys)
        Priv(f, "frmMain_KeyDown", f, New KeyEventArgs(k))
    End Sub

    Private Shared ReadOnly GridColumns As String() = {"name", "comments", "Vmax", "Vmin", "Ften", "Fcom", "Tmax", "date", "Time",
        "length", "channels", "multi", "target_speeds", "spring_offset", "spring_slope", "Lmax", "Lmin", "center", "filters", "processed"}

    <Fact>
    Public Sub OpensFromToolbarAndRecentFiles()
        Dim f As frmMain = Main()
        Dim a As String = SaveSample("open_a"), b As String = SaveSample("open_b")
        ChooseFile("""open_a.shkx"" ""open_b.shkx""")
        f.cmdMenu_1.PerformClick()
        Assert.Equal(2, f.grd.Rows.Count)
        Assert.Equal(2, f.pgb.Value)
        Assert.Equal("open_b", Cell(f, 1, "name"))
        Assert.Same(at, cTests.Item(2))
        ' Each name cell has the colour of its test's curves
        Assert.Equal(ColorTranslator.FromOle(ColorCanal(0, 0)), f.grd.Item("name", 0).Style.BackColor)
        Assert.Equal(ColorTranslator.FromOle(ColorCanal(1, 0)), f.grd.Item("name", 1).Style.BackColor)
        ' Three speed steps of two laps each, peaks in mm/s
        Assert.Equal(3, at.number_of_subtests)
        Dim vmax As String() = Cell(f, 1, "Vmax").Split(";"c)
        Assert.Equal(3, vmax.Length)
        Assert.InRange(Val(vmax(0)), 245, 252)
        Assert.InRange(Val(vmax(2)), 740, 754)
        Assert.InRange(Val(Cell(f, 1, "Tmax")), 28.5, 28.7)
        Assert.Equal("1834", Cell(f, 1, "length"))
        Assert.Equal("50;100;200;300", Cell(f, 1, "target_speeds"))
        ' The recent files menu lists both, last opened first, each item carrying its path
        Assert.Equal(b, f.mnRecent.MenuItems(0).Tag)
        Assert.Equal(a, f.mnRecent.MenuItems(1).Tag)

        f.mnNuevo.PerformClick()
        Assert.Equal(0, f.grd.Rows.Count)
        f.mnRecent.MenuItems(1).PerformClick()
        Assert.Equal(1, f.grd.Rows.Count)
        Assert.Equal("open_a", Cell(f, 0, "name"))
        Assert.Equal(a, f.mnRecent.MenuItems(0).Tag)
        f.Close()
    End Sub

    <Fact>
    Public Sub SaveAsAndReloadGiveTheSameRow()
        Dim f As frmMain = Main()
        doc_LoadTest(SaveSample("saveas"))
        Dim samples(,) As Single = at.channels
        Dim before As String() = Array.ConvertAll(GridColumns, Function(c) Cell(f, 0, c))
        Dim target As String = Path.Combine(CurDir(), "copy.shkx")
        ChooseFile(target)
        f.cmdMenu_2.PerformClick()
        Assert.Equal("copy", Cell(f, 0, "name"))
        Assert.Equal(target, Cell(f, 0, "filename"))
        Assert.True(File.Exists(Path.Combine(CurDir(), "saveas.shkx")))

        f.mnNuevo.PerformClick()
        doc_LoadTest(target)
        before(0) = "copy"
        Assert.Equal(before, Array.ConvertAll(GridColumns, Function(c) Cell(f, 0, c)))
        For c As Integer = 0 To 6
            Assert.Equal(samples(1500, c), at.channels(1500, c))
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub EditingTheNameRenamesTheFile()
        Dim f As frmMain = Main()
        Dim old As String = SaveSample("before")
        doc_LoadTest(old)
        Edit(f, "name", "after")
        Assert.Equal("after", at.name)
        Assert.False(File.Exists(old))
        Assert.True(File.Exists(Path.Combine(CurDir(), "after.shkx")))
        Assert.Equal(Path.Combine(CurDir(), "after.shkx"), Cell(f, 0, "filename"))
        f.Close()
    End Sub

    <Fact>
    Public Sub CommentsMarkTheTestAndNewAsksToSaveIt()
        Dim f As frmMain = Main(autosaveOn:=False)
        Dim file1 As String = SaveSample("noted")
        doc_LoadTest(file1)
        WhenShown("frmComments", Sub(d)
                                     CType(d, frmComments).txtComments.Text = "soft #2" & vbLf & "rebound"
                                     CType(d, frmComments).cmdAceptar.PerformClick()
                                 End Sub)
        ' a click on the current cell starts the grid's own edit of it, which ends on the next click
        f.grd.CurrentCell = f.grd.Item("comments", 0)
        f.grd.BeginEdit(False)
        Priv(f, "grd_CellClick", f.grd, New DataGridViewCellEventArgs(f.grd.Columns("comments").Index, 0))
        f.grd.EndEdit()
        Assert.Equal("soft #2|rebound", Cell(f, 0, "comments"))
        Assert.Equal("*", Cell(f, 0, "changed"))
        ' Exit, then Cancel at the question: the program stays open with the change
        Dim question As Func(Of String) = Answer("Cancel")
        f.mnSalir.PerformClick()
        Assert.Contains("noted", question())
        Assert.True(f.Visible)
        Assert.Equal("*", Cell(f, 0, "changed"))
        question = Answer("Yes")
        f.cmdMenu_0.PerformClick()
        Assert.Contains("noted", question())
        Assert.Equal(0, f.grd.Rows.Count)
        ' A "#" inside the comment line does not end the file's header
        doc_LoadTest(file1)
        Assert.Equal("soft #2|rebound", Cell(f, 0, "comments"))
        Assert.Equal("2;2;2", Cell(f, 0, "multi"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RemoveAndDeleteTakeTheRowAndDeleteTheFile()
        Dim f As frmMain = Main()
        Dim a As String = SaveSample("keep"), b As String = Path.Combine(CurDir(), "other", "gone.shkx"), c As String = SaveSample("third")
        ' "gone" is opened from another folder
        Directory.CreateDirectory(Path.GetDirectoryName(b))
        File.Move(SaveSample("gone"), b)
        doc_LoadGroup({b, a, c})
        f.grd.CurrentCell = f.grd.Item("name", 2)
        f.pmRemove.PerformClick()
        Assert.Equal(2, total_tests)
        Assert.True(File.Exists(c))
        f.grd.CurrentCell = f.grd.Item("name", 0)
        ' after the configuration dialog, which leaves no test in at
        Dim conf = WhenShown(Of frmConfiguracion)(Sub(x) x.Close())
        f.mnConfiguracion.PerformClick()
        Assert.True(conf())
        Dim question As Func(Of String) = Answer("Yes")
        Priv(f, "grd_KeyDown", f.grd, New KeyEventArgs(Keys.Delete))
        Assert.Contains("gone", question())
        Assert.False(File.Exists(b))
        Assert.Equal(1, cTests.Count)
        Assert.Equal("keep", Cell(f, 0, "name"))
        Assert.Equal("keep", cTests.Item(1).name)
        f.Close()
    End Sub

    <Fact>
    Public Sub HeaderClickLeavesTheRowsInTheTestsOrder()
        Dim f As frmMain = Main()
        doc_LoadGroup({SaveSample("second"), SaveSample("first")})
        Dim click As New DataGridViewCellMouseEventArgs(f.grd.Columns("name").Index, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Priv(f.grd, "OnColumnHeaderMouseClick", click)
        Assert.Equal("second", Cell(f, 0, "name"))
        Assert.Equal("second", cTests.Item(1).name)
        f.Close()
    End Sub

    <Fact>
    Public Sub GridFollowsNewUnits()
        Dim f As frmMain = Main()
        doc_LoadTest(SaveSample("units"))
        Dim kg As Double = Val(Cell(f, 0, "Ften").Split(";"c)(1))
        Dim mm As Double = Val(Cell(f, 0, "Lmax"))
        at.spring_slope = 0.5
        ' Newton and metre chosen in the configuration dialog
        Dim shown = WhenShown(Of frmConfiguracion)(Sub(x)
                                                      x.cmbForce.SelectedIndex = 0
                                                      x.cmbVel.SelectedIndex = 0
                                                      x.cmdAceptar.PerformClick()
                                                  End Sub)
        Try
            f.mnConfiguracion.PerformClick()
            Assert.True(shown())
            Assert.Equal("Fcom", f.grd.Columns("Fcom").Name)
            Assert.EndsWith("(N)", f.grd.Columns("Ften").HeaderText)
            Assert.InRange(Val(Cell(f, 0, "Ften").Split(";"c)(1)), kg * 9.8 - 1, kg * 9.8 + 1)
            Assert.InRange(Val(Cell(f, 0, "Lmax")), mm / 1000 - 0.001, mm / 1000 + 0.001)
            ' Export Speed takes the selected test (the dialog leaves none in at)
            ChooseFile(Path.Combine(CurDir(), "speeds_si.txt"))
            Dim done As Func(Of String) = Answer("OK")
            f.mnExportSpeed.PerformClick()
            Assert.Equal("Export Speed OK", done())
            ' A spring of 0.5 kg/mm is 4900 N/m; 9800 N/m typed is 1 kg/mm
            Assert.InRange(Val(Cell(f, 0, "spring_slope")), 4899, 4901)
            Edit(f, "spring_slope", "9800")
            Assert.Equal(1, at.spring_slope, 3)
        Finally
            unitsForce = 1 : unitsVel = 1
            ConstantesEscalas()
            SaveSetting("ShockAnalyzer21", "main", "units_force", "1")
            SaveSetting("ShockAnalyzer21", "main", "units_vel", "1")
        End Try
        f.Close()
    End Sub

    <Fact>
    Public Sub ReportTableTakesTheInterpolatedValues()
        Dim f As frmMain = Main()
        doc_LoadTest(SaveSample("interp"))
        Dim speed As String = redondeo(ToUserUnits(at.target_speeds_v(1), UT.VEL), dec_speed)
        Dim force As String = redondeo(ToUserUnits(at.target_forces_ten_v(1), UT.FORCE), dec_force)
        report_type = 1 : report_interpolation = True
        Dim printed As FileInfo()
        Try
            printed = PrintedPdfs(Sub() f.mnImprimir.PerformClick())
        Finally
            report_interpolation = False
        End Try
        ' the speed column holds a target speed, the force column its interpolated force (of which
        ' the PDF keeps all but the last digit: Mono's right-aligned text there is cut)
        Dim text As String = Run("pdftotext", """" & printed(0).FullName & """ -")
        Assert.Contains(vbLf & speed & vbLf, text)
        Assert.Contains(vbLf & force.Remove(force.Length - 1) & vbLf, text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExportsHoldTheTestsNumbersAndImportReadsThemBack()
        Dim f As frmMain = Main()
        doc_LoadGroup({SaveSample("exp_a"), SaveSample("exp_b")})
        Dim csv As String = Path.Combine(CurDir(), "exp.csv")
        ChooseFile(csv)
        Dim done As Func(Of String) = Answer("OK")
        f.mnExportTestExcel.PerformClick()
        Assert.Contains(csv, done())
        Dim lines As String() = File.ReadAllLines(csv)
        Dim first As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("TIME"))
        Assert.Equal(CInt(at.counter), lines.Length - first - 1)
        Dim row As String() = lines(first + 1 + 700).Split(";"c)
        Assert.InRange(Val(row(1)), at.channels(700, 4) - 0.001, at.channels(700, 4) + 0.001)
        Assert.InRange(Val(row(3)), at.channels(700, 1) - 0.001, at.channels(700, 1) + 0.001)

        ' All tests, to the default folder
        default_folder = Path.Combine(CurDir(), "exports")
        done = Answer("OK")
        f.mnExportAllExcel.PerformClick()
        Assert.Contains("exports", done())
        Assert.True(File.Exists(Path.Combine(CurDir(), "exports", "exp_a.csv")))
        Assert.True(File.Exists(Path.Combine(CurDir(), "exports", "exp_b.csv")))

        ' Forces at the target speeds, between the peaks of the speed steps
        Dim txt As String = Path.Combine(CurDir(), "speeds.txt")
        ChooseFile(txt)
        done = Answer("OK")
        f.mnExportSpeed.PerformClick()
        Assert.Equal("Export Speed OK", done())
        Dim report As String() = File.ReadAllLines(txt)
        Assert.Equal("SPEED" & vbTab & "FORCE", report(0))
        Assert.Equal("300", report(5).Split(vbTab(0))(0))
        Dim ften As String() = Cell(f, 1, "Ften").Split(";"c)
        Assert.InRange(Val(report(5).Split(vbTab(0))(1)), Val(ften(0)), Val(ften(1)))

        ' The exported CSV comes back as a new test with the same values
        at.ImportTest(csv)
        Assert.Equal(3, total_tests)
        For Each c As String In {"Vmax", "Vmin", "Ften", "Fcom", "Tmax", "Time", "length", "multi", "Lmax", "Lmin"}
            Assert.Equal(Cell(f, 1, c), Cell(f, 2, c))
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub GlitchFilterReplacesTheSpikesAndSaysHowMany()
        Dim f As frmMain = Main()
        doc_LoadTest(SaveSample("spiky", {300, 800, 1200}))
        Dim before(,) As Single = CType(at.channels.Clone(), Single(,))
        ' after the configuration dialog, which leaves no test in at
        Dim conf = WhenShown(Of frmConfiguracion)(Sub(x) x.Close())
        f.mnConfiguracion.PerformClick()
        Assert.True(conf())
        Dim said As Func(Of String) = Answer("OK")
        f.mnGlitchFilter.PerformClick()
        Dim changes As Integer = 0
        For n As Integer = 0 To CInt(at.counter) - 1
            For c As Integer = 0 To 6
                If at.channels(n, c) <> before(n, c) Then changes += 1
            Next
        Next
        For Each n As Integer In {300, 800, 1200}
            Assert.InRange(at.channels(n, 5), -200, 200)
            Assert.InRange(at.channels(n, 1), -200, 200)
        Next
        Assert.Contains(changes & " samples", said())
        Assert.Equal(CStr(at.MaxPosT), Cell(f, 0, "Lmax"))
        f.Close()
    End Sub

    <Fact>
    Public Sub SpeedFilterAndReprocessKeys()
        Dim f As frmMain = Main()
        doc_LoadTest(SaveSample("keys"))
        Dim vmax As String = Cell(f, 0, "Vmax")
        at.channels(400, 3) = 5000
        Key(f, Keys.F7)
        Assert.InRange(at.channels(400, 3), 0, 1500)
        Assert.Contains("speed(4) speed(4)", at.filters)
        ' Ctrl+F9 derives the speed again from the position and fills the max/min cells
        For n As Integer = 0 To CInt(at.counter) - 1
            at.channels(n, 3) = 0
        Next
        Key(f, Keys.F9 Or Keys.Control)
        Assert.Equal(vmax, Cell(f, 0, "Vmax"))
        Assert.Equal("speed(4)", Cell(f, 0, "filters"))
        f.Close()
    End Sub

    <Fact>
    Public Sub SpringDataPerTestAndCompensation()
        Dim f As frmMain = Main()
        doc_LoadTest(SaveSample("spring"))
        Dim raw As String = Cell(f, 0, "Ften")
        latest_spring_offset = 5 : latest_spring_slope = 0.2
        f.grd.CurrentCell = f.grd.Item("spring_offset", 0)
        current_test = 0
        f.pmSpring.PerformClick()
        Assert.Equal(0.2!, at.spring_slope)
        Assert.Equal(" 5", Cell(f, 0, "spring_offset"))

        ' Checked: each test's own spring line comes off the force
        f.chkCompensate.CheckState = CheckState.Checked
        Assert.InRange(Val(Cell(f, 0, "Ften").Split(";"c)(0)), 24.5, 25.5)
        f.chkCompensate.CheckState = CheckState.Unchecked
        Assert.Equal(raw, Cell(f, 0, "Ften"))
        ' Indeterminate (a stored state 2): the line is fitted to the test itself
        at.spring_offset = 0 : at.spring_slope = 0
        f.chkCompensate.CheckState = CheckState.Indeterminate
        Assert.InRange(at.spring_slope, 0.19, 0.21)
        Assert.InRange(at.spring_offset, 4.8, 5.2)
        Assert.InRange(Val(Cell(f, 0, "Ften").Split(";"c)(0)), 24.5, 25.5)
        f.chkCompensate.CheckState = CheckState.Unchecked

        ' A typed spring constant reaches the test
        Edit(f, "spring_slope", "0.5")
        Assert.Equal(0.5!, at.spring_slope)
        f.Close()
    End Sub
End Class
