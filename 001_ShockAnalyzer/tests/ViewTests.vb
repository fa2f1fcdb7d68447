''' <summary>Tests with computed samples, shown in frmMain's grid as the program keeps them.</summary>
Friend Module ViewData
    Public Const DT As Single = 0.002

    ''' <summary>
    ''' A test of laps at hz (one entry per speed step, laps_each laps each): position 50 ± 25 mm
    ''' (sine), speed its derivative, damper force c·speed, temperature 20 + 10·t.
    ''' </summary>
    Public Function MakeTest(ByVal name As String, ByVal c As Single, ByVal laps_each As Integer, ByVal ParamArray hz() As Single) As TestDoc
        Dim t As New TestDoc, i, n As Integer, time, phase As Double, s As Integer
        Dim total As Double
        For Each h As Single In hz
            total += laps_each / h
        Next
        n = CInt(total / DT) + 1
        ReDim t.channels(n, 8)
        phase = -Math.PI * hz(0) * DT   ' the stroke's ends fall on samples
        For i = 0 To n - 1
            time = i * DT
            Dim acc As Double = 0, h As Single = hz(hz.Length - 1)
            For s = 0 To hz.Length - 1
                acc += laps_each / hz(s)
                If time < acc Then h = hz(s) : Exit For
            Next
            phase += 2 * Math.PI * h * DT
            t.channels(i, 4) = 50 + 25 * Math.Sin(phase)
            t.channels(i, 3) = 25 * 2 * Math.PI * h * Math.Cos(phase)
            t.channels(i, 5) = c * t.channels(i, 3)
            t.channels(i, 1) = t.channels(i, 5)
            t.channels(i, 2) = 20 + 10 * time
            t.channels(i, 6) = time
        Next
        t.counter = n
        t.max_test_length = n
        t.name = name
        t.number_of_subtests = hz.Length
        Return t
    End Function

    ''' <summary>Adds t to cTests and a ticked grid row, as loading does.</summary>
    Public Sub AddTest(ByVal f As frmMain, ByVal t As TestDoc, ByVal multi As String)
        f.cargando = True
        Dim r As Integer = f.grd.Rows.Add()
        f.grd.Item("view", r).Value = True
        f.grd.Item("name", r).Value = t.name
        f.grd.Item("multi", r).Value = multi
        cTests.Add(t)
        total_tests = cTests.Count
        f.cargando = False
    End Sub

    Public Function ShowTests(ByVal ParamArray tests() As TestDoc) As frmMain
        Dim f As frmMain = StartMain()
        f.WindowState = FormWindowState.Normal
        f.SetBounds(0, 0, 1000, 700)
        f.chkAverage.Checked = False : f.chkWidth.Checked = False : f.chkInvert.Checked = False
        invert_cell = 0 : subtest_filter = -1 : Reset_Zoom()
        cTests.Clear()
        f.grd.Rows.Clear()
        For Each t As TestDoc In tests
            AddTest(f, t, "")
        Next
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>A mouse click on c: it toggles a check box and raises Click.</summary>
    Public Sub ClickOn(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>True when a pixel within 2 of (x, y) has colour c.</summary>
    Public Function HasColour(ByVal im As Bitmap, ByVal x As Single, ByVal y As Single, ByVal c As Color) As Boolean
        For dx As Integer = -2 To 2
            For dy As Integer = -2 To 2
                Dim px As Integer = CInt(x) + dx, py As Integer = CInt(y) + dy
                If px >= 0 And py >= 0 And px < im.Width And py < im.Height AndAlso im.GetPixel(px, py).ToArgb() = c.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function
End Module

Public Class ViewTests
    ' Mono starts modulo (and its port, in the current folder) when it compiles a test that uses it.
    Public Sub New()
        Directory.SetCurrentDirectory(DataFolder)
    End Sub

    Private Shared Function Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs) As Boolean
        c.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
        Return True
    End Function

    <Fact>
    Public Sub DrawsTheVisibleTestsWhereTheirSamplesAre()
        Dim t As TestDoc = MakeTest("A", 0.5, 3, 2)
        Dim f As frmMain = ShowTests(t)
        f.optX_FV.PerformClick()
        Dim im As Bitmap = f.graph.Image, c As Color = ColorTranslator.FromOle(ColorCanal(0, 0))
        ' FV: speed across from the middle, force up from the middle
        Dim x As Single = im.Width \ 2 + t.channels(400, 3) * scaleX, y As Single = im.Height / 2 - t.channels(400, 5) * scale_cell
        Assert.True(HasColour(im, x, y, c))
        Assert.False(HasColour(im, x, im.Height - y, c))
        ' Inverted load cell: the same sample below the axis
        ClickOn(f.chkInvert)
        Assert.True(HasColour(f.graph.Image, x, im.Height - y, c))
        Assert.False(HasColour(f.graph.Image, x, y, c))
        ' FP: position about the middle of the stroke across
        f.optX_FP.PerformClick()
        im = f.graph.Image
        x = im.Width \ 2 + (t.channels(400, 4) - 50) * scaleX
        Assert.True(HasColour(im, x, im.Height / 2 + t.channels(400, 5) * scale_cell, c))
        ' An unticked test is not drawn
        f.grd.Item("view", 0).Value = False
        ReDrawAll()
        Assert.False(HasColour(f.graph.Image, x, f.graph.Image.Height / 2 + t.channels(400, 5) * scale_cell, c))
    End Sub

    <Fact>
    Public Sub SpeedStepsInPeakForceViewAndFilter()
        ' 2 laps at 1 Hz, then 2 laps at 2 Hz
        Dim t As TestDoc = MakeTest("B", 0.3, 2, 1, 2)
        Dim f As frmMain = ShowTests(t)
        f.grd.Item("multi", 0).Value = "2;2;"
        f.optX_PFV.PerformClick()
        Dim im As Bitmap = f.graph.Image, c As Color = ColorTranslator.FromOle(ColorCanal(0, 0))
        For Each v As Single In New Single() {50 * Math.PI, 100 * Math.PI}
            Assert.True(HasColour(im, 30 + v * scaleX, im.Height / 2 - 0.3 * v * scale_cell, c))
        Next
        ' FV with the first speed step only
        f.optX_FV.PerformClick()
        current_test = 0 : GetTest() : f.LoadSpeedCombo()
        f.cmbViewSpeed.SelectedIndex = 1
        Assert.Equal(0, subtest_filter)
        im = f.graph.Image
        For Each i As Integer In New Integer() {700, 1100}
            Dim x As Single = im.Width \ 2 + t.channels(i, 3) * scaleX, y As Single = im.Height / 2 - t.channels(i, 5) * scale_cell
            Assert.Equal(i < 1000, HasColour(im, x, y, c))
        Next
        f.cmbViewSpeed.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub ZoomPanCursorAndResize()
        Dim f As frmMain = ShowTests(MakeTest("A", 0.5, 3, 2))
        f.optX_FP.PerformClick()
        Dim cell As Single = scale_cell
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Add))
        Assert.Equal(cell * 1.4, scale_cell, 3)
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Subtract))
        Assert.Equal(cell, scale_cell, 3)
        ' Dragging 50 pixels down moves the curves down by 50
        Raise(f.graph, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
        Raise(f.graph, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 100, 150, 0))
        Dim im As Bitmap = f.graph.Image, top As Single = im.Height / 2 + 50 - 50 * Math.PI * scale_cell
        Assert.True(HasColour(im, im.Width \ 2, top, ColorTranslator.FromOle(ColorCanal(0, 0))))
        ' The cursor in the middle of the stroke reads the peak forces, 0.5 * 100 pi mm/s = 50 pi kg
        Raise(f.graph, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, im.Width \ 2, 10, 0))
        Assert.True(f.picLineV.Visible And f.txtLabel.Visible)
        Dim lines() As String = f.txtLabel.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
        Assert.Equal("X=" & redondeo(0, dec_speed), lines(0))
        Assert.InRange(Val(lines(1).Substring(2)), 156.9, 157.3)
        Assert.InRange(Val(lines(2).Substring(2)), -157.3, -156.9)
        Assert.InRange(f.picLineH.Top - f.graph.Top, top - 3, top + 5)
        ' A press where the pointer is lands on the graph (a drag pans); the top marker is over it
        Assert.Same(f.graph, f.GetChildAtPoint(f.PointToClient(f.graph.PointToScreen(New Point(im.Width \ 2, 10)))))
        Assert.Same(f.picLineH, f.GetChildAtPoint(New Point(f.picLineH.Left + 2, f.picLineH.Top + 1)))
        ' A resized window gets a graph of its new size
        f.Width = f.Width - 100
        Application.DoEvents()
        Assert.Equal(f.graph.Width, f.graph.Image.Width)
        Reset_Zoom()
    End Sub

    <Fact>
    Public Sub AverageDrawsTheMeanLap()
        ' Laps at 2 Hz from the bottom of the stroke (samples 187, 437, 687): the first drawn one
        ' 20 kg up, the second 20 kg down
        Dim t As TestDoc = MakeTest("A", 0.5, 3, 2)
        For i As Integer = 187 To 686
            t.channels(i, 5) += IIf(i < 437, 20, -20)
        Next
        Dim f As frmMain = ShowTests(t)
        f.optX_FP.PerformClick()
        For Each avg As Boolean In New Boolean() {False, True}
            f.chkAverage.Checked = avg
            ' The cursor halfway up the stroke: 0.5 * 100 pi * cos(asin(x / 25)), and 20 more without averaging
            Raise(f.graph, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, f.graph.Image.Width \ 2 + 12.5 * scaleX, 10, 0))
            Dim lines() As String = f.txtLabel.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
            Dim peak As Double = 50 * Math.PI * Math.Cos(Math.Asin(Val(lines(0).Substring(2)) / 25)) + IIf(avg, 0, 20)
            Assert.InRange(Val(lines(1).Substring(2)), peak - 0.5, peak + 0.5)
            Assert.InRange(Val(lines(2).Substring(2)), -peak - 0.5, -peak + 0.5)
        Next
        f.chkAverage.Checked = False
    End Sub

    <Fact>
    Public Sub TemperatureStrip()
        Dim t As TestDoc = MakeTest("A", 0.5, 3, 2)
        Dim f As frmMain = ShowTests(t)
        ClickOn(f.chkThermocouple)
        Application.DoEvents()
        Assert.True(f.graph2.Visible)
        Dim im As Bitmap = f.graph2.Image
        Assert.Equal(f.graph2.Height, im.Height)
        ' 0 to 50 degC up the strip, time across
        Dim x As Single = 30 + t.channels(400, 6) * (im.Width - 60) / MaxSecT
        Assert.True(HasColour(im, x, im.Height - 8 - t.channels(400, 2) * (im.Height - 16) / 50, ColorTranslator.FromOle(ColorCanal(0, 0))))
        ClickOn(f.chkThermocouple)
    End Sub
End Class
