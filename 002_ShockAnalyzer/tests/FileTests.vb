''' <summary>Test files: record, save, new, open, save as, delete, remove, rename, folder, columns.</summary>
Public Class FileTests

    <Fact>
    Public Sub RecordedTestsReopenWithSameValuesAndCurves()
        Dim f As frmMain = StartMain()
        Record(f, "REOPEN", {120})
        Dim forces As String = f.grd.Item("Ften", 0).Value & "|" & f.grd.Item("Fcom", 0).Value
        Record(f, "REOPEN2", {60})
        Assert.True(File.Exists(Saved("REOPEN.shk")))
        Dim values As String = RowValues(f, 0) & RowValues(f, 1), curves As Byte() = Pixels(f)
        Assert.Contains("Vmax=35", values)

        f.cmdMenu_0.PerformClick()
        Assert.Equal(0, f.grd.Rows.Count)

        ' two at once, from the toolbar's Open (which calls the menu's)
        ChooseFile(Saved("REOPEN.shk"), Saved("REOPEN2.shk"))
        f.cmdMenu_1.PerformClick()
        Assert.Equal(2, f.grd.Rows.Count)
        Assert.Equal("REOPEN2", f.grd.Item("name", 1).Value)
        Assert.Equal(values, RowValues(f, 0) & RowValues(f, 1))
        Assert.Equal(curves, Pixels(f))
        ' each test keeps its own peak forces, and its name cell has the colour of its curves
        Assert.Equal(forces, f.grd.Item("Ften", 0).Value & "|" & f.grd.Item("Fcom", 0).Value)
        For i As Integer = 0 To 1
            Assert.Equal(ColorTranslator.FromOle(colores(i, 0)).ToArgb(), f.grd.Item("name", i).Style.BackColor.ToArgb())
        Next
        ' a test of 276 turns, more samples than a Short counts, is saved whole (3 channels of 4 bytes)
        maxLength = 280
        Record(f, "LONG", {120}, 276)
        maxLength = 50
        Assert.True(FileLen(Saved("LONG.shk")) > 3 * 4 * 276 * 119)
        ' a test of two speed steps, opened while the session holds two (as the Run dialog leaves
        ' its sequence), lists its own once
        Record(f, "STEPS2", {60, 120})
        multi_test = "3;3;"
        ChooseFile(Saved("STEPS2.shk"))
        f.cmdMenu_1.PerformClick()
        Dim steps As DataGridViewComboBoxCell = f.grd.Item("view_speed", f.grd.Rows.Count - 1)
        Assert.Equal({"All", "1 (3 t)", "2 (3 t)"}, steps.Items.Cast(Of String)())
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
            ' a test kept in its file below this one; this one renamed in its name cell and left by
            ' Return for the name cell below: its save leaves the other's file
            autosave = 1 : Record(f, "KEPT", {120}) : autosave = 0
            f.grd.CurrentCell = f.grd.Item("name", 0)
            f.grd.BeginEdit(True)
            f.grd.EditingControl.Text = "RENAMED"
            f.grd.EndEdit()
            f.grd.CurrentCell = f.grd.Item("name", 1)
            Answer("Yes")
            f.mnNuevo.PerformClick()
            Assert.True(File.Exists(Saved("RENAMED.shk")))
            Assert.True(File.Exists(Saved("KEPT.shk")))
            Assert.Equal(0, f.grd.Rows.Count)
            f.Close()
        Finally
            SaveSetting("ShockAnalyzer", "main", "autosave", "1")
        End Try
    End Sub

    <Fact>
    Public Sub ColumnChooserAndWidthsAreKeptForTheNextStart()
        Dim f As frmMain = StartMain()
        ' right click on a header opens the column chooser
        Priv(f.grd, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 100, 5, 0))
        Assert.True(f.popup2.Visible)
        Priv(f.popup2, "OnItemClicked", New ToolStripItemClickedEventArgs(f.popup2.Items("coment")))
        f.popup2.Close()
        Assert.False(f.grd.Columns("coment").Visible)
        f.grd.Columns("name").Width = 222
        f.Close()
        f = StartMain()
        Assert.False(f.grd.Columns("coment").Visible)
        Assert.Equal(222, f.grd.Columns("name").Width)
        f.grd.Columns("coment").Visible = True
        f.Close()
    End Sub

    <Fact>
    Public Sub DirectoryDialogChangesTheSaveFolder()
        Dim f As frmMain = StartMain()
        Directory.CreateDirectory(Saved("other"))
        ' the folder picked in the dialog (its folder tree fills itself in the background here)
        WhenDialog(Function(d)
                       For Each fi As Reflection.FieldInfo In d.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           If TypeOf fi.GetValue(d) Is FolderBrowserDialog Then DirectCast(fi.GetValue(d), FolderBrowserDialog).SelectedPath = Saved("other")
                       Next
                       d.AcceptButton.PerformClick()
                       Return True
                   End Function)
        f.cmdMenu_3.PerformClick()
        Assert.Equal(Saved("other"), CurDir())
        Assert.EndsWith(Saved("other"), f.Text)
        Record(f, "INOTHER", {120})
        Assert.True(File.Exists(Path.Combine(Saved("other"), "INOTHER.shk")))
        f.Close()
    End Sub

    <Fact>
    Public Sub FileOnTheCommandLineIsOpenedFromItsFolder()
        Dim f As frmMain = StartMain()
        Record(f, "CMDLINE", {120})
        f.Close()
        Dim dir As String = Path.Combine(DataFolder, "cmdline")
        Directory.CreateDirectory(dir)
        File.Copy(Saved("CMDLINE.shk"), Path.Combine(dir, "CMDLINE.shk"), True)
        Dim exe As String = GetType(frmMain).Assembly.Location
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & Path.Combine(dir, "CMDLINE.shk") & """") With {.UseShellExecute = False, .WorkingDirectory = DataFolder})
        Try
            ' the window takes the folder of the file it opened as its save folder
            Dim w As Process = Process.Start(New ProcessStartInfo("timeout", "30 xdotool search --sync --name ""V1.7.20  " & dir & "$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim found As String = w.StandardOutput.ReadToEnd()
            w.WaitForExit()
            Assert.NotEqual("", found.Trim())
        Finally
            p.Kill()
        End Try
    End Sub
End Class
