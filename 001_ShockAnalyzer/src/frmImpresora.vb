''' <summary>
''' Print-preview form that lays out and prints a report of the tests listed in frmMain's grid
''' through the PrintDocument doc, shown in the preview control ppv. doc_BeginPrint resets the page
''' counter and the row cursor test, then each doc_PrintPage works out the oriented page size and
''' calls either the one-page screenshot report or the detail report. The detail report prints one
''' visible grid row per page and uses CheckPage to move test and decide HasMorePages. All drawing
''' goes through the shared fields gr, currentY, LeftCol1 and LeftCol2, which each helper reads and
''' advances in call order. Zoom is driven by buttons, keys and double-clicks, and toggling
''' orientation closes the form with reloadme set.
''' </summary>
Friend Class frmImpresora
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Y where both table routines restart after the title and machine-name block; TablaValores
	''' also starts its vertical column separators here.
	''' </summary>
	Private Const POS_TABLAS As Integer = 70 'Cabecera espacio restante
	''' <summary>
	''' Recomputed from PrinterWidth at the start of each report page; the table helpers anchor
	''' their header text to LeftCol2.
	''' </summary>
	Private LeftCol1 As Integer
	Private LeftCol2 As Integer
	''' <summary>
	''' Page number of the current job: set to 1 by doc_BeginPrint and incremented at the end of
	''' each doc_PrintPage.
	''' </summary>
	Private page As Integer
	''' <summary>
	''' Index of the grid row the detail report prints next; moved forward by CheckPage and
	''' Report_Type_Detail.
	''' </summary>
	Private test As Integer
	Private antx, anty As Single
	''' <summary>
	''' Graphics of the page being printed, replaced at the start of every doc_PrintPage and only
	''' meaningful during that event.
	''' </summary>
	Private gr As Graphics
	''' <summary>
	''' Running vertical pen position; every drawing helper reads and advances it, so helpers must
	''' run in the order the report routines call them.
	''' </summary>
	Private currentY As Integer
	Private picTMP As Bitmap
	''' <summary>
	''' True when the last button pressed on the preview was the right one, which makes a
	''' double-click zoom out instead of in.
	''' </summary>
	Private derecho As Boolean

	''' <summary>
	''' Page size in PaperSize units, already swapped for the current orientation by doc_PrintPage.
	''' </summary>
	Private PrinterHeight As Integer
	Private PrinterWidth As Integer
    ''' <summary>
    ''' Reset on Load and set True by cmdLandscape_Click just before the form closes, so outside
    ''' code can see the orientation changed.
    ''' </summary>
    Public reloadme As Boolean

	''' <summary>
	''' Under On Error Resume Next, a failure while applying the global orientation to doc is
	''' reported and the handler stops there.
	''' </summary>
	Private Sub frmImpresora_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		reloadme = False
        CambiarIdioma(Me)
		LoadWindow(Me)
		ToolTip1.SetToolTip(cmdImprimir, msg(29))
        ToolTip1.SetToolTip(cmdLandscape, msg(36))
        On Error Resume Next

		doc.DefaultPageSettings.Landscape = apaisado
		If Err.Number Then
			MsgBox(Err.Description, MsgBoxStyle.Critical)
			Exit Sub
		End If


    End Sub

    ''' <summary>
    ''' Counterpart of LoadWindow in Load, storing the window placement.
    ''' </summary>
    Private Sub frmImpresora_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveWindow(Me)
    End Sub

	''' <summary>
	''' Shares the zoom and close keys in Teclas with the preview's KeyPress handler.
	''' </summary>
	Private Sub frmImpresora_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Teclas(eventArgs.KeyCode)
	End Sub

	''' <summary>
	''' BeginPrint fires each time the document is rendered, for the preview as well as for real
	''' printing, so the detail report always restarts from grid row 0.
	''' </summary>
	Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles doc.BeginPrint
		page = 1
		test = 0
	End Sub

	Private Sub doc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles doc.PrintPage
		Dim oldmodo As Integer
		Dim oldaverage As Boolean
        Dim OldStretch As Boolean

        gr = e.Graphics

		' PaperSize always gives portrait dimensions, so landscape swaps them: Letter 850 x 1100
		' becomes PrinterWidth 1100, PrinterHeight 850.
		If doc.DefaultPageSettings.Landscape Then
			PrinterHeight = doc.DefaultPageSettings.PaperSize.Width
			PrinterWidth = doc.DefaultPageSettings.PaperSize.Height
		Else
			PrinterWidth = doc.DefaultPageSettings.PaperSize.Width
			PrinterHeight = doc.DefaultPageSettings.PaperSize.Height
        End If


		'Guardo el modo
		oldmodo = modo
		' Report_Type_Detail overwrites modo and Average while drawing; restoring them after the
		' page keeps printing from changing the on-screen view.
		oldaverage = Average
		OldStretch = ajustar

		' report_type 0 prints a single page, because Report_Type_Screenshot never sets
		' HasMorePages and it stays False; any other value gives one page per visible test.
		If report_type = 0 Then
			Report_Type_Screenshot()
		Else
			View.Reset_Zoom()
			' HasMorePages is a property passed ByRef, so VB copies the routine's final value of
			' more_pages back into the event args.
			Report_Type_Detail(e.HasMorePages)
        End If

        ' The report routines set imprimiendo True before drawing; it is cleared here once the
        ' page is done.
        imprimiendo = False

		'Restauro el modo
		modo = oldmodo
		Average = oldaverage
		ajustar = OldStretch


		page = page + 1
	End Sub


	''' <summary>
	''' Draws the optional logo, the values table in the right half of the page, and below it one
	''' rendering of the current view.
	''' </summary>
	Private Sub Report_Type_Screenshot()
		Dim destImage As Image
		Dim logoImage As Image

		' The logo comes from logo.gif in appdir; a missing or unreadable file only shows a
		' warning, and the page prints without it.
		If logo Then
			On Error Resume Next
			logoImage = System.Drawing.Image.FromFile(System.IO.Path.Combine(appdir, "logo.gif"))
			If Err.Number Then
				MsgBox(Err.Description, MsgBoxStyle.Exclamation)
			Else
                gr.DrawImage(logoImage, 0, 0)
                logoImage.Dispose()
			End If
			On Error GoTo 0
		End If

		' LeftCol2 is the page middle, so the table header block starts in the right half;
		' TablaValores leaves currentY below the table, where the image goes.
		LeftCol1 = PrinterWidth * 0.03
		LeftCol2 = PrinterWidth * 0.5
		TablaValores()   'Genero la tabla de valores
		imprimiendo = True

		' With the global tabla set, the image takes half the page width, otherwise 90%; height is
		' always 70%. Portrait Letter with tabla gives 425 x 770.
		destImage = New Bitmap(CInt(PrinterWidth * IIf(tabla, 0.5, 0.9)), CInt(PrinterHeight * 0.7))
		View.DrawAll(destImage, -1)
        gr.DrawImage(destImage, LeftCol1, currentY)

    End Sub

	''' <summary>
	''' Moves test forward to the next row for which doc_IsVisible is true, and sets more_pages
	''' False only when it runs past the last row. Example: 5 rows, test 3, rows 3 and 4 hidden:
	''' test reaches 5 and more_pages becomes False.
	''' </summary>
	Private Sub CheckPage(ByRef more_pages As Boolean)

		If test >= frmMain.DefInstance.grd.Rows.Count Then
			more_pages = False
            Return
		End If

        While Not (doc_IsVisible(test))
            test = test + 1
            If test >= frmMain.DefInstance.grd.Rows.Count Then
                more_pages = False
                Exit While
            End If
        End While


    End Sub

	''' <summary>
	''' Prints grid row test: statistics, a Force vs Displacement graph, a second force graph chosen
	''' by report_second_graph, and a temperature strip when the thermocouple box is checked. It
	''' then moves to the next visible row to decide whether another page follows.
	''' </summary>
	Private Sub Report_Type_Detail(ByRef more_pages As Boolean)
		Dim Dest As Bitmap
		Dim logoImage As Image
		Dim SecondGraph As Boolean
        Dim esp_y As Integer
        Dim oldmodo As Integer
        Dim OldTemperatura As Boolean
        Dim oldaverage As Boolean
        Dim OldStretch As Boolean
        Dim heights As Single
        Dim picture_height As Single
        Dim FormatoCentrado As New StringFormat()
        Dim fnt As Font

        esp_y = 25

        picture_height = 1
        ' more_pages starts True so only CheckPage can end the job; if no visible row is left, the
        ' page stays blank and printing stops.
        more_pages = True

        Call CheckPage(more_pages)

		If Not more_pages Then Exit Sub

		If logo Then
			On Error Resume Next
			logoImage = System.Drawing.Image.FromFile(System.IO.Path.Combine(appdir, "logo.gif"))
			If Err.Number Then
				MsgBox(Err.Description, MsgBoxStyle.Exclamation)
			Else
				gr.DrawImage(logoImage, 0, 0)
				logoImage.Dispose()
			End If
			On Error GoTo 0
		End If

		' LeftCol2 becomes the right edge of the graphs. Landscape Letter, width 1100: LeftCol1 33
		' and LeftCol2 990 + 33 = 1023.
		LeftCol1 = PrinterWidth * 0.03
		LeftCol2 = CInt(PrinterWidth * 0.9) + LeftCol1

		' Leaves currentY below whichever is lower, the test data block or the statistics table.
		TablaValores_Detail(test) 'Estadísticas
		currentY = currentY + esp_y

		' Height left for graphs after five spacing gaps. Math.Abs keeps it positive if the table
		' has already passed the bottom; dividing by 2.2 shares it between two graphs and their
		' labels. Example: 1100 - 300 - 125 = 675, giving about 306.
		heights = PrinterHeight - currentY - esp_y * 5
		imprimiendo = True

		'Primera imagen, grafica Fuerza VS Desplazamiento
		SecondGraph = My.Forms.frmMain.chkThermocouple.Checked
		heights = Math.Abs(heights) / 2.2
        picture_height = 1
		If SecondGraph Then
            ' picture_height makes the bitmap taller than the space it is drawn into, so DrawImage
            ' squeezes it vertically: in landscape with the temperature strip, 1.2 times.
            picture_height = IIf(apaisado, 1.2, 1)
            heights = heights * 0.8
        End If

        Dest = New Bitmap(CInt(PrinterWidth * 0.9), CInt(heights * picture_height))

		'Guardo el modo
		oldmodo = modo
		oldaverage = Average
		OldStretch = ajustar
		' Average and todas_las_zonas are forced True for the graphs; todas_las_zonas is cleared
		' at the end of this routine and Average is restored by doc_PrintPage.
		Average = True
		todas_las_zonas = True

        'Títulos de los ejes
        FormatoCentrado.Alignment = StringAlignment.Far
        fnt = New Font("Times", 10, FontStyle.Bold)
        gr.DrawString(str_force, fnt, Brushes.Black, LeftCol1, currentY)
        ' Far alignment makes the title end at the graph's right edge, while the force unit sits
        ' at the left margin.
        gr.DrawString("Force vs Displacement", fnt, Brushes.Black, LeftCol1 + Dest.Width, currentY, FormatoCentrado)
        currentY = currentY + esp_y

		modo = mode.FP
		View.DrawAll(Dest, test)
        ' The bitmap is stretched into exactly heights units, whatever picture_height made its
        ' pixel height.
        gr.DrawImage(Dest, LeftCol1, currentY, Dest.Width, CInt(heights))
        currentY = currentY + heights + esp_y

        'Etiqueta
        FormatoCentrado.Alignment = StringAlignment.Center
        ' Centred under the graph by anchoring at half its width.
        gr.DrawString("[" & str_pos & "]", fnt, Brushes.Black, LeftCol1 + Dest.Width / 2, currentY, FormatoCentrado)
        currentY = currentY + esp_y

        'Títulos de los ejes
        FormatoCentrado.Alignment = StringAlignment.Far
		gr.DrawString(str_force, fnt, Brushes.Black, LeftCol1, currentY)
        gr.DrawString("Force vs Speed", fnt, Brushes.Black, LeftCol1 + Dest.Width, currentY, FormatoCentrado)
        currentY = currentY + esp_y

        'Segunda imagen, grafica Fuerza VS Velocidad
        Dest = New Bitmap(CInt(PrinterWidth * 0.9), CInt(heights))

        ' This second bitmap is heights tall with no picture_height factor. A report_second_graph
        ' value outside 0 to 2 leaves modo at FP, drawing the displacement graph again.
        Select Case report_second_graph
            Case 0
                modo = mode.FVP
            Case 1
                modo = mode.FV
            Case 2
                modo = mode.PFV
        End Select

        View.DrawAll(Dest, test)
        gr.DrawImage(Dest, LeftCol1, currentY, Dest.Width, CInt(heights))
        currentY = currentY + heights + esp_y

        'Etiqueta
        FormatoCentrado.Alignment = StringAlignment.Center
        gr.DrawString("[" & str_pos & "/s]", fnt, Brushes.Black, LeftCol1 + Dest.Width / 2, currentY, FormatoCentrado)
        currentY = currentY + esp_y

		If SecondGraph Then
            ' The temperature strip gets 35% of the graph height; in landscape its bitmap is 1.8
            ' times taller before being squeezed. Example: heights 245 becomes about 86.
            picture_height = IIf(apaisado, 1.8, 1)
            heights = heights * 0.35
			Dest = New Bitmap(CInt(PrinterWidth * 0.9), CInt(heights * picture_height))
			' The temperature strip has no title line above it, only the unit label below.
			View.DrawTempChannel(Dest)
			gr.DrawImage(Dest, LeftCol1, currentY, Dest.Width, CInt(heights))
			currentY = currentY + heights

            'Etiqueta
            FormatoCentrado.Alignment = StringAlignment.Center
            gr.DrawString("[" & str_temp & "]", fnt, Brushes.Black, LeftCol1 + Dest.Width / 2, currentY, FormatoCentrado)

            currentY = currentY + esp_y
        End If

        todas_las_zonas = False
        ' CheckPage runs after the increment, so the next page already starts at a visible row.
        test = test + 1
        Call CheckPage(more_pages)

    End Sub

	''' <summary>
	''' Draws the header block and a table with one double-height line per visible grid row, with
	''' vertical separators drawn once all rows are placed.
	''' </summary>
	Private Sub TablaValores()

		Dim i As Integer
		Dim pos(10) As Integer

		Dim fontTxt As New Font("Times", 8.25, FontStyle.Regular)
		Dim fontHdr As New Font("Times", 8.25, FontStyle.Bold)
		Dim dgv As DataGridView
		Dim currentX As Integer
        Dim AcumY As Integer
        Dim laPluma As New Pen(Color.Black)
		Dim Rectangulo As RectangleF
		Dim posX As Integer
        Dim posY As Integer
		Dim averageY As Integer
		Dim FormatoDerecha As New StringFormat()

		'Altura de línea y sangrado
		posY = 14

		'Defino el formato de alineación a la derecha
		FormatoDerecha.Alignment = StringAlignment.Far

		'Asigno un alias al grid
		dgv = frmMain.DefInstance.grd

        'Título de la tabla
        currentY = posY : gr.DrawString(msg(37), fontHdr, Brushes.Black, LeftCol2, currentY)

        'Nombre de la máquina
        currentY = currentY + posY : gr.DrawString(dyno_name, fontTxt, Brushes.Black, LeftCol2, currentY)
        ' The box around the machine name has a fixed width of 325, not one derived from the page.
        gr.DrawRectangle(laPluma, LeftCol2, currentY, 325, posY)
		currentY = POS_TABLAS

		'Limits
		Dim offset As Integer = 240
        ' Column width is 230 in landscape and 145 in portrait; the initial 240 is always
        ' overwritten.
        If doc.DefaultPageSettings.Landscape Then
            offset = 230
		Else
			offset = 145
		End If
        ' Left edges of Test, TEMP, TEN, COMP, VMAX, DATE and the right edge. TEMP is only 50 wide
        ' and collapses to 0 when temperatures are hidden. Portrait, no temperature, LeftCol1 26:
        ' 26, 171, 171, 316, 461, 606, 726.
        pos(0) = LeftCol1
        pos(1) = pos(0) + offset
        pos(2) = pos(1) + IIf(print_temperature, 50, 0)
        pos(3) = pos(2) + offset
        pos(4) = pos(3) + offset
        pos(5) = pos(4) + offset
        pos(6) = pos(5) + 120

        gr.DrawString("Test", fontHdr, Brushes.Black, pos(0), currentY)
		If print_temperature Then
            gr.DrawString("TEMP", fontHdr, Brushes.Black, pos(1), currentY)
        End If
        gr.DrawString("TEN", fontHdr, Brushes.Black, pos(2), currentY)
        gr.DrawString("COMP", fontHdr, Brushes.Black, pos(3), currentY)
        gr.DrawString("VMAX", fontHdr, Brushes.Black, pos(4), currentY)
        gr.DrawString("DATE", fontHdr, Brushes.Black, pos(5), currentY)
        currentY = currentY + posY
		averageY = currentY + 1
        'Dibujo todas las líneas
		Rectangulo = New RectangleF(LeftCol1 + 0, currentY, IIf(print_temperature, offset - 60, offset - 10), posY * 2)

        For i = 0 To dgv.RowCount - 1
			If doc_IsVisible(i) Then
				' A separator line goes above each printed row; hidden rows take no space.
				gr.DrawLine(laPluma, pos(0) - 5, currentY, pos(6), currentY)
				With dgv.Rows(i)
					Rectangulo.X = pos(0)
					Rectangulo.Width = (pos(1) - 10) - pos(0)
					gr.DrawString(CType(.Cells("name").Value, String), fontTxt, Brushes.Black, Rectangulo)
                    If print_temperature Then
                        Rectangulo.X = pos(1)
                        Rectangulo.Width = (pos(2) - 10) - pos(1)
                        gr.DrawString(.Cells("Tmax").Value, fontTxt, Brushes.Black, Rectangulo)
                    End If
                    Rectangulo.X = pos(2)
                    Rectangulo.Width = (pos(3) - 10) - pos(2)
                    gr.DrawString(.Cells("Ften").Value, fontTxt, Brushes.Black, Rectangulo)
                    Rectangulo.X = pos(3)
                    Rectangulo.Width = (pos(4) - 10) - pos(3)
                    gr.DrawString(.Cells("Fcom").Value, fontTxt, Brushes.Black, Rectangulo)
                    Rectangulo.X = pos(4)
                    Rectangulo.Width = (pos(5) - 10) - pos(4)
                    gr.DrawString(.Cells("Vmax").Value, fontTxt, Brushes.Black, Rectangulo)
                    Rectangulo.X = pos(5)
                    Rectangulo.Width = (pos(6) - 10) - pos(5)
                    gr.DrawString(.Cells("date").Value, fontTxt, Brushes.Black, Rectangulo)
                    Rectangulo.Y = Rectangulo.Y + posY * 2
                    currentY = currentY + posY * 2
                End With
            End If
        Next

		' Closing line, then vertical separators 5 units left of each column start, from the
		' header top down to the last row; the TEMP separator appears only with that column.
		gr.DrawLine(laPluma, pos(0) - 5, currentY, pos(6), currentY)

        If print_temperature Then gr.DrawLine(laPluma, pos(1) - 5, POS_TABLAS, pos(1) - 5, currentY)
        gr.DrawLine(laPluma, pos(2) - 5, POS_TABLAS, pos(2) - 5, currentY)
        gr.DrawLine(laPluma, pos(3) - 5, POS_TABLAS, pos(3) - 5, currentY)
        gr.DrawLine(laPluma, pos(4) - 5, POS_TABLAS, pos(4) - 5, currentY)
        gr.DrawLine(laPluma, pos(5) - 5, POS_TABLAS, pos(5) - 5, currentY)
        currentY = currentY + posY

    End Sub

 
    ''' <summary>
    ''' Draws the header at the right, the name, date and notes block at the left, and a statistics
    ''' table whose five 80-wide columns end at LeftCol2. With an empty grid it draws nothing and
    ''' leaves currentY unchanged.
    ''' </summary>
    Private Sub TablaValores_Detail(ByVal i As Integer)

        Dim fontTxt As New Font("Times", 8.25, FontStyle.Regular)
        Dim fontHdr As New Font("Times", 8.25, FontStyle.Bold)
        Dim dgv As DataGridView
        Dim currentX As Integer
        Dim AcumY As Integer
        Dim laPluma As New Pen(Color.Black)
        Dim Rectangulo As RectangleF
        Dim posX As Integer
        Dim posY As Integer
        Dim maxY As Integer
        Dim vmax, tmax, Ften, Fcom, multi, spring_offset, spring_slope As String
        Dim FormatoDerecha As New StringFormat()
        Dim LeftCol As Integer = 80

        'Altura de línea y sangrado
        posY = 14

        'Defino el formato de alineación a la derecha
        FormatoDerecha.Alignment = StringAlignment.Far

        'Asigno un alias al grid
        dgv = frmMain.DefInstance.grd

        If dgv.RowCount < 1 Then Exit Sub

        ' In landscape the header lines up with the left edge of the table's first box; in
        ' portrait it starts at 59% of the width. Landscape Letter: 1023 - 400 + 10 = 633.
        posX = IIf(apaisado, LeftCol2 - LeftCol * 5 + 10, PrinterWidth * 0.59)
        'Título de la tabla
		currentY = posY : gr.DrawString(msg(37), fontHdr, Brushes.Black, posX, currentY)

        'Nombre de la máquina
        currentY = currentY + posY : gr.DrawString(dyno_name, fontTxt, Brushes.Black, posX, currentY)
        gr.DrawRectangle(laPluma, posX, currentY, LeftCol2 - posX, posY)

        'Datos de la prueba seleccionada
        currentY = POS_TABLAS
        gr.DrawString("TEST DATA", fontHdr, Brushes.Black, LeftCol1 + 0, currentY)
        currentY = currentY + posY * 1.5
        gr.DrawString("Name", fontHdr, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(CType(dgv.Rows(i).Cells("name").Value, String), fontTxt, Brushes.Black, LeftCol1 + LeftCol, currentY)
        currentY = currentY + posY
        gr.DrawString("Date", fontHdr, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(CType(dgv.Rows(i).Cells("date").Value, String), fontTxt, Brushes.Black, LeftCol1 + LeftCol, currentY)
        currentY = currentY + posY
        gr.DrawString("Notes", fontHdr, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(CType(dgv.Rows(i).Cells("comments").Value, String), fontTxt, Brushes.Black, LeftCol1 + LeftCol, currentY)
        currentY = currentY + posY
        ' maxY keeps the bottom of the left block so the final currentY clears both blocks.
        maxY = currentY 'Guardo la posición máxima en Y

        ' The statistics table restarts at POS_TABLAS to sit beside the test data.
        currentY = POS_TABLAS
        FormatoDerecha.Alignment = StringAlignment.Far
        ' With Far alignment each x is a column's right edge: LeftCol2 minus 320, 240, 160, 80 and
        ' 0; the boxes below span the 70 units to the left of each edge.
        gr.DrawString(msg(16), fontHdr, Brushes.Black, LeftCol2 - LeftCol * 4, currentY, FormatoDerecha)
        gr.DrawString(msg(143), fontHdr, Brushes.Black, LeftCol2 - LeftCol * 3, currentY, FormatoDerecha)
        gr.DrawString(msg(144), fontHdr, Brushes.Black, LeftCol2 - LeftCol * 2, currentY, FormatoDerecha)
        gr.DrawString(msg(75), fontHdr, Brushes.Black, LeftCol2 - LeftCol * 1, currentY, FormatoDerecha)
        gr.DrawString(msg(211), fontHdr, Brushes.Black, LeftCol2, currentY, FormatoDerecha)
        If report_interpolation Then gr.DrawString("(Interpolated)", fontHdr, Brushes.Black, LeftCol2 - LeftCol * 2.5, currentY - posY, FormatoDerecha)
        currentY = currentY + posY

        gr.DrawString("[" & str_speed & "]", fontHdr, Brushes.Black, LeftCol2 - LeftCol * 4, currentY, FormatoDerecha)
        gr.DrawString("[" & str_force & "]", fontHdr, Brushes.Black, LeftCol2 - LeftCol * 3, currentY, FormatoDerecha)
        gr.DrawString("[" & str_force & "]", fontHdr, Brushes.Black, LeftCol2 - LeftCol * 2, currentY, FormatoDerecha)
        gr.DrawString("[" & str_temp & "]", fontHdr, Brushes.Black, LeftCol2 - LeftCol * 1, currentY, FormatoDerecha)
        gr.DrawString("[" & str_force & "]", fontHdr, Brushes.Black, LeftCol2, currentY, FormatoDerecha)
        currentY = currentY + posY

        'Lectura de Vmax, Ften y Fcom, extrayéndolos de los String
		vmax = CType(dgv.Rows(i).Cells("vmax").Value, String)
		' Read as strings that the loop below splits on ';' with modulo.parse.
		Ften = CType(dgv.Rows(i).Cells("Ften").Value, String)
		Fcom = CType(dgv.Rows(i).Cells("Fcom").Value, String)
		tmax = CType(dgv.Rows(i).Cells("tmax").Value, String)
		spring_offset = CType(dgv.Rows(i).Cells("spring_offset").Value, String)
		spring_slope = CType(dgv.Rows(i).Cells("spring_slope").Value, String)
		multi = CType(dgv.Rows(i).Cells("multi").Value, String)

		' The right column holds fixed content beside the first three rows: spring offset, the
		' msg(212) label, then the spring slope at 6 decimals.
		gr.DrawString(redondeo(Val(spring_offset), dec_force), fontHdr, Brushes.Black, LeftCol2, currentY, FormatoDerecha)
		gr.DrawRectangle(laPluma, LeftCol2 - LeftCol + 10, currentY, LeftCol - 10, posY)
		gr.DrawString(msg(212), fontHdr, Brushes.Black, LeftCol2, currentY + posY, FormatoDerecha)
		gr.DrawRectangle(laPluma, LeftCol2 - LeftCol + 10, currentY + posY * 2, LeftCol - 10, posY)
		gr.DrawString(redondeo(Val(spring_slope), 6), fontHdr, Brushes.Black, LeftCol2, currentY + posY * 2, FormatoDerecha)
		Dim j As Integer
		' Grid row i is matched with cTests item i + 1.
		at = cTests.Item(i + 1)
		j = 0
		' Runs at least once; each pass prints one table row of speed, tension, compression and
		' temperature. With report_interpolation the measured values are replaced by the test's
		' target arrays at index j, converted to user units.
		Do
			Dim speed As Single
			
			speed = Val(modulo.parse(vmax, ";"))
			If report_interpolation Then speed = ToUserUnits(at.target_speeds_v(j), UT.VEL)
			gr.DrawString(redondeo(speed, dec_speed), fontTxt, Brushes.Black, LeftCol2 - LeftCol * 4, currentY, FormatoDerecha)
			gr.DrawRectangle(laPluma, LeftCol2 - LeftCol * 5 + 10, currentY, LeftCol - 10, posY)

			Dim force As Single
			force = Val(modulo.parse(Ften, ";"))
			If report_interpolation Then force = ToUserUnits(at.target_forces_ten_v(j), UT.FORCE)
			gr.DrawString(redondeo(force, dec_force), fontTxt, Brushes.Black, LeftCol2 - LeftCol * 3, currentY, FormatoDerecha)
			gr.DrawRectangle(laPluma, LeftCol2 - LeftCol * 4 + 10, currentY, LeftCol - 10, posY)


			Dim force2 As Single
			force2 = Val(modulo.parse(Fcom, ";"))
			If report_interpolation Then force2 = ToUserUnits(at.target_forces_com_v(j), UT.FORCE)
			gr.DrawString(redondeo(force2, dec_force), fontTxt, Brushes.Black, LeftCol2 - LeftCol * 2, currentY, FormatoDerecha)
			gr.DrawRectangle(laPluma, LeftCol2 - LeftCol * 3 + 10, currentY, LeftCol - 10, posY)

			gr.DrawString(modulo.parse(tmax, ";"), fontTxt, Brushes.Black, LeftCol2 - LeftCol * 1, currentY, FormatoDerecha)
			gr.DrawRectangle(laPluma, LeftCol2 - LeftCol * 2 + 10, currentY, LeftCol - 10, posY)

			Dim value As String
			value = modulo.parse(multi, ";")

			currentY = currentY + posY
			j = j + 1
		Loop While InStr(multi, ";") <> 0
		' Adds one blank line, then raises currentY to maxY if the left block is taller. Example:
		' the left block ends at 133, a three-row table at 154, so currentY stays 154.
		currentY = currentY + posY
		If currentY < maxY Then
			currentY = maxY
		Else
			maxY = currentY
		End If

	End Sub

	''' <summary>
	''' MouseDown fires before DoubleClick, so derecho already reflects the button used.
	''' </summary>
	Private Sub ppv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppv.DoubleClick
		If derecho Then
			ActualizaZoom(0.6)
		Else
			ActualizaZoom(1.5)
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

	Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
		' Prints only when the dialog returns OK; cancelling leaves the preview as it is.
		If dialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
			Exit Sub
		Else
			imprimir()
		End If
	End Sub

	''' <summary>
	''' Reapplies the orientation, binds the preview to doc and prints; an error while printing is
	''' reported once at the end.
	''' </summary>
	Sub imprimir()
        On Error Resume Next
        doc.DefaultPageSettings.Landscape = apaisado
		If Err.Number Then
			MsgBox(Err.Description, MsgBoxStyle.Critical)
			Exit Sub
		End If
        ppv.Document = doc
		' The preview leaves its own controller on the document, which prints nothing.
		doc.PrintController = New System.Drawing.Printing.StandardPrintController()
		ppv.Document.Print()
		If Err.Number Then MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub

	Private Sub cmdZoomMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomMenos.Click
		ActualizaZoom(0.6)
	End Sub
	Private Sub cmdZoomMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomMas.Click
		ActualizaZoom(1.5)
	End Sub

	''' <summary>
	''' Multiplies the zoom and clamps it to 0.1 to 10. Example: 1 becomes 1.5, then 2.25; 0.15
	''' times 0.6 gives 0.09, clamped to 0.1 and shown as "10%".
	''' </summary>
	Private Sub ActualizaZoom(ByVal factor As Single)
		ppv.Zoom = ppv.Zoom * factor
		If ppv.Zoom < 0.1 Then ppv.Zoom = 0.1
		If ppv.Zoom > 10 Then ppv.Zoom = 10
		lblZoom.Text = redondeo(ppv.Zoom * 100, 1) & "%"

	End Sub

	Private Sub ppv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ppv.MouseMove
	End Sub

	Private Sub ppv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ppv.KeyPress
		' Passes the character code, so only characters whose code equals a Keys value handled in
		' Teclas act; Esc gives 27, the same as Keys.Escape.
		Teclas(Asc(e.KeyChar))
	End Sub

	Private Sub Teclas(ByVal keycode As Integer)
        Select Case keycode
            ' Add and Subtract are the numeric keypad's + and - keys, as KeyDown delivers them.
            Case Keys.Add '+
                ActualizaZoom(1.5)
            Case Keys.Subtract '-
                ActualizaZoom(0.6)
            Case Keys.Escape 'Esc
                Me.Close()
        End Select

	End Sub

    Private Sub cmdLandscape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLandscape.Click
        On Error Resume Next
        ' 1 - apaisado maps 0 to 1 and 1 to 0; the new value is applied to doc and the form closes
        ' with reloadme set.
        apaisado = 1 - apaisado
        doc.DefaultPageSettings.Landscape = apaisado
        reloadme = True
        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Me.Close()
    End Sub

	''' <summary>
	''' Guard so the preview is bound to doc and the zoom label filled only on the first activation,
	''' not on every refocus.
	''' </summary>
	Dim seguridad As Boolean

    Private Sub frmImpresora_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If seguridad Then
            Exit Sub
        Else
            seguridad = True
			ppv.Document = doc
			' A factor of 1 keeps the zoom and only refreshes the label.
			ActualizaZoom(1)
        End If
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        ' StartPage is zero-based; going back stops at the first page.
        If ppv.StartPage > 0 Then ppv.StartPage = ppv.StartPage - 1
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ppv.StartPage = ppv.StartPage + 1
    End Sub
End Class
