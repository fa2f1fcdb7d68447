''' <summary>
''' Part 001's main window on the tests' data folder (TestCommon), with the port setting pointed at
''' COM9 in it (a plain file); Mono's modal dialogs, driven from a timer while they show.
''' </summary>
Friend Module TestEnv
    ''' <summary>Shows the main window as the program starts it (frmMain_Load) from the data folder.</summary>
    Public Function StartMain() As frmMain
        Directory.SetCurrentDirectory(DataFolder)
        SaveSetting("ShockAnalyzer21", "main", "path", Path.Combine(DataFolder, "saved"))
        SaveSetting("ShockAnalyzer21", "main", "commport", "9")
        Return ShowMain()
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
