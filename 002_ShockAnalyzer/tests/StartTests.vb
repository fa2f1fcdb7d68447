''' <summary>Start-up of part 002 and the small dialogs its main window opens.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartsWithCaptionsAndExitSavesSettings()
        ' the direction the user chose, clockwise
        SaveSetting("ShockAnalyzer", "main", "direction", "1")
        ' StartMain saves the port setting as 9 and the data path, and gives a new port object,
        ' before it shows the window, so the direction saved just above is what the form reads at
        ' load.
        Dim f As frmMain = StartMain()
        Assert.True(f.Visible)
        Assert.Equal(Lan(22), f.mnArchivo.Text)
        Assert.Equal(Lan(30), f.mnSalir.Text)
        Assert.True(f.grd.Columns.Count > 5)
        ' This is changed only after the window has loaded. The check at the end expects 9 again,
        ' so exit has to write back the port the running program holds, not leave this value.
        SaveSetting("ShockAnalyzer", "main", "commport", "5")
        f.mnSalir.PerformClick()
        ' DoEvents lets the close started by the menu click finish before IsDisposed is checked.
        Application.DoEvents()
        Assert.True(f.IsDisposed)
        ' kept, and saved back at exit
        Dim kept As String = GetSetting("ShockAnalyzer", "main", "direction")
        ' The setting is read before it is overwritten with -1, so the check below tests what exit
        ' wrote, while later tests start from -1.
        SaveSetting("ShockAnalyzer", "main", "direction", "-1")
        Assert.Equal(1, CInt(Val(kept)))
        ' GuardarINI wrote the port the program had open back over the one set meanwhile
        Assert.Equal(9, CInt(Val(GetSetting("ShockAnalyzer", "main", "commport"))))
    End Sub

    <Fact>
    Public Sub AboutShowsVersion()
        Dim f As frmMain = StartMain()
        Dim shown As String = ""
        ' The watcher is set before the click because the assertions right after the click expect
        ' the dialog's labels to have been read and the dialog closed.
        WhenShown(Of frmAcerca)(Sub(a)
                                    shown = a.lblNombre.Text & " " & a.lblVersion.Text
                                    a.Close()
                                End Sub)
        f.mnAcerca.PerformClick()
        Assert.Contains("ShockAnalyzer", shown)
        Assert.Contains(modulo.version_software, shown)
        f.Close()
    End Sub

    <Fact>
    Public Sub CommentsCellOpensEditorAndKeepsLinesWithBars()
        Dim f As frmMain = StartMain()
        Record(f, "COMMENTS", {120})
        Dim r As Integer = 0
        Dim c As Integer = f.grd.Columns("coment").Index
        f.grd.Rows(r).Cells(c).Value = "first|second"
        Dim seen As String = ""
        ' OnCellClick is protected, so it is called by name through Priv with this cell's column
        ' and row, as a click on it would raise it.
        Dim click As Action = Sub() Priv(f.grd, "OnCellClick", New DataGridViewCellEventArgs(c, r))
        WhenShown(Of frmComments)(Sub(d)
                                      seen = d.txtComments.Text
                                      d.cmdCancelar.PerformClick()
                                  End Sub)
        ' Cancel in the dialog leaves the cell as it was, so only the text shown in the dialog is
        ' checked here.
        click()
        Assert.Equal("first" & vbLf & "second", seen)
        ' clicked again, the cell is the current one: the grid starts its own edit of it, which
        ' ends on the next click
        f.grd.CurrentCell = f.grd.Rows(r).Cells(c)
        f.grd.BeginEdit(False)
        WhenShown(Of frmComments)(Sub(d)
                                      d.txtComments.Text = "one" & vbLf & "two"
                                      d.cmdAceptar.PerformClick()
                                  End Sub)
        click()
        f.grd.EndEdit()
        Assert.Equal("one|two", f.grd.Rows(r).Cells(c).Value)
        ' and saved (autosave) as an edit is
        Assert.Contains("comments=one|two" & vbNewLine, File.ReadAllText(Saved("COMMENTS.shk")))
        f.grd.Rows.Clear()
        f.Close()
    End Sub

    <Fact>
    Public Sub LoginChangesUserLevelOnlyWithItsPassword()
        SaveSetting("ShockAnalyzer", "admin", "password_enabled", "1")
        SaveSetting("ShockAnalyzer", "admin", "password2", "secret")
        ' GetSetting gives "" for a missing key, and DeleteSetting raises on one, so the key is
        ' deleted only when present; this leaves level 1 without a password.
        If GetSetting("ShockAnalyzer", "admin", "password1") <> "" Then DeleteSetting("ShockAnalyzer", "admin", "password1")
        Try
            Dim f As frmMain = StartMain()
            ' With passwords enabled the program starts at level 0, with configuration disabled
            ' and the status panel showing message 176.
            Assert.Equal(0, CInt(modulo.user))
            Assert.False(f.mnConfiguracion.Enabled)
            Assert.Equal(Lan(176), f.estado.Panels(1).Text)

            ' a wrong password, and a level whose password was never set, are refused
            Dim refused As New List(Of String)
            Dim levelThen As Integer = -1
            WhenShown(Of frmLogin)(Sub(d)
                                       ' Level 2 with the wrong password, then level 1 with an
                                       ' empty one, are both expected to give "Wrong password".
                                       For Each t As String() In {New String() {"2", "guess"}, New String() {"1", ""}}
                                           d.cmbUser.SelectedIndex = CInt(t(0))
                                           d.txtPassword.Text = t(1)
                                           Dim box As Func(Of String) = WhenBox(d)
                                           d.cmdAceptar.PerformClick()
                                           refused.Add(box())
                                       Next
                                       ' This is taken after both refusals, so it shows that
                                       ' neither one raised the level from 0.
                                       levelThen = modulo.user
                                       d.cmbUser.SelectedIndex = 2
                                       d.txtPassword.Text = "secret"
                                       d.cmdAceptar.PerformClick()
                                   End Sub)
            f.cmdUsers.PerformClick()
            Assert.Equal({"Wrong password", "Wrong password"}, refused)
            Assert.Equal(0, levelThen)
            Assert.Equal(2, CInt(modulo.user))
            Assert.True(f.mnConfiguracion.Enabled)
            Assert.Equal(Lan(178), f.estado.Panels(1).Text)
            f.Close()
        Finally
            ' The Finally turns passwords off even when an assertion fails, so the next test's
            ' StartMain does not begin at a locked level.
            SaveSetting("ShockAnalyzer", "admin", "password_enabled", "0")
        End Try
    End Sub
End Class
