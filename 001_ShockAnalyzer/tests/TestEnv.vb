<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Part 001's data folder for the tests: a copy of ../data made once, with a save folder, and the
''' port setting pointed at COM9 in it (a plain file).
''' </summary>
Friend Module TestEnv
    Public ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly DataFolder As String = NewDataFolder()

    Private Function NewDataFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "shk21" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "saved"))
        For Each f As String In Directory.GetFiles(Path.Combine(Repo, "data"))
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        File.WriteAllBytes(Path.Combine(dir, "COM9"), New Byte() {})
        Directory.SetCurrentDirectory(dir)
        Return dir
    End Function

    ''' <summary>Shows the main window as the program starts it (frmMain_Load) from the data folder.</summary>
    Public Function StartMain() As frmMain
        Directory.SetCurrentDirectory(DataFolder)
        SaveSetting("ShockAnalyzer21", "main", "path", Path.Combine(DataFolder, "saved"))
        SaveSetting("ShockAnalyzer21", "main", "commport", "9")
        frmMain.DefInstance = Nothing
        Dim f As frmMain = frmMain.DefInstance
        f.Show()
        Application.DoEvents()
        Return f
    End Function
End Module
