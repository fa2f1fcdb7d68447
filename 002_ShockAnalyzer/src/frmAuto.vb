Option Strict Off
Option Explicit On
''' <summary>
''' COM Auto: opens each port in turn until the dyno answers on one (its "#SHK" line sets
''' version), and leaves that port open (GuardarINI saves it); if none answers, the port it had is opened again.
''' </summary>
Friend Class frmAuto
    Inherits System.Windows.Forms.Form

    Public Const ULTIMO_PUERTO As Short = 16
    Public WithEvents lblPuerto As System.Windows.Forms.Label
    Public WithEvents cmdCancelar As System.Windows.Forms.Button
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public encontrado As Short = -1
    Dim puerto_probado As Short
    Dim puerto_anterior As Short
    Dim espera As Integer

    Public Sub New()
        MyBase.New()
        lblPuerto = New System.Windows.Forms.Label
        cmdCancelar = New System.Windows.Forms.Button
        Timer1 = New System.Windows.Forms.Timer
        lblPuerto.SetBounds(12, 12, 260, 24)
        cmdCancelar.Text = "Cancel" : cmdCancelar.SetBounds(100, 44, 80, 26)
        cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Controls.AddRange(New Control() {lblPuerto, cmdCancelar})
        CancelButton = cmdCancelar
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(284, 80)
        Text = "COM Auto"
        Timer1.Interval = 100
    End Sub

    Private Sub frmAuto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        puerto_anterior = puerto
        puerto_probado = 0
        Probar()
        Timer1.Enabled = True
    End Sub

    ' Opens the next port, and forgets the version so that only an answer on it counts
    Private Sub Probar()
        Do
            puerto_probado = puerto_probado + 1
            If puerto_probado > ULTIMO_PUERTO Then
                Timer1.Enabled = False
                frmMain.DefInstance.AbrirPuerto(puerto_anterior, True)
                lblPuerto.Text = "-"
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If
            version = 0
            lblPuerto.Text = "COM" & puerto_probado
        Loop Until frmMain.DefInstance.AbrirPuerto(puerto_probado, True)
        espera = 0
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If version > 0 Then
            Timer1.Enabled = False
            encontrado = puerto_probado
            DialogResult = System.Windows.Forms.DialogResult.OK
            Exit Sub
        End If
        espera = espera + 1
        ' Half a second longer than the dyno's idle "#SHK" interval and the port's read timer
        If espera > 15 Then Probar()
    End Sub

    Private Sub frmAuto_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Enabled = False
        If encontrado < 0 And puerto_probado <= ULTIMO_PUERTO And puerto_probado > 0 Then frmMain.DefInstance.AbrirPuerto(puerto_anterior, True)
    End Sub
End Class
