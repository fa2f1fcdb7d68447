''' <summary>Start-up of part 001.</summary>
Public Class StartTests

    Private Shared Function Lan(i As Integer) As String
        Dim line As String = File.ReadAllLines(Path.Combine(Repo, "data", "english.lan"))(i - 1)
        Return line.Substring(line.IndexOf(";"c) + 1)
    End Function

    <Fact>
    Public Sub StartsWithCaptionsAndExitSavesSettings()
        Dim f As frmMain = StartMain()
        Assert.True(f.Visible)
        Assert.Equal(Lan(22), f.mnArchivo.Text)
        Assert.Equal(Lan(30), f.mnSalir.Text)
        Assert.Equal(Lan(226), f.mnExportAllExcel.Text)
        Assert.Equal(0, f.grd.Columns("view").Index)
        Assert.Equal(Lan(14), f.grd.Columns("name").HeaderText)
        Assert.True(f.grd.Columns.Contains("filename"))
        Assert.True(com.IsOpen)
        Assert.True(f.tmrReadCommData.Enabled)
        ' tmrRun shows the link state in the status bar: open port, but no data from the machine
        Dim limit As Date = Now.AddSeconds(3)
        Do While f.estado.Panels(3).Text <> Lan(62) AndAlso Now < limit
            Application.DoEvents()
        Loop
        Assert.Equal(Lan(62), f.estado.Panels(3).Text)
        Assert.NotNull(f.estado.Panels(3).Icon)
        Assert.Same(f.estado.Panels(5).Icon, f.estado.Panels(3).Icon)

        SaveSetting("ShockAnalyzer21", "main", "commport", "5")
        f.mnSalir.PerformClick()
        Application.DoEvents()
        Assert.True(f.IsDisposed)
        ' SaveConfig wrote the port the program had open back over the one set meanwhile
        Assert.Equal(9, CInt(Val(GetSetting("ShockAnalyzer21", "main", "commport"))))
        Assert.Equal("140", GetSetting("ShockAnalyzer21", "columns", "name"))
    End Sub
End Class
