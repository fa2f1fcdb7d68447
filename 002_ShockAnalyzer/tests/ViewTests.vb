''' <summary>Views of the selected tests and what changes them.</summary>
Public Class ViewTests

    ''' <summary>Pixels of the curves drawn in this colour.</summary>
    Private Shared Function Count(f As frmMain, c As Color) As Integer
        ' CountColour compares exact ARGB values, so only pixels drawn in exactly this colour are
        ' counted; blended edge pixels are not.
        Return CountColour(f.curva.Image, c)
    End Function

    ''' <summary>
    ''' The force curves of the first recorded test are expected in Force; Second marks a second
    ''' curve, the spring fit or position or speed against time.
    ''' </summary>
    Private Shared ReadOnly Force As Color = Color.FromArgb(255, 50, 0), Second As Color = Color.FromArgb(0, 0, 255)

    Private Shared Sub Key(f As frmMain, k As Keys)
        ' OnKeyDown is protected, so it is raised through Priv, and the form's key handling runs
        ' without the form having focus.
        Priv(f, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    <Fact>
    Public Sub EachViewDrawsTheSelectedTests()
        Dim f As frmMain = StartMain()
        Record(f, "VIEWS", {90, 110, 130})
        Dim i As Integer
        ' The buttons are listed in the order of the modo values 0 to 5, so i, which starts at 0,
        ' is the mode each click should set.
        For Each o As RadioButton In New RadioButton() {f.optX_FP, f.optX_FVP, f.optX_FV, f.optX_FPT, f.optX_FVT, f.optX_PFV}
            o.PerformClick()
            Assert.Equal(i, modo)
            Assert.True(Count(f, Force) > 1000, o.Name)
            ' against time the second curve is position or speed
            Assert.Equal(i = 3 Or i = 4, Count(f, Second) > 1000)
            i += 1
        Next
        f.grd.Item("View", 0).Value = False
        ' Clearing View alone does not redraw, so F9 is sent, and the redraw is expected to leave
        ' no force pixels.
        Key(f, Keys.F9)
        Assert.Equal(0, Count(f, Force))
        ' modo is a module variable and outlives the form, so the test returns it to the first
        ' view for the tests that follow.
        f.optX_FP.PerformClick()
        f.Close()
    End Sub

    <Fact>
    Public Sub OneSpeedStepOfAMultiSpeedTest()
        Dim f As frmMain = StartMain()
        Record(f, "STEPS", {90, 110, 130})
        f.optX_FV.PerformClick()
        Dim all As Integer = Count(f, Force)
        Dim cell As DataGridViewComboBoxCell = f.grd.Item("view_speed", 0)
        ' The list starts with "All", followed by one entry for each of the three recorded speeds.
        Assert.Equal({"All", "1: 3", "2: 3", "3: 3"}, cell.Items.Cast(Of String)().ToArray())
        f.grd.CurrentCell = cell
        f.grd.BeginEdit(True)
        Dim box As ComboBox = f.grd.EditingControl
        box.SelectedIndex = 2
        ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, so it is raised
        ' here as a user's choice would raise it.
        Priv(box, "OnSelectionChangeCommitted", EventArgs.Empty)
        Assert.Equal(2, test_view_speed)
        Dim one As Integer = Count(f, Force)
        ' One step out of three should give between a fifth and two thirds of all the pixels; for
        ' example, all = 9000 gives a range of 1800 to 6000.
        Assert.InRange(one, all \ 5, all * 2 \ 3)
        box.SelectedIndex = 0
        Priv(box, "OnSelectionChangeCommitted", EventArgs.Empty)
        Assert.Equal(all, Count(f, Force))
        ' CancelEdit ends the combo edit without committing it to the cell.
        f.grd.CancelEdit()
        f.optX_FP.PerformClick()
        f.Close()
    End Sub

    <Fact>
    Public Sub AveragesWidthAndThermocoupleChangeTheDrawing()
        Dim f As frmMain = StartMain()
        Record(f, "AVG", {90, 110, 130})
        f.optX_FP.PerformClick()
        Dim plain As Byte() = Pixels(f)
        f.chkAverage.Checked = True
        Assert.NotEqual(plain, Pixels(f))
        f.chkAverage.Checked = False
        ' Equal bytes after unticking show that the option leaves no trace on the drawing.
        Assert.Equal(plain, Pixels(f))
        f.optX_FV.PerformClick()
        Dim fv As Byte() = Pixels(f)
        f.chkAverageLoops.Checked = True
        Assert.NotEqual(fv, Pixels(f))
        f.chkAverageLoops.Checked = False
        f.chkWidth.Checked = True
        Assert.NotEqual(fv, Pixels(f))
        f.chkWidth.Checked = False
        Assert.Equal(0, Count(f, Color.Yellow))
        ' The thermocouple option is raised through its Click, and the second click below returns
        ' it to how it started.
        Priv(f.chkThermocouple, "OnClick", EventArgs.Empty)
        Assert.True(Count(f, Color.Yellow) > 100)
        Priv(f.chkThermocouple, "OnClick", EventArgs.Empty)
        f.optX_FP.PerformClick()
        f.Close()
    End Sub

    <Fact>
    Public Sub SpringFitLineCompensationAndInvertedLoadCell()
        Dim f As frmMain = StartMain()
        Record(f, "SPRING", {120})
        f.optX_FP.PerformClick()
        ' the recorded spring: 0.2 Kg/mm
        Assert.InRange(CSng(f.grd.Item("spring_slope", 0).Value), 0.18, 0.22)
        Assert.Equal(0, Count(f, Second))
        f.chkSpring.Checked = True
        Assert.True(Count(f, Second) > 100)
        f.chkSpring.Checked = False
        Dim plain As Byte() = Pixels(f)
        f.chkCompensate.Checked = True
        Assert.NotEqual(plain, Pixels(f))
        f.chkCompensate.Checked = False
        Priv(f.chkInvert, "OnClick", EventArgs.Empty)
        ' One click sets invert_cell to a nonzero value, and the second click must restore the
        ' exact plain drawing.
        Assert.NotEqual(0, CInt(invert_cell))
        Assert.NotEqual(plain, Pixels(f))
        Priv(f.chkInvert, "OnClick", EventArgs.Empty)
        Assert.Equal(plain, Pixels(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub ZoomKeysPanDragDoubleClickAndCursor()
        Dim f As frmMain = StartMain()
        Record(f, "ZOOM", {120})
        f.optX_FPT.PerformClick()
        Dim plain As Byte() = Pixels(f)
        Key(f, Keys.Add)
        Dim zoomed As Byte() = Pixels(f)
        Assert.NotEqual(plain, zoomed)
        Key(f, Keys.Subtract)
        ' Zooming out after zooming in gives back exactly the same pixels, not only a similar
        ' view.
        Assert.Equal(plain, Pixels(f))
        ' drag 50 pixels right and 20 down
        Priv(f.curva, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
        ' No move events come between the press and the release, so the pan comes from these two
        ' points alone.
        Priv(f.curva, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 150, 120, 0))
        Dim moved As Byte() = Pixels(f)
        Assert.NotEqual(plain, moved)
        Priv(f.curva, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 200, 50, 0))
        Assert.True(f.lblCursor.Visible)
        Assert.StartsWith("X=", f.lblCursor.Text)
        ' The cursor label follows the mouse, with its left edge at the pointer's X.
        Assert.Equal(200, f.lblCursor.Left)
        ' a double click redraws what changed without a redraw of its own
        f.grd.Item("View", 0).Value = False
        ' The pixels stay the same after the cell change, which shows that changing View does not
        ' redraw by itself.
        Assert.Equal(moved, Pixels(f))
        Priv(f.curva, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(0, Count(f, Force))
        f.optX_FP.PerformClick()
        f.Close()
    End Sub

    <Fact>
    Public Sub PeakForceVelocityAverages()
        Dim f As frmMain = StartMain()
        Record(f, "PFVAVG1", {90, 110, 130})
        f.optX_PFV.PerformClick()
        f.chkPFVAvg.Checked = True
        Key(f, Keys.F9)
        ' the averages in their colour over the peaks, which keep their test's colour
        Assert.True(Count(f, Color.Azure) > 500)
        Assert.True(Count(f, Force) > 1000)
        ' the peaks of a faster test overlap the first's: each speed's average stays among them
        Record(f, "PFVAVG2", {100, 120, 140})
        Key(f, Keys.F9)
        ' The strip is the top 10 pixel rows of the curve image, copied to a 32-bit bitmap; no
        ' Azure there means no average has been drawn at the very top.
        Dim top As Bitmap = New Bitmap(f.curva.Image).Clone(New Rectangle(0, 0, f.curva.Width, 10), Imaging.PixelFormat.Format32bppArgb)
        Assert.Equal(0, CountColour(top, Color.Azure))
        f.chkPFVAvg.Checked = False
        f.optX_FP.PerformClick()
        f.Close()
    End Sub
End Class
