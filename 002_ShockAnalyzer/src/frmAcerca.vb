Option Strict Off
Option Explicit On
''' <summary>
''' About box: the program name, its version and its date.
''' </summary>
Friend Class frmAcerca
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a fixed-size About dialog whose controls are created and placed in code by the
    ''' constructor, then filled from shared program values by the Load handler when the form is
    ''' first shown. DefInstance hands out one shared form and makes a new one when none exists yet
    ''' or the last one has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmAcerca
    Public WithEvents lblNombre As System.Windows.Forms.Label
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents cmdAceptar As System.Windows.Forms.Button

    Public Shared ReadOnly Property DefInstance() As frmAcerca
        Get
            ' A form that has been closed after a modeless Show is disposed and can't be shown
            ' again, so a fresh instance replaces it.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmAcerca()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        lblNombre = New System.Windows.Forms.Label
        lblVersion = New System.Windows.Forms.Label
        cmdAceptar = New System.Windows.Forms.Button
        lblNombre.Font = New Font(Font.FontFamily, 14, FontStyle.Bold)
        lblNombre.SetBounds(12, 12, 300, 30)
        lblVersion.SetBounds(12, 48, 300, 40)
        cmdAceptar.SetBounds(120, 96, 80, 26)
        cmdAceptar.Text = "OK"
        ' Clicking OK sets the dialog result and closes a modal display without any click handler,
        ' and AcceptButton lets Enter do the same.
        cmdAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Controls.AddRange(New Control() {lblNombre, lblVersion, cmdAceptar})
        AcceptButton = cmdAceptar
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(324, 134)
    End Sub

    Private Sub frmAcerca_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = msg(55)
        lblNombre.Text = app_name
        lblVersion.Text = "Version " & version_software & vbCrLf & fecha_software
    End Sub
End Class
