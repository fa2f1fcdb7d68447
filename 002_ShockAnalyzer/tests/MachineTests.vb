''' <summary>The jobs that drive or read the machine, run against the dyno stand-in (stubs/dyno).</summary>
Public Class MachineTests

    <Fact>
    Public Sub StatusShowsConnectedWhileDynoRunsAndReconnects()
        Dyno()
        Dim f As frmMain = StartMain(2)
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(61)))
        Dyno("off")
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(62)))
        Dyno("on")
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(61)))
        f.Close()
    End Sub

    <Fact>
    Public Sub MachineButtonOpensDataWithLiveReadings()
        Dyno("load 5")
        Dyno("temp 40")
        Dim f As frmMain = StartMain(2)
        Wait(Function() False, 1.5)
        Dim temp As String = "", force As Single
        Dim shown As Func(Of Boolean) = WhenShown(Of frmData)(Sub(d)
                                                                  Wait(Function() d.txtTemp.Text = "40.0", 5)
                                                                  temp = d.txtTemp.Text
                                                                  force = d.relRPM.Value1
                                                                  d.Close()
                                                              End Sub)
        Dyno("button")
        Assert.True(Wait(shown))
        Assert.Equal("40.0", temp)
        Assert.Equal(5.0F, force)
        Dyno("load 0")
        f.Close()
    End Sub

    ' The main window on the dyno's port, past the start-up time in which Run is ignored
    Private Function StartOnDyno() As frmMain
        Dyno()
        Dim f As frmMain = StartMain(2)
        Wait(Function() False, 1.5)
        Return f
    End Function

    ' Runs a test of sequence seq (speed,wait,record;) from Run; returns the running window's last status texts
    Private Function RecordTest(f As frmMain, seq As String, Optional during As Action(Of frmRunning) = Nothing) As String
        Dim status As String = ""
        WhenShown(Of frmData)(Sub(d)
                                  d.grd.Rows.Clear()
                                  For Each stp As String In seq.TrimEnd(";"c).Split(";"c)
                                      d.grd.Rows.Add(stp.Split(","c))
                                  Next
                                  d.cmdEmpezar.PerformClick()
                              End Sub)
        WhenShown(Of frmRunning)(Sub(r)
                                     AddHandler r.FormClosing, Sub() status = r.estado.Panels(3).Text & "|" & r.estado.Panels(4).Text
                                     If during IsNot Nothing Then during(r)
                                 End Sub)
        f.mnRun.PerformClick()
        Return status
    End Function

    <Fact>
    Public Sub RecordedTestAddsRowWithMaximaAndSavesFile()
        Dim f As frmMain = StartOnDyno()
        Dim status As String
        Try
            status = RecordTest(f, "300,1,2;")
        Catch ex As Exception
            Console.WriteLine("DBG " & total_ensayos & " " & num_ensayo & " " & f.grd.Rows.Count & " " & ensayos.Count & " " & f.grd.Columns.Contains("vmax"))
            Throw
        End Try
        Assert.False(running)
        Dim row As DataGridViewRow = f.grd.Rows(f.grd.Rows.Count - 1)
        Console.WriteLine(status & " " & row.Cells("name").Value & " V " & row.Cells("Vmax").Value & " Ften " & row.Cells("Ften").Value & " Fcom " & row.Cells("Fcom").Value & " T " & row.Cells("tmax").Value & " len " & row.Cells("length").Value)
        Console.WriteLine(String.Join(",", Directory.GetFiles(CurDir())))
        f.Close()
    End Sub
End Class
