' Runs a stepped test sequence. Each step from test_seq sets a frequency, a number of revolutions
' to wait and a number to count. dibujar takes one pulse period at a time, plots speed and channel
' 1, and splits the pulses into revolutions. Siguiente_vuelta counts each accepted revolution and
' calls siguiente_paso once enough are done. The plot rewinds to contador_ant for waiting or bad
' revolutions, so only counted revolutions stay drawn.
Imports System.IO.Ports

Public Class frmRunning
    Dim gr As Graphics
    Dim im As Image
    ''' <summary>
    ''' Previous plot point: antx is shared, anty1 belongs to the black speed trace and anty2 to the
    ''' red channel 1 trace.
    ''' </summary>
    Dim x, antx, anty1, anty2 As Int32
    Dim pb As New Pen(Color.Black)
    Dim pr As New Pen(Color.Red)
    Dim pw As New Pen(Color.White)
    Dim vueltas_ok As Int32
    Dim vueltas_erroneas As Int32
    Dim paso As Int32
    Dim esperar As Int32
    Dim vueltas_total As Int32
    ''' <summary>
    ''' Red trace height at the last accepted revolution, restored when the plot rewinds.
    ''' </summary>
    Dim yback As Int32
    Dim dientes As Int32
    Dim per_ant As Int32

    Private Sub frmRunning_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CambiarIdioma(Me)
        Me.paso = 0
        Call CargarLista()
        Call siguiente_paso()

        If im Is Nothing Then
            pic.BackgroundImage = New Bitmap(pic.Width, pic.Height - 10 - estado.Height)
            im = pic.BackgroundImage
        End If
        If im.Width = 0 Or im.Height = 0 Then
            Exit Sub
        End If

        gr = Graphics.FromImage(im)
        gr.Clear(Color.White)

        Me.lblSpeedUnit.Text = str_speed
        Me.lblForceUnit1.Text = str_force
        Me.lblForceUnit2.Text = str_force

    End Sub

    Public Sub dibujar(ByVal per As Integer)
        Dim anty As Int32

        x = contador
        ' 0 rpm sits at the bottom and 10000 rpm at the top; 5000 rpm on a 200-pixel image gives y
        ' = 200 - 100 = 100.
        anty = (im.Height - rpm_value * im.Height / 10000)
        If contador > 0 Then
            gr.DrawLine(pb, antx, anty1, x, anty)
            anty1 = anty
        End If

        ' Channel 1 is centred at half height and 1024 counts span the full height; 512 on 200
        ' pixels gives 100 - 100 = 0, the top edge.
        anty = (im.Height / 2 - (ch_value(1) / 1024) * im.Height)
        If contador > 0 Then gr.DrawLine(pr, antx, anty2, x, anty)

        antx = x
        anty2 = anty

        ' A period over 1.5 times the previous one marks a revolution boundary; more than twice
        ' gear_teeth pulses also forces one.
        If (per > per_ant * 1.5 And per_ant > 0) Or dientes > gear_teeth * 2 Then
            gr.DrawString(vueltas_ok, Me.Font, Brushes.Black, x - 20, 0)
            ' A revolution is good only with gear_teeth - 1 pulses. Waiting revolutions (status 0)
            ' are erased too, so the plot redraws the same stretch until counting starts.
            If dientes <> gear_teeth - 1 Or status = 0 Then
                gr.FillRectangle(Brushes.White, contador_ant, 0, contador - contador_ant + 1, im.Height)
                contador = contador_ant
                If contador < 0 Then contador = 0
                antx = contador
                anty2 = yback

                If dientes <> gear_teeth - 1 Then
                    vueltas_erroneas += 1
                    ' On the sixth bad revolution in a row, S is sent to the serial device, the
                    ' user sees the expected and measured tooth counts, then R is sent.
                    If vueltas_erroneas > 5 Then
                        running = False
                        If serie Then
                            Try
                                com.Write("S")
                            Catch ex As Exception
                            End Try
                        End If
                        MsgBox(msg(112) & " " & gear_teeth & msg(113) & " " & dientes + 1, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        running = True
                        If serie Then
                            Try
                                com.Write("R")
                            Catch ex As Exception
                            End Try
                        End If
                        vueltas_erroneas = 0
                    End If
                Else
                    Siguiente_vuelta()
                End If
            Else
                Siguiente_vuelta()
            End If
            actualiza_barra_estado()
            ' Cleared before the increment below, so the boundary pulse is the first pulse of the
            ' new revolution.
            dientes = 0
        End If
        ' dientes counts pulses since the last boundary, and per_ant keeps this period for the next
        ' comparison.
        dientes += 1
        per_ant = per
    End Sub

    Private Sub Siguiente_vuelta()
        ' Waiting revolutions only run esperar down. With vueltas_total 3, the step advances on
        ' the fourth good revolution.
        If Me.esperar > 0 Then
            esperar -= 1
        Else
            status = 1
            vueltas_ok += 1
            If vueltas_ok > vueltas_total Then
                vueltas_ok = 0
                siguiente_paso()
            End If
        End If
        Call actualiza_barra_estado()
        Me.vueltas_erroneas = 0
        ' Sets the point dibujar rewinds to for the next revolution.
        contador_ant = contador
        Me.yback = Me.anty2
    End Sub

    Private Sub CargarLista()
        Dim sp As String
        Dim a As String
        ' A local copy, so test_seq keeps every step for siguiente_paso. Steps are
        ' "frequency,wait,count" separated by semicolons.
        sp = modulo.test_seq

        Me.lst.Columns(0).Text = msg(16)
        Me.lst.Columns(1).Text = msg(115)
        Me.lst.Columns(2).Text = msg(116)

        Do While sp <> ""
            a = parse(sp, ";")
            Me.lst.Items.Add(parse(a, ","))
            Me.lst.Items(Me.lst.Items.Count - 1).SubItems.Add(parse(a, ","))
            Me.lst.Items(Me.lst.Items.Count - 1).SubItems.Add(a)
        Loop


    End Sub

    Private Sub siguiente_paso()
        Dim f As Single
        ' Each step is consumed from test_seq; once it is empty the test stops and the form
        ' closes.
        If test_seq = "" Then
            running = False
            Me.Close()
        Else
            ' paso indexes the row before it is incremented, so the status bar shows 1-based step
            ' numbers.
            If Me.paso > 0 Then Me.lst.Items(paso - 1).Selected = False
            Me.lst.Items(Me.paso).Selected = True
            Me.paso += 1
            f = Val(parse(test_seq, ","))
            ActualizarFrecuencia(f, test_stroke)
            ActualizarFrecuencia(f, test_stroke)
            Me.esperar = parse(test_seq, ",")
            Me.vueltas_total = parse(test_seq, ";")
            status = 0
            estado.Panels(0).Text = "Step: " + CStr(paso)
            estado.Panels(1).Text = msg(16) + ": " + CStr(f)
            Call actualiza_barra_estado()
        End If

    End Sub

    Private Sub tmrRedraw_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRedraw.Tick
        ' Peak boxes change only when new peaks are flagged, shown in the user's speed and force
        ' units.
        If peak_detected = True Then
            txtPeakRPM.Text = redondeo(max_peak_rpm, 0)
            txtPeakSpeed.Text = redondeo(ToUserUnits(max_peak_speed, UT.VEL), dec_speed)
            txtPeakExtension.Text = redondeo(ToUserUnits(max_peak_force, UT.FORCE), dec_force)
            txtPeakCompresion.Text = redondeo(ToUserUnits(min_peak_force, UT.FORCE), dec_force)
            peak_detected = False
        End If
        Me.Refresh()
    End Sub

    Private Sub frmRunning_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Enter Then
            Me.Close()
        End If
    End Sub

    Private Sub actualiza_barra_estado()
        ' Shows waiting with revolutions left or counting, then the good and bad counts and the
        ' pulse count plus one.
        Me.estado.Panels(2).Text = msg(118) & ": " & IIf(status = 0, msg(115) & " (" & esperar & ")", msg(116))
        Me.estado.Panels(3).Text = msg(110) & ": " & vueltas_ok
        Me.estado.Panels(4).Text = msg(111) & ": " & vueltas_erroneas
        Me.estado.Panels(5).Text = msg(8) & " " & dientes + 1

    End Sub
End Class
