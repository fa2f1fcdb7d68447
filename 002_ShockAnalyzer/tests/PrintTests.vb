''' <summary>Print preview and print (frmImpresora) of the tests shown.</summary>
Public Class PrintTests

    ''' <summary>Opens the preview from the toolbar and counts the report pages it draws.</summary>
    Private Shared Function Preview(f As frmMain, Optional more As Action(Of frmImpresora) = Nothing) As Collections.Generic.List(Of Printing.PageSettings)
        Dim pages As New Collections.Generic.List(Of Printing.PageSettings)
        WhenShown(Of frmImpresora)(Sub(d)
                                       AddHandler d.doc.PrintPage, Sub(o, e) pages.Add(e.PageSettings)
                                       ' as the window manager activates it (Xvfb runs none)
                                       Priv(d, "OnActivated", EventArgs.Empty)
                                       For i As Integer = 1 To 20 : Application.DoEvents() : Next
                                       If more IsNot Nothing Then more(d)
                                       d.Close()
                                   End Sub)
        f.cmdMenu_5.PerformClick()
        Return pages
    End Function

    <Fact>
    Public Sub PreviewShowsAReportPagePerTestWithZoomAndPageButtons()
        Dim f As frmMain = StartMain()
        Record(f, "PRV1", {120})
        Record(f, "PRV2", {60})
        Dim zoomText As String = "", startPage As Integer
        Dim pages = Preview(f, Sub(d)
                                   d.cmdNext.PerformClick()
                                   startPage = d.ppv.StartPage
                                   d.cmdZoomMas.PerformClick()
                                   zoomText = d.lblZoom.Text
                               End Sub)
        Assert.Equal(2, pages.Count)
        Assert.Equal(1, startPage)
        Assert.Equal("180.0%", zoomText)
        f.Close()
    End Sub

    <Fact>
    Public Sub ScreenshotReportIsOnePageInLandscape()
        Dim f As frmMain = StartMain()
        Record(f, "SCR1", {120})
        Record(f, "SCR2", {60})
        report_type = 0 : tabla = 1 : apaisado = 1
        Dim pages = Preview(f)
        report_type = 1 : tabla = 0
        Assert.Equal(1, pages.Count)
        Assert.True(pages(0).Landscape)
        ' printed, a name too wide for its column takes two lines and the next row starts below
        ' them; a test's forces at two speeds, which fit, stay on one line
        Record(f, "SCR3 HAS A NAME THAT IS MUCH TOO WIDE FOR THE NAME COLUMN OF THE PRINTED TABLE", {120, 60})
        Record(f, "SCR4", {120})
        Dim ften As String() = Split(f.grd.Rows(2).Cells("Ften").Value, " ")
        report_type = 0
        Dim printed As FileInfo() = PrintedPdfs(Sub() f.cmdMenu_6.PerformClick())
        report_type = 1
        f.Close()
        ' each printed word and its top, in the page's units (a row is 14)
        Dim words As New List(Of KeyValuePair(Of String, Double))
        For Each pdf As FileInfo In printed
            For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(Run("pdftotext", "-bbox """ & pdf.FullName & """ -"), "yMin=""([\d.]+)""[^>]*>([^<]*)</word>")
                words.Add(New KeyValuePair(Of String, Double)(m.Groups(2).Value, Val(m.Groups(1).Value)))
            Next
        Next
        Dim top As Func(Of String, Double) = Function(w) words.First(Function(x) x.Key = w).Value
        Assert.Equal(28.0, Math.Round(top("SCR4") - top("SCR3")))
        Assert.Equal(2, ften.Length)
        For Each w As String In ften
            Assert.True(words.Any(Function(x) x.Key = w AndAlso Math.Abs(x.Value - top("SCR3")) < 1))
        Next
    End Sub

    <Fact>
    Public Sub PrintSendsTheReportPagesToThePrinter()
        Dim f As frmMain = StartMain()
        Record(f, "PRN1", {120})
        Record(f, "PRN2", {60})
        Dim shown As Integer
        Dim printed As FileInfo() = PrintedPdfs(Sub()
                                                    f.cmdMenu_6.PerformClick()
                                                    ' the main graph shows the first test's curves again
                                                    shown = CountColour(f.curva.Image, ColorTranslator.FromOle(colores(0, 0)))
                                                    ' and from the preview: its print button, then OK in the print dialog
                                                    Preview(f, Sub(d)
                                                                   WhenDialog(Function(p)
                                                                                  If p.GetType().Name <> "DialogForm" Then Return False
                                                                                  p.AcceptButton.PerformClick()
                                                                                  Return True
                                                                              End Function)
                                                                   d.cmdImprimir.PerformClick()
                                                               End Sub)
                                                    f.Close()
                                                End Sub, 2)
        ' the report's bitmaps and what drew on them are finalized together
        GC.Collect() : GC.WaitForPendingFinalizers()
        Assert.True(shown > 1000)
        Assert.Equal(2, printed.Length)
        For Each pdf As FileInfo In printed
            Assert.Matches("Pages: +2\n", Run("pdfinfo", """" & pdf.FullName & """"))
        Next
    End Sub
End Class
