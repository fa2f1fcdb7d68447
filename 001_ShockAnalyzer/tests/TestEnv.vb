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
    ''' <summary>
    ''' Runs action on the first open form of type T once it shows (from a modal loop too), then
    ''' stops; returns a flag that is set when it ran.
    ''' </summary>
    Public Function WhenShown(Of T As Form)(action As Action(Of T)) As Func(Of Boolean)
        Dim done As Boolean
        Dim tmr As New System.Windows.Forms.Timer()
        tmr.Interval = 50
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If TypeOf f Is T AndAlso f.Visible Then
                                         tmr.Stop()
                                         done = True
                                         action(DirectCast(f, T))
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return Function() done
    End Function

    ''' <summary>Lets the program run (timers, the link) until until() holds or seconds pass.</summary>
    Public Function Wait(until As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until until()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            System.Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function
End Module
