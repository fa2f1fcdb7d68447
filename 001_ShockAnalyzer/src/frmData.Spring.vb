Option Strict Off
Option Explicit On

''' <summary>
''' Part 001's additions to part 002's frmData: the spring test button and the spring line of the
''' last spring test.
''' </summary>
Partial Friend Class frmData
    Public WithEvents cmdSpringTest As New System.Windows.Forms.Button
    Public WithEvents txtSpringSlope As New System.Windows.Forms.TextBox
    Public WithEvents txtSpringOffset As New System.Windows.Forms.TextBox
End Class
