Option Strict Off
Option Explicit On
''' <summary>
''' Editor of a test's comments: OK hands the text back with DialogResult OK.
''' </summary>
Friend Class frmComments
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a modal comment editor entirely in code: a multiline text box above OK and Cancel
    ''' buttons whose DialogResult values close the dialog, so code that calls ShowDialog can tell
    ''' the two apart and read txtComments afterwards.
    ''' </summary>
    Public WithEvents txtComments As System.Windows.Forms.TextBox
    Public WithEvents cmdAceptar As System.Windows.Forms.Button
    Public WithEvents cmdCancelar As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        txtComments = New System.Windows.Forms.TextBox
        cmdAceptar = New System.Windows.Forms.Button
        cmdCancelar = New System.Windows.Forms.Button
        txtComments.Multiline = True
        ' Enter inserts a new line here, and no AcceptButton is set, so Enter never closes the
        ' form.
        txtComments.AcceptsReturn = True
        txtComments.ScrollBars = ScrollBars.Vertical
        txtComments.SetBounds(8, 8, 376, 160)
        cmdAceptar.SetBounds(216, 176, 80, 26)
        cmdAceptar.Text = "OK"
        cmdAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        cmdCancelar.SetBounds(304, 176, 80, 26)
        cmdCancelar.Text = "Cancel"
        cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Controls.AddRange(New Control() {txtComments, cmdAceptar, cmdCancelar})
        ' Escape closes the form with Cancel.
        CancelButton = cmdCancelar
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(392, 210)
        Text = "Comments"
    End Sub
End Class
