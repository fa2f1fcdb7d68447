Option Strict Off
Option Explicit On

''' <summary>
''' Force-position chart on a PictureBox, as the spring test draws it.
''' </summary>
Public Class CustomFP
    Public show_X_axis As Boolean
    ''' <summary>Position range of the samples seen (CheckMaxs).</summary>
    Public MaxPosT, min_pos As Single
    Public MaxForce, MinForce As Single
    Private back_color As Color
    Private started As Boolean
    ' The chart drawn last, and its pixels per mm and per kg
    Private img As Bitmap
    Private kx, ky As Single

    Public Sub Init(ByVal pic As PictureBox, ByVal back As Color)
        back_color = back
        started = False
        pic.BackColor = back
    End Sub

    ''' <summary>Widens the ranges to hold the sample (x, y).</summary>
    Public Sub CheckMaxs(ByVal x As Single, ByVal y As Single)
        If Not started Then
            MaxPosT = x : min_pos = x : MaxForce = y : MinForce = y
            started = True
        End If
        If x > MaxPosT Then MaxPosT = x
        If x < min_pos Then min_pos = x
        If y > MaxForce Then MaxForce = y
        If y < MinForce Then MinForce = y
    End Sub

    ''' <summary>
    ''' Draws the chart on pic over the ranges seen, with the force 0 axis (show_X_axis) and, with
    ''' draw_samples, the samples of Doc.at (position, force) from test_init to counter.
    ''' </summary>
    Public Sub DrawGraph(ByVal pic As PictureBox, ByVal draw_samples As Boolean)
        If pic.Width = 0 Or pic.Height = 0 Then Exit Sub
        img = New Bitmap(pic.Width, pic.Height)
        kx = pic.Width / IIf(MaxPosT > min_pos, MaxPosT - min_pos, 1)
        ky = pic.Height / IIf(MaxForce > MinForce, MaxForce - MinForce, 1)
        Using g As Graphics = Graphics.FromImage(img)
            g.Clear(back_color)
            If show_X_axis Then g.DrawLine(Pens.Gray, 0, Y(0), img.Width, Y(0))
            If draw_samples And Not Doc.at Is Nothing Then
                Dim i As Long
                For i = Doc.at.test_init + 1 To Math.Min(Doc.at.counter, UBound(Doc.at.channels, 1)) - 1
                    g.DrawLine(Pens.Lime, X(Doc.at.channels(i - 1, 4)), Y(Doc.at.channels(i - 1, 5)), X(Doc.at.channels(i, 4)), Y(Doc.at.channels(i, 5)))
                Next
            End If
        End Using
        pic.Image = img
    End Sub

    Public Sub DrawLine(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal p As Pen)
        If img Is Nothing Then Exit Sub
        Using g As Graphics = Graphics.FromImage(img)
            g.DrawLine(p, X(x1), Y(y1), X(x2), Y(y2))
        End Using
    End Sub

    ' Pixels, kept within 1e6 so that GDI+ draws them
    Private Function X(ByVal pos As Single) As Single
        Return Math.Max(-1000000.0F, Math.Min(1000000.0F, (pos - min_pos) * kx))
    End Function

    Private Function Y(ByVal force As Single) As Single
        Return Math.Max(-1000000.0F, Math.Min(1000000.0F, (MaxForce - force) * ky))
    End Function
End Class
