<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Part 001's data folder for the tests: a copy of ../data made once, with a save folder, and the
''' port setting pointed at COM9 in it (a plain file).
''' </summary>
Friend Module TestEnv
    Public ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly DataFolder As String = NewDataFolder()

    ''' <summary>Message i of the language file (its text after the ";").</summary>
    Public Function Lan(i As Integer) As String
        Dim line As String = File.ReadAllLines(Path.Combine(Repo, "data", "english.lan"))(i - 1)
        Return line.Substring(line.IndexOf(";"c) + 1)
    End Function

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
        ' The program runs My.Forms.frmMain, which is also frmMain.DefInstance.
        ShockAnalyzer.My.MyProject.Forms.frmMain = Nothing
        frmMain.DefInstance = Nothing
        Dim f As frmMain = ShockAnalyzer.My.MyProject.Forms.frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function
    ''' <summary>Runs action on the first open form of type T once it shows (see the other WhenShown).</summary>
    Public Function WhenShown(Of T As Form)(action As Action(Of T)) As Func(Of Boolean)
        Return WhenShown(GetType(T).Name, Sub(f) action(DirectCast(f, T)))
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

    ' Mono's modal dialogs, driven from a timer while they show.

    ''' <summary>
    ''' Runs action on the first visible form whose type is named typeName (Mono's "MessageBoxForm"
    ''' and "DialogForm" of the file dialogs, or a form of the program) once it shows, from a modal
    ''' loop too, then stops; returns a flag that is set when it ran.
    ''' </summary>
    Public Function WhenShown(typeName As String, action As Action(Of Form)) As Func(Of Boolean)
        Dim done As Boolean
        Dim tmr As New System.Windows.Forms.Timer()
        tmr.Interval = 50
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If f.GetType().Name = typeName AndAlso f.Visible Then
                                         tmr.Stop()
                                         done = True
                                         action(f)
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return Function() done
    End Function

    ''' <summary>Presses the message box's button with this text and hands back its message.</summary>
    Public Function Answer(button As String) As Func(Of String)
        Dim text As String = Nothing
        WhenShown("MessageBoxForm", Sub(f)
                                        text = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                        Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = button).PerformClick()
                                    End Sub)
        Return Function() text
    End Function

    ''' <summary>Types path as the file name in the file dialog that shows next and accepts it.</summary>
    Public Sub ChooseFile(path As String)
        WhenShown("DialogForm", Sub(f)
                                    Find(Of ComboBox)(f, Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                    Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save").PerformClick()
                                End Sub)
    End Sub

    Private watchdog As System.Windows.Forms.Timer

    ''' <summary>
    ''' From now on closes any modal window left open for 10 s, so that a test meeting a dialog it
    ''' does not expect fails instead of waiting for ever.
    ''' </summary>
    Public Sub CloseForgottenDialogs()
        If watchdog IsNot Nothing Then Exit Sub
        Dim seen As New System.Collections.Generic.Dictionary(Of Form, Date)
        watchdog = New System.Windows.Forms.Timer()
        watchdog.Interval = 1000
        AddHandler watchdog.Tick, Sub()
                                      For Each f As Form In Application.OpenForms
                                          If Not f.Modal OrElse Not f.Visible Then Continue For
                                          If Not seen.ContainsKey(f) Then seen(f) = Now
                                          If Now > seen(f).AddSeconds(10) Then f.Close() : Exit For
                                      Next
                                  End Sub
        watchdog.Start()
    End Sub

    Public Function Find(Of T As Control)(parent As Control, test As Func(Of T, Boolean)) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso test(DirectCast(c, T)) Then Return DirectCast(c, T)
            Dim found As T = Find(Of T)(c, test)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Module
