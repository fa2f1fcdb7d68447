' Calibrates load-cell channel 1 against live filtered readings and sends the resulting zero and
' scale to the serial device. Loading fills the boxes from saved settings, and the timer shows the
' current weight using whatever the boxes hold. The Zero and Calibrate buttons and each box's
' Validated event update the shared loadcell_zero and ch_scale(1) and send them straight away. OK
' sends both values again, saves them and closes the form, and any close also stops the machine.
Option Strict Off
Option Explicit On
Public Class frmLoadCell
	
	Private Sub frmLoadCell_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		CambiarIdioma(Me)
		
		' The shared test flag stays True while this form is open, and OK clears it.
		test = True
		If serie Then
            com.Write("R")
        End If
		
		' The program's own defaults (frmMain_Load), as leaving these boxes applies what they show
		txtZero.Text = Val(GetSetting("ShockAnalyzer", "channels", "ch01_zero", "1"))
		txtFactor.Text = GetSetting("ShockAnalyzer", "channels", "ch01_scale", "0.01")
		txtWeight.Text = Val(GetSetting("ShockAnalyzer", "channels", "ch01_ref_weight", "10"))
		txtVFD.Text = Val(GetSetting("ShockAnalyzer", "dyno", "min_vfd", "10"))
	End Sub
	
	Private Sub frmLoadCell_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Errors are swallowed, so a close still completes when the port cannot be written.
            com.Write("S")
        Catch ex As Exception
        End Try
	End Sub
	
	Private Sub btnZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZero.Click
		' The zero is the newest sample, the last element of the filtered buffer.
		loadcell_zero = load_cell_raw_filtered(UBound(load_cell_raw_filtered))
		txtZero.Text = CStr(loadcell_zero)
        enviar("Z", loadcell_zero)
	End Sub
	
	Private Sub btnCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalibrate.Click
		Dim diferencia As Integer
		
        ' The sample is stored in an Integer, so the difference is whole counts.
        diferencia = load_cell_raw_filtered(UBound(load_cell_raw_filtered)) - loadcell_zero
        If diferencia = 0 Then
            ch_scale(1) = 0
        Else
            ' Example: weight 10, sample 1500 and zero 500 give 10 / 1000 = 0.01.
            ch_scale(1) = Val(txtWeight.Text) / diferencia
        End If
		
		' Commas become periods so that Val, which only reads periods, can parse the box later.
		txtFactor.Text = Replace(Format(ch_scale(1), "0.000000"), ",", ".")
		
		' Red marks a factor below 0 or at least 1.
		If (ch_scale(1) < 0) Or (ch_scale(1) >= 1) Then
			txtFactor.ForeColor = System.Drawing.Color.Red
		Else
			txtFactor.ForeColor = System.Drawing.Color.Black
		End If

		On Error GoTo 0
        ' The factor is sent as a fixed-point value with 16 fractional bits, so 0.01 becomes
        ' 655.36.
        enviar("[", ch_scale(1) * 65536)
	End Sub
	
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		test = False
		If serie Then
            com.Write("S")
        End If
        enviar("Z", loadcell_zero)
        enviar("[", Val(txtFactor.Text) * 65536)
		
		'Guardamos los valores configurados
		SaveSetting("ShockAnalyzer", "channels", "ch01_zero", Str(loadcell_zero))
		SaveSetting("ShockAnalyzer", "channels", "ch01_scale", Str(Val(txtFactor.Text)))
		SaveSetting("ShockAnalyzer", "channels", "ch01_ref_weight", txtWeight.Text)
		
		Me.Close()
	End Sub
	
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		' The display uses the boxes, not the globals, so it shows unsaved edits.
		lblLoadCell.Text = Format((load_cell_raw_filtered(UBound(load_cell_raw_filtered)) - Val(txtZero.Text)) * Val(txtFactor.Text), "0.0")
	End Sub
	
	Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
		tab.SelectedIndex = 1
	End Sub
	
	Private Sub frmLoadCell_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Escape
				Me.Close()
		End Select
	End Sub
	
	Private Sub txtZero_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZero.Validated
        loadcell_zero = Val(txtZero.Text)
        enviar("Z", loadcell_zero)
	End Sub
	
	Private Sub txtFactor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFactor.Validated
		ch_scale(1) = Val(txtFactor.Text)
        enviar("[", Val(txtFactor.Text) * 65536)
	End Sub
	
	Private Sub txtVFD_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVFD.Validated
		Dim min_vfd As Long
		min_vfd = Val(txtVFD.Text)
        enviar("O", min_vfd)
		SaveSetting("ShockAnalyzer", "dyno", "min_vfd", Str(min_vfd))
	End Sub
	
	Private Sub frmLoadCell_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' This runs on every close, including Escape, as well as OK.
		Call PararLaMaquina()
	End Sub
End Class
