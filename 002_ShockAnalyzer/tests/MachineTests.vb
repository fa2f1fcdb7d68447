''' <summary>The jobs that drive or read the machine, run against the dyno stand-in (stubs/dyno).</summary>
Public Class MachineTests

    <Fact>
    Public Sub StatusShowsConnectedWhileDynoRunsAndReconnects()
        Dyno()
        Dim f As frmMain = StartMain(2)
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(61)))
        Dyno("quit")
        Assert.True(Wait(Function() f.estado.Panels(3).Text = msg(62)))
        Dyno()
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
End Class
