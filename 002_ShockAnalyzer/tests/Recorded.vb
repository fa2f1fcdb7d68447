Imports System.Reflection

''' <summary>
''' Tests made and handled through the program's own code: a run ended by its end-of-test routine
''' (FinalEnsayo, which saves it when autosave is on), and answers to its modal dialogs.
''' </summary>
Friend Module Recorded
    ' Closes the next message box (Mono's MessageBoxForm); returns its text. A box shown from a
    ' timer's Tick stops Mono's timers, so this looks from another thread, through host's queue.
    Public Function WhenBox(host As Control, Optional answer As DialogResult = DialogResult.None) As Func(Of String)
        Dim said As String = Nothing
        Dim look As New MethodInvoker(Sub()
                                          For Each b As Form In Application.OpenForms
                                              If said Is Nothing AndAlso b.Visible AndAlso b.GetType().Name = "MessageBoxForm" Then
                                                  said = CStr(b.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(b))
                                                  If answer = DialogResult.None Then b.Close() Else b.DialogResult = answer
                                                  Exit For
                                              End If
                                          Next
                                      End Sub)
        Dim t As New Threading.Thread(Sub()
                                          Do While said Is Nothing AndAlso Not host.IsDisposed
                                              Threading.Thread.Sleep(100)
                                              Try
                                                  host.BeginInvoke(look)
                                              Catch ex As InvalidOperationException ' the host closed while this slept
                                                  Exit Do
                                              End Try
                                          Loop
                                      End Sub) With {.IsBackground = True}
        t.Start()
        Return Function() said
    End Function

    ''' <summary>
    ''' Records a test as a run fills it: one sample per tooth (the wheel's gap tooth takes two
    ''' periods) at each crank speed in rpm for loops turns, force 0.5 Kg per mm/s of shock speed
    ''' plus a spring, temperature rising 1 degree a turn; then ends the run (after its first
    ''' samples only, when given).
    ''' </summary>
    Public Sub Record(f As frmMain, name As String, rpm() As Integer, Optional loops As Integer = 3, Optional samples As Integer = Integer.MaxValue)
        test_stroke = 50 : test_angle = 0 : test_conrod = gear_conrod : test_teeth = gear_teeth
        test_direction = direction
        multi_test = If(rpm.Length > 1, String.Join(";", Array.ConvertAll(rpm, Function(r) CStr(loops))), "")
        Priv(f, "añadirEnsayo", name)
        Dim teeth As Integer = gear_teeth, n As Integer = 0, p As Double
        inc_ang = 2 * Math.PI / teeth
        For Each r As Integer In rpm
            Dim T As Double = 60.0 / r / teeth
            For turn As Integer = 1 To loops
                For k As Integer = 0 To teeth - 2
                    Dim a As Double = AnguloInicial() + k * inc_ang
                    Dim v As Double = (CalcularPosicion(a - inc_ang / 2, p) - CalcularPosicion(a + inc_ang / 2, p)) / T
                    CalcularPosicion(a, p)
                    canal(n, 0) = CSng(If(k = 0, 2 * T, T))
                    canal(n, 1) = CSng(0.5 * v + 0.2 * p + 3)
                    canal(n, 2) = 30 + n \ teeth
                    n += 1
                Next
            Next
        Next
        contador = Math.Min(n, samples)
        Priv(f, "FinalEnsayo")
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs action on the first visible form other than the main window (a dialog) that it
    ''' takes (returns True for).
    ''' </summary>
    Public Sub WhenDialog(action As Func(Of Form, Boolean))
        Dim tmr As New System.Windows.Forms.Timer()
        tmr.Interval = 50
        AddHandler tmr.Tick, Sub()
                                 For Each d As Form In Application.OpenForms
                                     If Not TypeOf d Is frmMain AndAlso d.Visible AndAlso action(d) Then
                                         tmr.Stop()
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Clicks the button with this text on the next dialog that has one (a message box).</summary>
    Public Sub Answer(button As String)
        WhenDialog(Function(d)
                       For Each b As Button In Buttons(d)
                           If b.Text = button Then b.PerformClick() : Return True
                       Next
                       Return False
                   End Function)
    End Sub

    ''' <summary>
    ''' Types a path in the file name box of the next file dialog and accepts it; for several files
    ''' it goes to their folder first and then types their names in quotes.
    ''' </summary>
    Public Sub ChooseFile(ParamArray paths() As String)
        WhenDialog(Function(d)
                       If d.GetType().Name <> "DialogForm" Then Return False
                       Dim box As Control = Nothing
                       For Each c As Control In d.Controls
                           If TypeOf c Is ComboBox AndAlso DirectCast(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then box = c
                       Next
                       If paths.Length > 1 Then
                           box.Text = Path.GetDirectoryName(paths(0))
                           d.AcceptButton.PerformClick()
                           box.Text = """" & String.Join(""" """, Array.ConvertAll(paths, AddressOf Path.GetFileName)) & """"
                       Else
                           box.Text = paths(0)
                       End If
                       d.AcceptButton.PerformClick()
                       Return True
                   End Function)
    End Sub

    Private Function Buttons(c As Control) As Collections.Generic.List(Of Button)
        Dim l As New Collections.Generic.List(Of Button)
        For Each x As Control In c.Controls
            If TypeOf x Is Button Then l.Add(DirectCast(x, Button))
            l.AddRange(Buttons(x))
        Next
        Return l
    End Function

    ''' <summary>The main window's curves as drawn now (pixels of its picture).</summary>
    Public Function Pixels(f As frmMain) As Byte()
        Using ms As New MemoryStream()
            f.curva.Image.Save(ms, Imaging.ImageFormat.Bmp)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>Values of a grid row, by column name.</summary>
    Public Function RowValues(f As frmMain, row As Integer) As String
        Dim s As String = ""
        For Each c As DataGridViewColumn In f.grd.Columns
            s &= c.Name & "=" & CStr(f.grd.Rows(row).Cells(c.Index).Value) & vbLf
        Next
        Return s
    End Function

    Public Function Saved(name As String) As String
        Return Path.Combine(DataFolder, "saved", name)
    End Function
End Module
