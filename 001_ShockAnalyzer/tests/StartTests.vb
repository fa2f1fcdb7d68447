''' <summary>Start-up of part 001.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartsWithCaptionsAndExitSavesSettings()
        ' the direction the user chose, clockwise
        SaveSetting("ShockAnalyzer21", "main", "direction", "1")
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

        SaveSetting("ShockAnalyzer21", "main", "commport", "5")
        f.mnSalir.PerformClick()
        Application.DoEvents()
        Assert.True(f.IsDisposed)
        ' kept, and saved back at exit
        Dim kept As String = GetSetting("ShockAnalyzer21", "main", "direction")
        SaveSetting("ShockAnalyzer21", "main", "direction", "-1")
        Assert.Equal(1, CInt(Val(kept)))
        ' SaveConfig wrote the port the program had open back over the one set meanwhile
        Assert.Equal(9, CInt(Val(GetSetting("ShockAnalyzer21", "main", "commport"))))
        Assert.Equal("140", GetSetting("ShockAnalyzer21", "columns", "name"))
    End Sub
End Class
