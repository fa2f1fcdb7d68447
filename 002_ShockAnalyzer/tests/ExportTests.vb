''' <summary>Export Excel (CSV of the selected test) and Export Speed (forces at the target speeds).</summary>
Public Class ExportTests

    <Fact>
    Public Sub ExportExcelHoldsEverySampleOfTheSelectedTest()
        ' in m/s, the speeds as the grid gives them (the setting back for the next start)
        SaveSetting("ShockAnalyzer", "main", "units_vel", "0")
        Dim f As frmMain = StartMain()
        SaveSetting("ShockAnalyzer", "main", "units_vel", "1")
        Record(f, "CSV", {120}, 2)
        ChooseFile(Saved("CSV.csv"))
        Answer("OK")
        f.mnExportExcel.PerformClick()
        Dim lines As String() = File.ReadAllLines(Saved("CSV.csv"))
        Dim data As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("TOOTH")) + 1
        Assert.Contains("name=CSV", lines)
        Assert.Equal(2 * (gear_teeth - 1), lines.Length - data)
        ' second sample: a tooth at 120 rpm, its force as recorded
        Dim cells As String() = Split(lines(data + 1), "; ")
        Assert.Equal("120.000", cells(3))
        Assert.Equal(CStr(canal(1, 1)), cells(5))
        Assert.Equal(Val(f.grd.Item("Vmax", 0).Value), lines.Skip(data).Max(Function(l) Val(Split(l, "; ")(4))), 3)
        f.Close()
        SaveSetting("ShockAnalyzer", "main", "units_vel", "1")
    End Sub

    <Fact>
    Public Sub ExportSpeedGivesForcesAtTheTargetSpeedsFromAnyView()
        ' in m/s: the target speeds (mm/s) converted
        SaveSetting("ShockAnalyzer", "main", "units_vel", "0")
        Dim f As frmMain = StartMain()
        SaveSetting("ShockAnalyzer", "main", "units_vel", "1")
        Record(f, "SPD", {120})
        ' a view against time, where the plot does not average
        f.optX_FPT.PerformClick()
        ChooseFile(Saved("SPD.txt"))
        Answer("OK")
        f.mnExportSpeed.PerformClick()
        Dim lines As String() = File.ReadAllLines(Saved("SPD.txt"))
        Dim forces As New Collections.Generic.List(Of Single)
        For Each l As String In lines
            Dim c As String() = Split(l, vbTab)
            If c.Length = 3 AndAlso IsNumeric(c(0)) Then
                ' damping 0.5 Kg per mm/s, within the spring's share; extension then compression
                Assert.Equal(speed_data(forces.Count Mod 4) / 1000, Val(c(0)), 6)
                Assert.InRange(Math.Abs(Val(c(1))), 500 * Val(c(0)) - 10, 500 * Val(c(0)) + 10)
                forces.Add(CSng(Val(c(1))))
            End If
        Next
        Assert.Equal(8, forces.Count)
        Assert.True(forces(0) > 0 And forces(4) < 0)
        Assert.Equal(3, modo)
        ' a test ended within its first stroke, turning the other way: its speed never rises, so
        ' it has compression forces alone
        direction = 1
        Record(f, "SHORT", {120}, 1, 25)
        direction = -1
        f.grd.CurrentCell = f.grd.Item("name", 1)
        ChooseFile(Saved("SHORT.txt"))
        Answer("OK")
        f.mnExportSpeed.PerformClick()
        lines = File.ReadAllLines(Saved("SHORT.txt"))
        Assert.Equal(New String("-"c, 28), lines(2))
        Assert.Equal(10, lines.Length)
        f.Close()
        SaveSetting("ShockAnalyzer", "main", "units_vel", "1")
    End Sub
End Class
