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

    <Fact>
    Public Sub OpensSeveralFromTheMenu()
        Dim f As frmMain = StartMain()
        Record(f, "SEV1", {120})
        Record(f, "SEV2", {60})
        f.mnNuevo.PerformClick()
        ChooseFile(Saved("SEV1.shk"), Saved("SEV2.shk"))
        f.mnAbrir.PerformClick()
        Assert.Equal(2, f.grd.Rows.Count)
        Assert.Equal("SEV2", f.grd.Item("name", 1).Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheTestUnderTheChosenName()
        Dim f As frmMain = StartMain()
        Record(f, "ORIG", {120})
        ChooseFile(Saved("COPY.shk"))
        f.cmdMenu_2.PerformClick()
        Assert.Equal("COPY", f.grd.Item("name", 0).Value)
        Assert.True(File.Exists(Saved("COPY.shk")))
        Assert.True(File.Exists(Saved("ORIG.shk")))
        f.Close()
    End Sub

    <Fact>
    Public Sub DeleteKeyDeletesTheSelectedTestsFileAndRow()
        Dim f As frmMain = StartMain()
        Record(f, "DEL1", {120})
        Record(f, "DEL2", {120})
        f.grd.CurrentCell = f.grd.Item("name", 0)
        Answer("Yes")
        Priv(f.grd, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.False(File.Exists(Saved("DEL1.shk")))
        Assert.True(File.Exists(Saved("DEL2.shk")))
        Assert.Equal(1, f.grd.Rows.Count)
        Assert.Equal("DEL2", f.grd.Item("name", 0).Value)
        ' Remove (popup) takes the row off the list and keeps the file
        f.pmRemove.PerformClick()
        Assert.True(File.Exists(Saved("DEL2.shk")))
        Assert.Equal(0, f.grd.Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub EditingTheNameCellRenamesTheFile()
        Dim f As frmMain = StartMain()
        Record(f, "OLDNAME", {120})
        Record(f, "OTHER", {120})
        f.grd.CurrentCell = f.grd.Item("name", 0)
        f.grd.BeginEdit(True)
        f.grd.EditingControl.Text = "NEWNAME"
        ' committed as Return does, then left
        f.grd.EndEdit()
        f.grd.CurrentCell = f.grd.Item("stroke", 1)
        Assert.Equal("NEWNAME", f.grd.Item("name", 0).Value)
        Assert.True(File.Exists(Saved("NEWNAME.shk")))
        Assert.False(File.Exists(Saved("OLDNAME.shk")))
        Assert.True(File.Exists(Saved("OTHER.shk")))
        f.Close()
    End Sub

    <Fact>
    Public Sub WithoutAutosaveNewAsksToSaveTheRecordedTest()
        SaveSetting("ShockAnalyzer", "main", "autosave", "0")
        Try
            Dim f As frmMain = StartMain()
            Record(f, "UNSAVED", {120})
            Assert.False(File.Exists(Saved("UNSAVED.shk")))
            Answer("Yes")
            f.mnNuevo.PerformClick()
            Assert.True(File.Exists(Saved("UNSAVED.shk")))
            Assert.Equal(0, f.grd.Rows.Count)
            f.Close()
        Finally
            SaveSetting("ShockAnalyzer", "main", "autosave", "1")
        End Try
    End Sub
End Class
