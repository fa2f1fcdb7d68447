''' <summary>Test files: record, save, new, open, save as, delete, remove, rename, folder, columns.</summary>
Public Class FileTests

    <Fact>
    Public Sub RecordedTestReopensWithSameValuesAndCurves()
        Dim f As frmMain = StartMain()
        Record(f, "REOPEN", {120})
        Assert.True(File.Exists(Saved("REOPEN.shk")))
        Dim values As String = RowValues(f, 0), curves As Byte() = Pixels(f)
        Assert.Contains("Vmax=35", values)

        f.cmdMenu_0.PerformClick()
        Assert.Equal(0, f.grd.Rows.Count)

        ChooseFile(Saved("REOPEN.shk"))
        f.cmdMenu_1.PerformClick()
        Assert.Equal(1, f.grd.Rows.Count)
        Assert.Equal(values, RowValues(f, 0))
        Assert.Equal(curves, Pixels(f))
        f.Close()
    End Sub
End Class
