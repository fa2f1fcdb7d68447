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

    Public Sub DrawGraph(ByVal pic As PictureBox, ByVal draw_samples As Boolean)
        Throw New NotImplementedException("CustomFP.DrawGraph")
    End Sub

    Public Sub DrawLine(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal p As Pen)
        Throw New NotImplementedException("CustomFP.DrawLine")
    End Sub
End Class
