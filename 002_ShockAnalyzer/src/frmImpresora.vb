' Renders the main form's results grid as printed pages and shows them in a print preview, with
' zoom, page stepping and a print button. The print document raises BeginPrint, which resets the
' page counter, and then PrintPage once per page. Each page stores its Graphics in gr and draws
' one of two layouts: a single screenshot page with a values table and one chart, or the detail
' report with one grid row per page and two charts. The table routines advance currentY and the
' report routines draw their charts below it, so a table must be drawn before its chart on the
' same page. The main form draws each chart into a bitmap after the shared mode flags are
' switched, and PrintPage restores those flags afterwards.
#Region "Imports directives"
Imports System.Drawing.Printing
#End Region


Partial Friend Class frmImpresora
    Inherits System.Windows.Forms.Form
#Region " Declarations "
    ''' <summary>
    ''' Vertical position, in page units, where both reports start their tables. The screenshot
    ''' table's vertical separators start at 85, one unit below the header row that spans 70 to 84.
    ''' </summary>
    Const POS_TABLAS As Integer = 70
    ''' <summary>
    ''' Height of one text row. print_multiline raises a row to twice this when it wraps.
    ''' </summary>
    Const INC_Y As Integer = 14

    ''' <summary>
    ''' Left edge of the page content, set per page to 3% of the printable width.
    ''' </summary>
    Dim LeftCol1 As Integer
    ''' <summary>
    ''' Set per report: half the width in the screenshot layout, and the right edge of the content
    ''' in the detail layout.
    ''' </summary>
    Dim LeftCol2 As Integer
    ''' <summary>
    ''' One-based number of the page being rendered. BeginPrint sets it to 1 and PrintPage
    ''' increments it after each page, and the detail report prints grid row page - 1.
    ''' </summary>
    Dim page As Integer
    Dim antx As Single
    Dim anty As Single
    ''' <summary>
    ''' Graphics of the page currently being printed, set at the start of PrintPage. The drawing
    ''' helpers and print_multiline measure and draw through it, so they can only run from inside
    ''' PrintPage.
    ''' </summary>
    Dim gr As System.Drawing.Graphics
    ''' <summary>
    ''' Running vertical position shared by the helpers: each table routine resets it and leaves it
    ''' below what it drew, and the report routines continue from there.
    ''' </summary>
    Dim currentY As Integer

    Dim picTMP As Bitmap  'variable para la imagen del gr?fico

    ''' <summary>
    ''' True when the last mouse button pressed on the preview was the right one; a double-click
    ''' then zooms out instead of in.
    ''' </summary>
    Dim derecho As Boolean
    ''' <summary>
    ''' Page size for the current orientation, taken from the paper size in hundredths of an inch
    ''' and swapped in landscape.
    ''' </summary>
    Dim PrinterHeight As Integer
    Dim PrinterWidth As Integer
#End Region

#Region "Windows Form Designer generated code "
	' Hay que hacer las inicializaciones en el evento INITIALIZE del form, nunca dentro
	'de la declaracion de las variables porque sino se realizan s?lo la primera vez que
	' se crea el objeto. Si cerramos el form y despues lo volvemos a abrir, se crea una
	' nueva instancia del objeto pero las variables se quedan como estaban
	Public Sub New()
		MyBase.New()
		'Llamada necesaria al dise?ador.
		InitializeComponent()
		'A?adir cualquier inicializaci?n despu?s de la llamada InitializeComponent()
	End Sub
#End Region

#Region " Form_Load "
    Private Sub frmImpresora_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The landscape toggle is hidden, so cmdLandscape_Click cannot be reached from its button
        ' while it stays hidden.
        cmdLandscape.Visible = False
        CambiarIdioma(Me)
        LoadWindow(Me)
        ToolTip1.SetToolTip(cmdImprimir, msg(29))
        ToolTip1.SetToolTip(cmdLandscape, msg(36))

        'inicia la modificaci?n para impresiones apaisadas
        On Error Resume Next

        ' With Resume Next in effect, a failure applying the saved orientation is reported in a
        ' message box and the load still completes.
        doc.DefaultPageSettings.Landscape = apaisado

        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.Critical)
        Else

        End If

    End Sub
#End Region

#Region " Form_Closing/Unload "
    Private Sub frmImpresora_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the window state through SaveWindow, the counterpart of the LoadWindow call in
        ' Load.
        SaveWindow(Me)
    End Sub
#End Region

#Region " Form_KeyDown "
    Private Sub frmImpresora_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Teclas(eventArgs.KeyCode)
    End Sub
#End Region

#Region " Teclas "
    Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles doc.BeginPrint
        ' Each print or preview run starts over at page 1, so the detail report starts again from
        ' the first grid row.
        page = 1
    End Sub

    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles doc.PrintPage
        gr = e.Graphics

        ' PaperSize gives the sheet in portrait terms, so in landscape its width and height are
        ' swapped to get the size of the page actually drawn on.
        If doc.DefaultPageSettings.Landscape Then
            PrinterHeight = doc.DefaultPageSettings.PaperSize.Width
            PrinterWidth = doc.DefaultPageSettings.PaperSize.Height
        Else
            PrinterWidth = doc.DefaultPageSettings.PaperSize.Width
            PrinterHeight = doc.DefaultPageSettings.PaperSize.Height
        End If

        ' The reports change modo, Average and ajustar to draw their charts. Saving them here and
        ' restoring them after the page leaves the main form's own display settings as they were.
        Dim old_modo As Integer, old_average As Boolean, old_ajustar As Boolean
        old_modo = modo
        old_average = Average
        old_ajustar = ajustar

        ' A report_type of 0 gives the single screenshot page; any other value gives the detail
        ' report. That report resets the main form's zoom first and sets HasMorePages through its
        ' ByRef argument, which VB copies back to the property after the call.
        If report_type = 0 Then
            Report_Type_Screenshot()
        Else
            frmMain.Reset_Zoom()
            Report_Type_Detail(e.HasMorePages)
        End If

        ' The report routines set imprimiendo to True just before drawing their charts, and it is
        ' cleared here once the page is complete.
        imprimiendo = False
        modo = old_modo
        Average = old_average
        ajustar = old_ajustar
        page += 1
    End Sub

    ''' <summary>
    ''' Draws one page: an optional logo in the top-left corner, the table of visible grid rows,
    ''' then one chart beneath the table. HasMorePages is never set here, so this layout always
    ''' prints as a single page.
    ''' </summary>
    Private Sub Report_Type_Screenshot()
        'Imprime captura de pantalla

        If logo Then
            'Carga el logotipo y lo imprime
            On Error Resume Next
            Dim img1 As Image
            ' The logo is read from logo.gif in appdir. If it cannot be loaded the error is shown,
            ' and under Resume Next the following statements still run before error handling is
            ' switched off again.
            img1 = Bitmap.FromFile(IO.Path.Combine(appdir, "logo.gif"))

            If Err.Number Then MsgBox(Err.Description, MsgBoxStyle.Exclamation)
            gr.DrawImage(img1, 0, 0)
            img1.Dispose()

            On Error GoTo 0
        End If

        ' Example: a Letter sheet in portrait is 850 wide, so LeftCol1 = CInt(25.5) = 26 and
        ' LeftCol2 = 425, where the dyno name box is drawn.
        LeftCol1 = CInt(PrinterWidth * 0.03)
        LeftCol2 = CInt(PrinterWidth * 0.5)

        TablaValores_Screenshot()
        imprimiendo = True

        ' The chart bitmap is 70% of the page height, and 50% of the page width when tabla is set,
        ' else 90%. On the same Letter sheet that is 425 or 765 wide by 770 high.
        Dim PicHeight As Integer = PrinterHeight * 0.7
        Dim img As Image = New Bitmap(PrinterWidth * IIf(tabla, 0.5, 0.9), PicHeight)
        Average = True

        ' The main form draws the chart in two calls, first with no target and then into the
        ' bitmap. Here -1 is passed as the row argument, whereas the detail report passes the row
        ' of its page.
        frmMain.DefInstance.DibujaCuadricula(Nothing, False, -1)
        frmMain.DefInstance.DibujaCuadricula(img, True, -1)
        ' TablaValores_Screenshot left currentY below the table, so the chart starts there.
        gr.DrawImage(img, LeftCol1, currentY)
        img.Dispose()

    End Sub

    ''' <summary>
    ''' Prints one grid row per page, chosen as page - 1: its test data and settings, then a Force
    ''' vs Displacement chart and a Peak Force vs Speed chart stacked below. more_pages stays True
    ''' while the grid has more rows than pages printed; with 3 rows, pages 1 and 2 ask for more and
    ''' page 3 ends the job.
    ''' </summary>
    Private Sub Report_Type_Detail(ByRef more_pages As Boolean)
        'Imprime resultados en formato simplificado para ahorrar papel

        Const str_inc_y As Integer = 25
        Dim graph_height As Integer
        Dim grafica_Average As Boolean
        Dim ajustar_previo As Boolean
        Dim modo_previo As Integer
        Dim formato As System.Drawing.StringFormat
        Dim fuente As Font
        Dim fila As Integer

        fila = page - 1

        If logo Then
            'Carga el logotipo y lo imprime
            On Error Resume Next
            Dim img2 As Image
            img2 = Bitmap.FromFile(IO.Path.Combine(appdir, "logo.gif"))
            If Err.Number Then MsgBox(Err.Description, MsgBoxStyle.Exclamation)
            gr.DrawImage(img2, 0, 0)
            img2.Dispose()
            On Error GoTo 0
        End If

        LeftCol1 = CInt(PrinterWidth * 0.03)
        LeftCol2 = CInt(PrinterWidth * 0.9) + LeftCol1

        TablaValores_Detail(fila)
        currentY += str_inc_y

        ' The space left under the table, minus five steps of 25 for titles and labels, is shared
        ' by the two charts. Example: on a 1100-high page with currentY at 225, graph_height =
        ' 1100 - 225 - 125 = 750, each chart is CInt(750 / 2.2) = 341 high, and the page ends at
        ' 225 + 2 × (341 + 75) = 1057.
        graph_height = PrinterHeight - currentY - str_inc_y * 5
        imprimiendo = True

        Dim img As Image = New Bitmap(CInt(PrinterWidth * 0.9), CInt(graph_height / 2.2))

        modo_previo = modo
        grafica_Average = Average
        ajustar_previo = ajustar

        ' Average and todas_las_zonas are forced True for both charts. todas_las_zonas is reset at
        ' the end of this routine, while Average, like modo, is restored by doc_PrintPage.
        Average = True
        todas_las_zonas = True

        formato = New StringFormat
        formato.Alignment = StringAlignment.Far

        fuente = New Font("Times", 10, FontStyle.Bold)
        gr.DrawString(str_force, fuente, Brushes.Black, LeftCol1, currentY)
        ' Far alignment at LeftCol1 + img.Width puts the title's right end at the chart's right
        ' edge, opposite the force unit on the left.
        gr.DrawString("Force vs Displacement", fuente, Brushes.Black, LeftCol1 + img.Width, currentY, formato)
        currentY += str_inc_y

        ' modo chooses which chart the main form draws: FP first, then PFV below it. Both use the
        ' same bitmap, so the first chart is put on the page before the second is drawn into it.
        modo = mode.FP
        frmMain.DefInstance.DibujaCuadricula(Nothing, False, fila)
        frmMain.DefInstance.DibujaCuadricula(img, True, fila)
        gr.DrawImage(img, LeftCol1, currentY)


        currentY += img.Height + str_inc_y
        formato.Alignment = StringAlignment.Center
        ' The unit label is centred under the chart, at half the bitmap width.
        gr.DrawString("[" & str_pos & "]", fuente, Brushes.Black, LeftCol1 + img.Width / 2, currentY, formato)
        currentY += str_inc_y

        formato.Alignment = StringAlignment.Far
        gr.DrawString(str_force, fuente, Brushes.Black, LeftCol1, currentY)
        gr.DrawString("Peak Force vs Speed", fuente, Brushes.Black, LeftCol1 + img.Width, currentY, formato)
        currentY += str_inc_y

        modo = mode.PFV
        frmMain.DefInstance.DibujaCuadricula(Nothing, False, fila)
        frmMain.DefInstance.DibujaCuadricula(img, True, fila)
        gr.DrawImage(img, LeftCol1, currentY)

        currentY += img.Height + str_inc_y
        formato.Alignment = StringAlignment.Center
        gr.DrawString("[" & str_pos & "/s]", fuente, Brushes.Black, LeftCol1 + img.Width / 2, currentY, formato)
        currentY += str_inc_y
        img.Dispose()
        fuente.Dispose()


        If frmMain.DefInstance.grd.Rows.Count > page Then
            more_pages = True
        Else
            more_pages = False
        End If

        todas_las_zonas = False

    End Sub

    ''' <summary>
    ''' Joins the separator-delimited parts of str until the measured width reaches max_width. It
    ''' returns either the whole text on one line, or the parts that fitted, a line break and the
    ''' rest. incY is set to two rows only when the text breaks and is never lowered here. Text is
    ''' measured with gr, so this only works during printing.
    ''' </summary>
    Private Function print_multiline(ByVal str As String, ByVal fnt As Font, ByVal max_width As Integer, ByRef incY As Integer, Optional ByVal sepparator As String = ";") As String
        Dim tempstr As String = ""
        Dim prev_tempstr As String
        Dim prev_str As String
        Dim sizef As SizeF

        ' Each pass keeps the text as it stood before the latest part was added (prev_tempstr) and
        ' what str held before parse was called (prev_str). The loop stops when str is empty or
        ' the line reaches max_width.
        Do
            prev_tempstr = tempstr
            prev_str = str
            tempstr += parse(str, sepparator)
            If str <> "" Then tempstr += sepparator
            sizef = gr.MeasureString(tempstr, fnt)
        Loop While str <> "" And sizef.Width < max_width

        ' If even the first part is too wide, prev_tempstr is empty and the whole text is returned
        ' on one line. Otherwise the overflowing part is moved down: for parts a, b, c where
        ' "a;b;" is too wide, the result is "a;", a new line, then what str held before b was
        ' taken. The second line is not measured.
        If prev_tempstr <> "" And sizef.Width >= max_width Then
            prev_tempstr = prev_tempstr & vbCrLf & prev_str
            incY = INC_Y * 2
        Else
            prev_tempstr = tempstr
        End If

        Return prev_tempstr
    End Function

    ''' <summary>
    ''' Draws the dyno name box at the top of the right half, then a table of the grid rows whose
    ''' View cell is checked. Each row shows the name, Tmax when print_temperature is set, three
    ''' right-aligned value columns and the date. Ruled lines separate the rows, and the column
    ''' separators are drawn after the rows so that they reach the table's final height.
    ''' </summary>
    Private Sub TablaValores_Screenshot()

        'Imprime los datos de la tabla como referencia de columnas

        Dim fnt_small As System.Drawing.Font
        Dim fnt_bold As System.Drawing.Font
        Dim grid As DataGridView
        Dim fila, inc_fila As Integer
        Dim formato As System.Drawing.StringFormat
        Dim rect As RectangleF
        Dim lapiz As Pen

        lapiz = New Pen(Color.Black)
        fnt_small = New Font("Times", 8.25, FontStyle.Regular)
        fnt_bold = New Font("Times", 8.25, FontStyle.Bold)

        inc_fila = INC_Y
        formato = New StringFormat
        formato.Alignment = StringAlignment.Far
        grid = frmMain.DefInstance.grd

        currentY = inc_fila

        ' Header block: the title and dyno_name, with a box 325 wide and one row high starting at
        ' LeftCol2.
        gr.DrawString(msg(37), fnt_bold, Brushes.Black, LeftCol2, currentY)
        currentY += inc_fila
        gr.DrawString(dyno_name, fnt_small, Brushes.Black, LeftCol2, currentY)
        gr.DrawRectangle(lapiz, LeftCol2, currentY, 325, inc_fila)

        currentY = POS_TABLAS

        gr.DrawString(msg(31), fnt_bold, Brushes.Black, LeftCol1 + 0, currentY)

        If print_temperature Then gr.DrawString(msg(75), fnt_bold, Brushes.Black, LeftCol1 + 300 - 20, currentY, formato)
        ' Value headers are right-aligned at +510, +720 and +930 to line up with the right-aligned
        ' values below. The date header and dates are left-aligned at +945.
        gr.DrawString(msg(20) & "(" & str_force & ")", fnt_bold, Brushes.Black, LeftCol1 + 510, currentY, formato)
        gr.DrawString(msg(114) & "(" & str_force & ")", fnt_bold, Brushes.Black, LeftCol1 + 720, currentY, formato)
        gr.DrawString(msg(19) & "(" & str_speed & ")", fnt_bold, Brushes.Black, LeftCol1 + 930, currentY, formato)
        gr.DrawString(msg(4), fnt_bold, Brushes.Black, LeftCol1 + 945, currentY)
        currentY += inc_fila
        rect = New RectangleF(LeftCol1 + 0, currentY, IIf(print_temperature, 240, 290), inc_fila)

        Dim limit_y As Integer
        Dim nombre As String
        Dim print_str As String

        For fila = 0 To grid.RowCount - 1
            ' currentY grows by each printed row's own height, which is one or two text rows.
            If grid.Rows(fila).Cells("View").Value = True Then
                gr.DrawLine(lapiz, LeftCol1, currentY, LeftCol1 + 1055, currentY)
                With grid.Rows(fila)
                    ' Row height starts at one row; the name or any value column below can raise
                    ' it to two rows.
                    inc_fila = INC_Y
                    nombre = .Cells("name").Value
                    ' Names wrap at spaces within 240, and the value cells wrap at the default ";"
                    ' separator within 200.
                    gr.DrawString(print_multiline(nombre, fnt_small, 240, inc_fila, " "), fnt_small, Brushes.Black, LeftCol1, currentY)
                    If print_temperature Then
                        gr.DrawString(.Cells("Tmax").Value, fnt_small, Brushes.Black, LeftCol1 + 300 - 20, currentY, formato)
                    End If

                    print_str = .Cells("Ften").Value
                    gr.DrawString(print_multiline(print_str, fnt_small, 200, inc_fila), fnt_small, Brushes.Black, LeftCol1 + 510, currentY, formato)
                    print_str = .Cells("Fcom").Value
                    gr.DrawString(print_multiline(print_str, fnt_small, 200, inc_fila), fnt_small, Brushes.Black, LeftCol1 + 720, currentY, formato)
                    print_str = .Cells("Vmax").Value
                    gr.DrawString(print_multiline(print_str, fnt_small, 200, inc_fila), fnt_small, Brushes.Black, LeftCol1 + 930, currentY, formato)


                    gr.DrawString(.Cells("date").Value, fnt_small, Brushes.Black, LeftCol1 + 945, currentY)
                    currentY += inc_fila
                End With
            End If
        Next

        gr.DrawLine(lapiz, LeftCol1, currentY, LeftCol1 + 1055, currentY)

        ' The separators run from 85 down to the closing rule, each a few units to the right of
        ' the right-aligned column it follows. The separator before Tmax is drawn only when
        ' print_temperature is set.
        limit_y = 85
        If print_temperature Then gr.DrawLine(lapiz, LeftCol1 + 300 - 65, limit_y, LeftCol1 + 300 - 65, currentY)
        gr.DrawLine(lapiz, LeftCol1 + 300 - 15, limit_y, LeftCol1 + 300 - 15, currentY)
        gr.DrawLine(lapiz, LeftCol1 + 510 + 5, limit_y, LeftCol1 + 510 + 5, currentY)
        gr.DrawLine(lapiz, LeftCol1 + 720 + 5, limit_y, LeftCol1 + 720 + 5, currentY)
        gr.DrawLine(lapiz, LeftCol1 + 930 + 5, limit_y, LeftCol1 + 930 + 5, currentY)
        gr.DrawLine(lapiz, LeftCol1 + 1055, limit_y, LeftCol1 + 1055, currentY)

        ' Leaves a gap the height of the last row before the chart, which Report_Type_Screenshot
        ' places at currentY.
        currentY += inc_fila
        lapiz.Dispose()
        fnt_small.Dispose()
        fnt_bold.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the header for grid row i: the dyno name box ending at LeftCol2, a left block of test
    ''' data and a right block of speed, compression and recoil values beside the spring offset and
    ''' slope. It leaves currentY below the taller of the two blocks. With an empty grid it returns
    ''' before drawing anything and leaves currentY unchanged.
    ''' </summary>
    Private Sub TablaValores_Detail(ByVal i As Integer)
        'Muestra los 3 ajustes del dinamometro

        Dim fnt_small As System.Drawing.Font
        Dim fnt_bold As System.Drawing.Font
        Dim grid As DataGridView
        Dim inc_fila As Integer
        Dim formato As System.Drawing.StringFormat
        Dim factor, vmax, ften, fcom, offset, multi As String
        Dim pos_y_orig As Integer
        Dim lapiz As Pen

        lapiz = New Pen(Color.Black)

        fnt_small = New Font("Times", 8.25, FontStyle.Regular)
        fnt_bold = New Font("Times", 8.25, FontStyle.Bold)
        inc_fila = INC_Y
        formato = New StringFormat
        formato.Alignment = StringAlignment.Far
        grid = frmMain.DefInstance.grd

        If grid.RowCount < 1 Then Exit Sub

        currentY = inc_fila

        ' The 325-wide box starts at LeftCol2 - 325, so it ends at LeftCol2, the right edge of the
        ' detail layout.
        gr.DrawString(msg(37), fnt_bold, Brushes.Black, LeftCol2 - 325, currentY)
        currentY += inc_fila
        gr.DrawString(dyno_name, fnt_small, Brushes.Black, LeftCol2 - 325, currentY)
        gr.DrawRectangle(lapiz, LeftCol2 - 325, currentY, 325, inc_fila)

        currentY = POS_TABLAS


        ' Labels sit at LeftCol1 and their values 80 units to the right.
        Dim label_pos As Integer = 80

        gr.DrawString("TEST DATA", fnt_bold, Brushes.Black, LeftCol1 + 0, currentY)

        currentY += inc_fila * 1.5
        gr.DrawString("Name", fnt_bold, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(grid.Rows(i).Cells("name").Value, fnt_small, Brushes.Black, LeftCol1 + label_pos, currentY)
        currentY += inc_fila

        gr.DrawString("Date", fnt_bold, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(grid.Rows(i).Cells("date").Value, fnt_small, Brushes.Black, LeftCol1 + label_pos, currentY)
        currentY += inc_fila

        gr.DrawString("Stroke", fnt_bold, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(grid.Rows(i).Cells("stroke").Value, fnt_small, Brushes.Black, LeftCol1 + label_pos, currentY)
        currentY += inc_fila

        gr.DrawString("Position", fnt_bold, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(grid.Rows(i).Cells("stroke").Value, fnt_small, Brushes.Black, LeftCol1 + label_pos, currentY)
        currentY += inc_fila

        gr.DrawString("Notes", fnt_bold, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(grid.Rows(i).Cells("coment").Value, fnt_small, Brushes.Black, LeftCol1 + label_pos, currentY)
        currentY += inc_fila

        ' The right-hand block also starts at POS_TABLAS, beside the test data, so the height the
        ' left block reached is kept for the end.
        pos_y_orig = currentY

        currentY = POS_TABLAS
        ' The four right-hand columns are right-aligned at LeftCol2 - 240, - 160, - 80 and
        ' LeftCol2. Each value box is 70 wide and ends at its column's right edge.
        Dim separacion As Integer = 80

        formato.Alignment = StringAlignment.Far

        gr.DrawString("Max speed", fnt_bold, Brushes.Black, LeftCol2 - separacion * 3, currentY, formato)
        gr.DrawString("Compression", fnt_bold, Brushes.Black, LeftCol2 - separacion * 2, currentY, formato)
        gr.DrawString("Recoil", fnt_bold, Brushes.Black, LeftCol2 - separacion, currentY, formato)
        gr.DrawString("Spring Offset", fnt_bold, Brushes.Black, LeftCol2, currentY, formato)

        currentY += inc_fila

        gr.DrawString("(" & str_speed & ")", fnt_bold, Brushes.Black, LeftCol2 - separacion * 3, currentY, formato)
        gr.DrawString("(" & str_force & ")", fnt_bold, Brushes.Black, LeftCol2 - separacion * 2, currentY, formato)
        gr.DrawString("(" & str_force & ")", fnt_bold, Brushes.Black, LeftCol2 - separacion * 1, currentY, formato)
        gr.DrawString("(" & str_force & ")", fnt_bold, Brushes.Black, LeftCol2, currentY, formato)

        currentY += inc_fila

        vmax = grid.Rows(i).Cells("vmax").Value
        ften = grid.Rows(i).Cells("Ften").Value
        fcom = grid.Rows(i).Cells("Fcom").Value
        offset = grid.Rows(i).Cells("spring_offset").Value
        factor = grid.Rows(i).Cells("spring_slope").Value
        multi = grid.Rows(i).Cells("multi").Value

        ' The spring column holds three stacked rows: the offset, the slope label and the slope
        ' value, with boxes around the two values.
        gr.DrawString(offset, fnt_bold, Brushes.Black, LeftCol2, currentY, formato)
        gr.DrawRectangle(lapiz, LeftCol2 - separacion + 10, currentY, separacion - 10, inc_fila)
        gr.DrawString("Slope (" & str_spring & ")", fnt_bold, Brushes.Black, LeftCol2, currentY + inc_fila, formato)
        gr.DrawRectangle(lapiz, LeftCol2 - separacion + 10, currentY + inc_fila * 2, separacion - 10, inc_fila)
        gr.DrawString(factor, fnt_bold, Brushes.Black, LeftCol2, currentY + (inc_fila * 2), formato)

        ' Each pass draws one row, taking the next ";"-separated entry from vmax, fcom and ften.
        ' multi decides the row count, because passes continue while it still holds a ";" after
        ' its own entry is taken. At least one row is always drawn.
        Do
            gr.DrawString(parse(vmax, ";"), fnt_small, Brushes.Black, LeftCol2 - separacion * 3, currentY, formato)
            gr.DrawRectangle(lapiz, LeftCol2 - separacion * 4 + 10, currentY, separacion - 10, inc_fila)
            gr.DrawString(parse(fcom, ";"), fnt_small, Brushes.Black, LeftCol2 - separacion * 2, currentY, formato)
            gr.DrawRectangle(lapiz, LeftCol2 - separacion * 3 + 10, currentY, separacion - 10, inc_fila)
            gr.DrawString(parse(ften, ";"), fnt_small, Brushes.Black, LeftCol2 - separacion, currentY, formato)
            gr.DrawRectangle(lapiz, LeftCol2 - separacion * 2 + 10, currentY, separacion - 10, inc_fila)

            parse(multi, ";")

            currentY += inc_fila
        Loop While InStr(multi, ";") <> 0

        currentY += inc_fila

        ' currentY ends at the lower of the two blocks, so the caller's charts start below both.
        If currentY < pos_y_orig Then
            currentY = pos_y_orig
        Else
            pos_y_orig = currentY
        End If
        lapiz.Dispose()
        fnt_small.Dispose()
        fnt_bold.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Double-click zooms in by 2, or out by half after a right-button press recorded by
    ''' ppv_MouseDown.
    ''' </summary>
    Private Sub ppv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppv.DoubleClick
        If derecho Then
            ActualizaZoom(0.5F)
        Else
            ActualizaZoom(2)
        End If

    End Sub

    Private Sub ppv_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ppv.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            derecho = True
        Else
            derecho = False
        End If
    End Sub

    Private Sub ppv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ppv.KeyDown
    End Sub

#Region " cmdImprimir_click "
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ' Printing goes ahead only when the dialog is confirmed with OK.
        If dialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        imprimir()
    End Sub
	
	''' <summary>
	''' Applies the saved orientation, attaches doc to the preview and sends it to the printer;
	''' being Public, it can be called without the dialog. If setting the orientation fails, the
	''' error is shown and nothing is printed.
	''' </summary>
	Public Sub imprimir()

        On Error Resume Next

        doc.DefaultPageSettings.Landscape = apaisado

        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.Critical)
        Else
            ppv.Document = doc
            ' The preview leaves its own controller on the document, which prints nothing.
            doc.PrintController = New StandardPrintController()
            ppv.Document.Print()
        End If

    End Sub
#End Region

#Region " zoom "
    Private Sub cmdZoomMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomMenos.Click
        ActualizaZoom(0.5F)
    End Sub

    Private Sub cmdZoomMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomMas.Click
        ActualizaZoom(2)
    End Sub

    ''' <summary>
    ''' Multiplies the preview zoom by factor and keeps it between 0.1 and 10, that is 10% to 1000%,
    ''' before showing it as a percentage. Example: at 8, zooming in gives 16, which is cut to 10. A
    ''' factor of 1 leaves the zoom unchanged and only refreshes the label.
    ''' </summary>
    Private Sub ActualizaZoom(ByVal factor As Single)

        ppv.Zoom = ppv.Zoom * factor

        If ppv.Zoom < 0.1 Then ppv.Zoom = 0.1
        If ppv.Zoom > 10 Then ppv.Zoom = 10


        lblZoom.Text = redondeo(ppv.Zoom * 100, 1) & "%"

    End Sub
#End Region

    Private Sub ppv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ppv.MouseMove

    End Sub

    Private Sub ppv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ppv.KeyPress
        ' KeyPress passes the character code, which Teclas compares against the same Keys values
        ' that it uses for KeyDown.
        Teclas(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Shortcut handler shared by the form and the preview: zoom in, zoom out or close.
    ''' </summary>
    Private Sub Teclas(ByVal keycode As Integer)

        Select Case keycode
            ' From KeyDown these are the numeric keypad Add and Subtract keys. From KeyPress the
            ' character code is passed, and Escape is 27 both ways.
            Case Keys.Add ' +
                ActualizaZoom(2)
            Case Keys.Subtract ' -
                ActualizaZoom(0.5F)
            Case Keys.Escape ' esc
                Me.Close()
        End Select
    End Sub

    Private Sub cmdLandscape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLandscape.Click
        'rotar el gr?fico

        On Error Resume Next

        ' apaisado flips between 0 and 1 when it starts at either, and a nonzero value becomes
        ' True when assigned to Landscape.
        apaisado = 1 - apaisado

        doc.DefaultPageSettings.Landscape = apaisado
        ' Detaching and reattaching the document makes the preview lay out its pages again with
        ' the new orientation.
        ppv.Document = Nothing
        ppv.Document = doc

        ppv.Show()

        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.Critical)
        Else

        End If
    End Sub


    ''' <summary>
    ''' Ensures the document is attached and the zoom label set only on the first activation of this
    ''' form instance.
    ''' </summary>
    Dim bActivating As Boolean
    Private Sub frmImpresora_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If bActivating Then Exit Sub

        bActivating = True

        ppv.Document = doc

        ' A factor of 1 keeps the zoom and fills lblZoom with its current value.
        ActualizaZoom(1)

    End Sub

    Private Sub cmdPrev_Click(sender As Object, e As System.EventArgs) Handles cmdPrev.Click
        ' StartPage is zero-based, so Prev stops at the first page.
        If ppv.StartPage > 0 Then ppv.StartPage -= 1
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As System.EventArgs) Handles cmdNext.Click
        ppv.StartPage += 1
    End Sub
End Class
