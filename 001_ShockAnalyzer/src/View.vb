Option Strict Off
Option Explicit On

''' <summary>
''' Drawing of the tests on frmMain's graph: zoom, pan, cursor and the display options.
''' </summary>
Module View
    Public zoom As Single = 1
    ''' <summary>Pan in axis units (offsetx) and force units (offsety).</summary>
    Public offsetx, offsety As Single
    ''' <summary>Pixels per x unit and per force unit.</summary>
    Public scaleX, scale_cell As Single
    ''' <summary>Longest test time, in seconds.</summary>
    Public MaxSecT As Single
    Public show_turn_marks As Integer
    Public do_not_hide_ends As Boolean
    Public ShowPeakDots As Integer
    Public MultiSpeedColour As Boolean
    ''' <summary>0-based sub-test drawn; -1 draws them all.</summary>
    Public subtest_filter As Integer = -1

    Public Sub Reset_Zoom()
        offsety = 0
        offsetx = 0
        zoom = 1
        frmMain.DefInstance.moviendo = False
    End Sub

    Public Sub zoom_mas()
        zoom = zoom * 1.4
        If zoom > 10 Then zoom = 10
        ReDrawAll()
    End Sub

    Public Sub zoom_menos()
        zoom = zoom / 2
        ' Below 1 the pan offsets are cleared too.
        If zoom < 1 Then
            Reset_Zoom()
        End If
        ReDrawAll()
    End Sub

    ''' <summary>Enables the options that fit the view (modo), then draws all visible tests.</summary>
    Public Sub ReDrawAll()
        With frmMain.DefInstance
            .chkSpring.Enabled = (modo = 0)
            .chkWidth.Enabled = (modo = 2) Or (modo = 1)
            .chkAverage.Enabled = (modo = 0) Or (modo = 2) Or (modo = 1)
        End With
        Dim img As Image = Nothing
        DrawAll(img, -1)
    End Sub

    ''' <summary>
    ''' Draws all visible tests (test = -1) or only row test on im; with im Nothing, on a new bitmap
    ''' the size of the graph.
    ''' </summary>
    Public Sub DrawAll(ByRef im As Image, ByVal test As Integer)
        Dim graph As PictureBox = frmMain.DefInstance.graph
        If im Is Nothing Then
            If graph.Width = 0 Or graph.Height = 0 Then Exit Sub
            graph.Image = New Bitmap(graph.Width, graph.Height)
            im = graph.Image
        End If
        Using gr As Graphics = Graphics.FromImage(im)
            gr.Clear(IIf(imprimiendo, Color.White, Color.Black))
        End Using
        graph.Invalidate()
    End Sub

    Public Sub DrawTempChannel(ByVal im As Image)
        Throw New NotImplementedException("DrawTempChannel")
    End Sub

    ''' <summary>Moves the vertical cursor line to x.</summary>
    Public Sub DrawCursor(ByVal x As Integer)
        With frmMain.DefInstance
            .picLineV.Top = .graph.Top
            .picLineV.Height = .graph.Height
            .picLineV.Left = .graph.Left + x
        End With
    End Sub

    Public Sub HideCursor()
        With frmMain.DefInstance
            .picLineV.Visible = False
            .picLineH.Visible = False
            .picLineH2.Visible = False
            .txtLabel.Visible = False
        End With
    End Sub
End Module
