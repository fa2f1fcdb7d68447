Public Class PrintTests
    ' Mono starts modulo (and its port, in the current folder) when it compiles a test that uses it.
    Public Sub New()
        Directory.SetCurrentDirectory(DataFolder)
    End Sub

    <Fact>
    Public Sub PreviewHasOnePagePerVisibleTest()
        Dim f As frmMain = ShowTests(MakeTest("A", 0.5, 3, 2), MakeTest("B", 0.3, 3, 2), MakeTest("C", 0.2, 3, 2))
        f.grd.Item("view", 1).Value = False
        report_type = 1
        ' The preview, as mnPreview opens it; activation gives the preview its document
        Dim fg As New frmImpresora
        fg.Show()
        Priv(fg, "OnActivated", EventArgs.Empty)
        Assert.Same(fg.doc, fg.ppv.Document)
        Dim zoom As Double = fg.ppv.Zoom
        fg.cmdZoomMas.PerformClick()
        Assert.Equal(zoom * 1.5, fg.ppv.Zoom, 3)
        ' The pages the preview shows: A, then C, curves in the darker print colours
        Dim pc As New Printing.PreviewPrintController()
        fg.doc.PrintController = pc
        fg.doc.Print()
        Dim pages() As Printing.PreviewPageInfo = pc.GetPreviewPageInfo()
        Assert.Equal(2, pages.Length)
        Dim a As Color = ColorTranslator.FromOle(Int(colores(0, 0) / 2) And 8355711)
        Dim c As Color = ColorTranslator.FromOle(Int(colores(2, 0) / 2) And 8355711)
        Assert.True(CountColour(pages(0).Image, a) > 0 And CountColour(pages(0).Image, c) = 0)
        Assert.True(CountColour(pages(1).Image, c) > 0 And CountColour(pages(1).Image, a) = 0)
        Assert.False(imprimiendo)
        ' Landscape: the orientation flips and the form closes to be reopened
        Dim landscape As Short = apaisado
        fg.cmdLandscape.PerformClick()
        Assert.True(fg.reloadme)
        Assert.Equal(1 - landscape, CInt(apaisado))
        Assert.False(fg.Visible)
        apaisado = landscape
    End Sub
    ''' <summary>Jobs the PDF printer queue has had.</summary>
    Private Shared Function Jobs() As Integer
        Dim p As New Process()
        p.StartInfo.FileName = "lpstat" : p.StartInfo.Arguments = "-W all -o PDF"
        p.StartInfo.UseShellExecute = False : p.StartInfo.RedirectStandardOutput = True
        p.Start()
        Dim s As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit(5000)
        Return s.Split(New Char() {vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    <Fact>
    Public Sub PrintGoesToThePdfQueue()
        Dim f As frmMain = ShowTests(MakeTest("A", 0.5, 3, 2))
        Dim before As Integer = Jobs()
        f.mnImprimir.PerformClick()
        ' and from the preview: its print button, then OK in the print dialog
        Dim fg As New frmImpresora
        fg.Show()
        Priv(fg, "OnActivated", EventArgs.Empty)
        Application.DoEvents()
        WhenShown("DialogForm", Sub(d) d.AcceptButton.PerformClick())
        fg.cmdImprimir.PerformClick()
        fg.Close()
        Dim limit As Date = Now.AddSeconds(10)
        Do While Jobs() < before + 2 AndAlso Now < limit
            Threading.Thread.Sleep(200)
        Loop
        Assert.Equal(before + 2, Jobs())
    End Sub
End Class
