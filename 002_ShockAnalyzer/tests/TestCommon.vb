Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests of both parts share (this file is linked into part 001's tests): the part's data
''' folder for the tests, a copy of ../data made once (comms finds its ports in the folder the
''' program started in) with a save folder and a plain file COM9, and the waits on the program.
''' </summary>
Friend Module TestCommon
    Public ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly DataFolder As String = NewDataFolder()

    Private Function NewDataFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "shk" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "saved"))
        For Each f As String In Directory.GetFiles(Path.Combine(Repo, "data"))
            File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        File.WriteAllBytes(Path.Combine(dir, "COM9"), New Byte() {})
        Directory.SetCurrentDirectory(dir)
        Return dir
    End Function

    ''' <summary>Message i of the language file (its text after the ";").</summary>
    Public Function Lan(i As Integer) As String
        Dim line As String = File.ReadAllLines(Path.Combine(Repo, "data", "english.lan"))(i - 1)
        Return line.Substring(line.IndexOf(";"c) + 1)
    End Function

    ''' <summary>Runs action on the first open form of type T once it shows (see the other WhenShown).</summary>
    Public Function WhenShown(Of T As Form)(action As Action(Of T)) As Func(Of Boolean)
        Return WhenShown(GetType(T).Name, Sub(f) action(DirectCast(f, T)))
    End Function

    ''' <summary>
    ''' Runs action on the first visible form whose type is named typeName (Mono's "MessageBoxForm"
    ''' and "DialogForm" of the file dialogs, or a form of the program) once it shows, from a modal
    ''' loop too, then stops; returns a flag that is set when it ran. Not from inside part 002's port
    ''' reading's DoEvents (a loaded machine): that timer would not tick again while action waits,
    ''' so the next tick runs it.
    ''' </summary>
    Public Function WhenShown(typeName As String, action As Action(Of Form)) As Func(Of Boolean)
        Dim done As Boolean
        Dim tmr As New System.Windows.Forms.Timer()
        tmr.Interval = 50
        AddHandler tmr.Tick, Sub()
                                 If New StackTrace().GetFrames().Any(Function(s) s.GetMethod().Name = "tmrReadCommPort_Tick") Then Exit Sub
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

    ''' <summary>
    ''' Shows the main window as the program does: My.Forms.frmMain, which is also
    ''' frmMain.DefInstance (frmImpresora calls the first); the last one is disposed, so its port
    ''' timers stop with it, as with its process.
    ''' </summary>
    Public Function ShowMain() As frmMain
        ShockAnalyzer.My.MyProject.Forms.frmMain = Nothing
        frmMain.DefInstance = Nothing
        Dim f As frmMain = ShockAnalyzer.My.MyProject.Forms.frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Pixels of colour c in the image.</summary>
    Public Function CountColour(im As Image, c As Color) As Integer
        Dim bm As New Bitmap(im), n As Integer
        For x As Integer = 0 To bm.Width - 1
            For y As Integer = 0 To bm.Height - 1
                If bm.GetPixel(x, y).ToArgb() = c.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>Lets the program run (timers, port reading) until until() holds or seconds pass.</summary>
    Public Function Wait(until As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until until()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs print and waits (30 s at most) for n more files from the PDF printer (cups-pdf, into
    ''' PDF in the user's home); hands back the new files.
    ''' </summary>
    Public Function PrintedPdfs(print As Action, Optional n As Integer = 1) As FileInfo()
        Dim pdfs As New DirectoryInfo(Path.Combine(Run("sh", "-c ""getent passwd $(id -un) | cut -d: -f6""").Trim(), "PDF"))
        pdfs.Create()
        Dim before As String() = Array.ConvertAll(pdfs.GetFiles("*.pdf"), Function(x) x.Name)
        print()
        Dim limit As Date = Now.AddSeconds(30)
        Do While pdfs.GetFiles("*.pdf").Length < before.Length + n And Now < limit
            Thread.Sleep(200)
        Loop
        Thread.Sleep(1000)
        Return pdfs.GetFiles("*.pdf").Where(Function(x) Not before.Contains(x.Name)).ToArray()
    End Function

    ''' <summary>Calls a routine of o by name, a private or protected one too (a form's handler, a control's On...).</summary>
    Public Function Priv(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(o, args)
    End Function

    ''' <summary>Runs a command and hands back what it printed.</summary>
    Public Function Run(exe As String, args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim o As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return o
    End Function
End Module
