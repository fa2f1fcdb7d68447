Imports System.Threading

''' <summary>
''' Part 002's main window on the tests' data folder (TestCommon), with the port setting pointed at
''' COM9 in it (a plain file) unless a test starts the dyno.
''' </summary>
Friend Module TestEnv
    ''' <summary>Shows the main window as the program starts it (frmMain_Load) from the data folder.</summary>
    Public Function StartMain(Optional port As Integer = 9) As frmMain
        Directory.SetCurrentDirectory(DataFolder)
        SaveSetting("ShockAnalyzer", "main", "path", Path.Combine(DataFolder, "saved"))
        SaveSetting("ShockAnalyzer", "main", "commport", CStr(port))
        ' a new port object finds its ports in the data folder, as when the program starts there
        com.Close()
        com = New comms
        ' and no tests yet, as in a new process
        ensayos.Clear() : total_ensayos = 0
        Return ShowMain()
    End Function

    Private socat, dynoProc As Process
    Private holder As FileStream
    Public ReadOnly DynoSaid As New List(Of String)

    ''' <summary>
    ''' Starts the dyno stand-in on COM2 of the data folder (with socat, once) when it is not
    ''' running, then gives it a control line ("load 10", "button", "bad 6", "off" ...).
    ''' </summary>
    Public Sub Dyno(Optional command As String = "state")
        If socat Is Nothing OrElse socat.HasExited Then
            socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=COM2,ignoreeof pty,raw,echo=0,link=dyno,ignoreeof") With {.UseShellExecute = False, .WorkingDirectory = DataFolder})
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not socat.HasExited Then socat.Kill()
            While Not File.Exists(Path.Combine(DataFolder, "dyno")) : Thread.Sleep(50) : End While
            ' kept open (never read) so that socat goes on after the program closes its port
            holder = New FileStream(Path.Combine(DataFolder, "COM2"), FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
        End If
        If dynoProc Is Nothing OrElse dynoProc.HasExited Then
            Dim exe As String = Path.Combine(Repo, "..", "stubs", "dyno", "bin", "Debug", "net48", "dyno.exe")
            dynoProc = Process.Start(New ProcessStartInfo("mono", """" & exe & """ dyno") With {.UseShellExecute = False, .WorkingDirectory = DataFolder, .RedirectStandardInput = True, .RedirectStandardOutput = True})
            AddHandler dynoProc.OutputDataReceived, Sub(s, e)
                                                        If e.Data IsNot Nothing Then SyncLock DynoSaid : DynoSaid.Add(e.Data) : End SyncLock
                                                    End Sub
            dynoProc.BeginOutputReadLine()
        End If
        dynoProc.StandardInput.WriteLine(command)
    End Sub

End Module
