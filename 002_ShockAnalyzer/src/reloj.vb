Option Strict Off
Option Explicit On
''' <summary>
''' Gauge of the frmData dialog: a needle for Value (Texto0, e.g. rpm) against Max on a half
''' dial, and Value1 (Texto1, e.g. force) written under it, with the Caption on top.
''' </summary>
Friend Class reloj
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Every property below only stores into these fields and calls Invalidate, and OnPaint reads
    ''' all six, so any change shows on the next repaint.
    ''' </summary>
    Private m_caption As String = ""
    ''' <summary>
    ''' Full scale of the dial; when it is zero or negative, Angulo skips the division and leaves
    ''' the needle at the left end.
    ''' </summary>
    Private m_max As Single = 100
    Private m_texto0 As String = ""
    Private m_texto1 As String = ""
    Private m_value As Single
    Private m_value1 As Single

    Public Sub New()
        MyBase.New()
        ' Double buffering with all painting done in WM_PAINT keeps each Invalidate's redraw from
        ' flickering; ResizeRedraw repaints the whole control on resize, as the radius is worked
        ' out from Width and Height.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property Caption() As String
        Get
            Caption = m_caption
        End Get
        Set(ByVal Value As String)
            m_caption = Value
            Invalidate()
        End Set
    End Property

    Public Property Max() As Single
        Get
            Max = m_max
        End Get
        Set(ByVal Value As Single)
            m_max = Value
            Invalidate()
        End Set
    End Property

    Public Property Texto0() As String
        Get
            Texto0 = m_texto0
        End Get
        Set(ByVal Value As String)
            m_texto0 = Value
            Invalidate()
        End Set
    End Property

    Public Property Texto1() As String
        Get
            Texto1 = m_texto1
        End Get
        Set(ByVal Value As String)
            m_texto1 = Value
            Invalidate()
        End Set
    End Property

    Public Property Value() As Single
        Get
            Value = m_value
        End Get
        Set(ByVal Value As Single)
            m_value = Value
            Invalidate()
        End Set
    End Property

    Public Property Value1() As Single
        Get
            Value1 = m_value1
        End Get
        Set(ByVal Value As Single)
            m_value1 = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The needle angle in degrees for a value: 180 at 0 (left), 0 at Max (right), held on the dial.
    ''' </summary>
    Public Function Angulo(ByVal v As Single) As Single
        Dim f As Single
        ' f keeps its default 0 when Max is not positive, so no division happens and the angle
        ' comes out 180.
        If m_max > 0 Then f = v / m_max
        ' Clamped to the dial: with Max 100, v = 25 gives f = 0.25 and 180 - 45 = 135 degrees; v =
        ' 150 gives 0 and v = -5 gives 180.
        If f < 0 Then f = 0
        If f > 1 Then f = 1
        Angulo = 180 - 180 * f
    End Function

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The radius fits half the width and the height less 60 px (30 above the arc for the
        ' caption, 30 below the centre for the two text lines), less a 10 px margin; a 200 x 150
        ' control gives min(100, 90) - 10 = 80.
        Dim r As Integer = Math.Min(Width \ 2, Height - 60) - 10
        ' A control this small draws nothing at all, not even the caption.
        If r < 10 Then Exit Sub
        Dim cx As Integer = Width \ 2
        ' Centre 30 px down plus the radius puts the top of the arc at y = 30, under the caption.
        Dim cy As Integer = 30 + r
        Dim i As Integer, a As Double
        Dim fuente As Font = Me.Font
        Dim centro As New StringFormat()
        centro.Alignment = StringAlignment.Center
        ' GDI+ measures angles clockwise from the x axis, so starting at 180 and sweeping 180
        ' draws the upper half circle.
        g.DrawArc(Pens.Black, cx - r, cy - r, 2 * r, 2 * r, 180, 180)
        ' Marcas cada decima parte del maximo
        For i = 0 To 10
            ' a runs from pi at i = 0 (left end, value 0) to 0 at i = 10 (right end, Max), the
            ' same mapping as Angulo; y is subtracted because screen y grows downward.
            a = Math.PI * (1 - i / 10)
            g.DrawLine(Pens.Black, CSng(cx + r * Math.Cos(a)), CSng(cy - r * Math.Sin(a)), CSng(cx + (r - 8) * Math.Cos(a)), CSng(cy - (r - 8) * Math.Sin(a)))
            ' Labels on every other tick: Max 250 gives 0, 50, 100, 150, 200, 250; Max 115 gives
            ' rounded values such as 23 and 46.
            If i Mod 2 = 0 Then
                g.DrawString(CStr(Math.Round(m_max * i / 10)), fuente, Brushes.Black, CSng(cx + (r - 22) * Math.Cos(a)), CSng(cy - (r - 22) * Math.Sin(a) - 6), centro)
            End If
        Next
        ' Angulo's degrees turned to radians for Cos and Sin; the needle stops 4 px short of the
        ' arc.
        a = Angulo(m_value) * Math.PI / 180
        Using aguja As New Pen(Color.Red, 3)
            g.DrawLine(aguja, cx, cy, CSng(cx + (r - 4) * Math.Cos(a)), CSng(cy - (r - 4) * Math.Sin(a)))
        End Using
        g.DrawString(m_caption, fuente, Brushes.Black, cx, 4, centro)
        g.DrawString(CStr(m_value) & " " & m_texto0, fuente, Brushes.Black, cx, cy + 4, centro)
        ' Texto1 is joined straight onto Value1 with no space, unlike Texto0, so any separator has
        ' to be part of Texto1.
        g.DrawString(CStr(m_value1) & m_texto1, fuente, Brushes.Black, cx, cy + 22, centro)
    End Sub
End Class
