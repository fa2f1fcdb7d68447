Option Strict Off
Option Explicit On

''' <summary>
''' frmData's spring test button and the spring line of the last spring test (latest_spring_*,
''' shown in user units; an edit replaces it).
''' </summary>
Partial Friend Class frmData
    Public WithEvents cmdSpringTest As New System.Windows.Forms.Button
    Public WithEvents txtSpringSlope As New System.Windows.Forms.TextBox
    Public WithEvents txtSpringOffset As New System.Windows.Forms.TextBox
    Private lblSpringOffset As New System.Windows.Forms.Label
    Private lblSpringSlope As New System.Windows.Forms.Label

    ''' <summary>
    ''' Places the spring test button under GroupBox1, then the offset and slope boxes to its right
    ''' with labels giving the user's force and position units. It fills the boxes from
    ''' latest_spring_* once the form loads.
    ''' </summary>
    Private Sub frmData_Spring_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Below the speed check box, left of Start
        Dim y As Integer = GroupBox1.Bottom + 6
        cmdSpringTest.SetBounds(GroupBox1.Left, y + 4, 100, 30)
        cmdSpringTest.Text = "Spring Test"
        lblSpringOffset.AutoSize = True
        lblSpringOffset.Location = New Point(cmdSpringTest.Right + 12, y)
        lblSpringOffset.Text = msg(211) & " (" & str_force & ")"
        txtSpringOffset.SetBounds(lblSpringOffset.Left, y + 18, 80, 20)
        lblSpringSlope.AutoSize = True
        lblSpringSlope.Location = New Point(txtSpringOffset.Right + 40, y)
        lblSpringSlope.Text = msg(212) & " (" & str_force & "/" & str_pos & ")"
        txtSpringSlope.SetBounds(lblSpringSlope.Left, y + 18, 80, 20)
        Controls.AddRange(New Control() {cmdSpringTest, lblSpringOffset, txtSpringOffset, lblSpringSlope, txtSpringSlope})
        ShowSpring()
    End Sub

    Private Sub ShowSpring()
        ' The stored values are in system units; they are converted to user units and rounded to 3
        ' places, so the boxes hold rounded text.
        txtSpringOffset.Text = redondeo(ToUserUnits(latest_spring_offset, UT.FORCE), 3)
        txtSpringSlope.Text = redondeo(ToUserUnits(latest_spring_slope, UT.SLOPE), 3)
    End Sub

    Private Sub cmdSpringTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpringTest.Click
        ' frmSpringTest_ is set only while this modal dialog is open, which is when ReadFifo
        ' passes it samples; afterwards the boxes are refreshed from latest_spring_*.
        frmSpringTest_ = New frmSpringTest
        frmSpringTest_.ShowDialog()
        frmSpringTest_ = Nothing
        ShowSpring()
    End Sub

    Private Sub txtSpring_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpringOffset.Validated, txtSpringSlope.Validated
        ' With Option Strict Off, Modified is read late-bound from sender. A box left without
        ' edits saves nothing, and clearing the flag stops a later validation from saving again.
        If Not sender.Modified Then Exit Sub
        sender.Modified = False
        ' Both boxes are re-read through Val, so text that is not a number gives 0. The values are
        ' converted back to system units and saved, replacing the last spring test's line.
        latest_spring_offset = ToSystemUnits(Val(txtSpringOffset.Text), UT.FORCE)
        latest_spring_slope = ToSystemUnits(Val(txtSpringSlope.Text), UT.SLOPE)
        SaveSetting("ShockAnalyzer21", "main", "spring_offset", Str(latest_spring_offset))
        SaveSetting("ShockAnalyzer21", "main", "spring_slope", Str(latest_spring_slope))
    End Sub
End Class
