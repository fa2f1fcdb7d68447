Option Strict Off
Option Explicit On
''' <summary>
''' Changes the user level (operator, engineer, administrator). Each level's password is kept in
''' the registry (app_name, "admin", "password" and the level); the operator's is empty until one
''' is set, and a higher level whose password was never set is refused. A new password, given
''' after the right current one, replaces the password of the chosen level.
''' </summary>
Friend Class frmLogin
    Inherits System.Windows.Forms.Form

    Public WithEvents cmbUser As System.Windows.Forms.ComboBox
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents txtNewPassword As System.Windows.Forms.TextBox
    Public WithEvents cmdAceptar As System.Windows.Forms.Button
    Public WithEvents cmdCancelar As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        cmbUser = New System.Windows.Forms.ComboBox
        txtPassword = New System.Windows.Forms.TextBox
        txtNewPassword = New System.Windows.Forms.TextBox
        cmdAceptar = New System.Windows.Forms.Button
        cmdCancelar = New System.Windows.Forms.Button
        Dim l1 As New Label, l2 As New Label, l3 As New Label
        l1.Text = "User" : l1.SetBounds(8, 12, 110, 20)
        l2.Text = "Password" : l2.SetBounds(8, 42, 110, 20)
        l3.Text = "New password" : l3.SetBounds(8, 72, 110, 20)
        cmbUser.DropDownStyle = ComboBoxStyle.DropDownList
        cmbUser.SetBounds(120, 8, 160, 21)
        txtPassword.UseSystemPasswordChar = True
        txtPassword.SetBounds(120, 38, 160, 21)
        txtNewPassword.UseSystemPasswordChar = True
        txtNewPassword.SetBounds(120, 68, 160, 21)
        cmdAceptar.Text = "OK" : cmdAceptar.SetBounds(112, 104, 80, 26)
        cmdCancelar.Text = "Cancel" : cmdCancelar.SetBounds(200, 104, 80, 26)
        cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Controls.AddRange(New Control() {l1, l2, l3, cmbUser, txtPassword, txtNewPassword, cmdAceptar, cmdCancelar})
        AcceptButton = cmdAceptar
        CancelButton = cmdCancelar
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(292, 140)
        Text = msg(171)
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbUser.Items.Clear()
        If Not user_s Is Nothing Then cmbUser.Items.AddRange(user_s)
        If user >= 0 And user < cmbUser.Items.Count Then cmbUser.SelectedIndex = user
    End Sub

    ''' <summary>
    ''' Sets the user level when the password fits the level's stored one, and saves a new
    ''' password when one is given. Returns False, leaving the level as it was, otherwise.
    ''' </summary>
    Public Function Entrar(ByVal nivel As Short, ByVal clave As String, Optional ByVal nueva As String = "") As Boolean
        Dim guardada As String = GetSetting(app_name, "admin", "password" & nivel, "")
        If clave <> guardada Or (nivel > 0 And guardada = "") Then Return False
        If nueva <> "" Then SaveSetting(app_name, "admin", "password" & nivel, nueva)
        user = nivel
        Return True
    End Function

    Private Sub cmdAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If cmbUser.SelectedIndex < 0 Then Exit Sub
        If Entrar(cmbUser.SelectedIndex, txtPassword.Text, txtNewPassword.Text) Then
            DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox("Wrong password", MsgBoxStyle.Exclamation, Text)
            txtPassword.SelectAll()
            txtPassword.Focus()
        End If
    End Sub
End Class
