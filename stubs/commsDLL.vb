' Stand-in for the native link library (DLL) that part 001 reaches its dyno through, and for the
' dyno behind it; neither is to be had here. In part 001 the port the program opens (modulo.com)
' is this library's link, so class comms is here (part 002 uses stubs/comms.vb): port n answers
' when the file COM<n> is in the folder the program started in. The machine takes part 002's
' commands: "R" and "S" start and stop its data, frames "O" (PWM), "R" (rpm set-point), "P", "I",
' "T" (settings), and "&" asks for its settings. It samples at a fixed rate (RATE per second while
' sending data, IDLE_RATE otherwise), each sample computed from what it was told: PWM or set-point
' -> crank speed -> crank angle -> rod position -> position sensor counts; spring and damper on the
' rod -> load cell counts; temperature from the damper's work. Records wait in fifo until
' COMM_Read_FIFO takes one: {0, time s, position counts, load cell counts, degC, crank rpm}, or
' {key, value} for a reply ("#" its version, "P", "I", "T", "X" its settings).
Imports System.IO
Imports System.Collections.Generic

Module commsDLL
    Public fifo As New Queue(Of Double())

    Public Sub COMM_Init()
        fifo.Clear()
    End Sub

    Public Sub COMM_Close_Connection()
        com.Close()
        serie = False
    End Sub

    Public Function COMM_Is_Connected() As Integer
        Return IIf(com.IsOpen AndAlso File.Exists(com.PortFile), 1, 0)
    End Function

    ' Data on and off
    Public Sub COMM_Start_Record()
        com.Write("R")
    End Sub

    Public Sub COMM_Stop_Record()
        com.Write("S")
    End Sub

    Public Sub COMM_OutputB(ByVal b As Byte)
        com.Write(New Byte() {b})
    End Sub

    Public Sub COMM_SetPwm(ByVal pwm As Integer)
        enviar("O", pwm)
    End Sub

    Public Function COMM_Get_FIFO_Size() As Integer
        Machine.Run()
        Return fifo.Count
    End Function

    ''' <summary>Takes the oldest record, or Nothing when there is none.</summary>
    Public Function COMM_Read_FIFO() As Double()
        If fifo.Count = 0 Then Return Nothing
        Return fifo.Dequeue()
    End Function
End Module

''' <summary>The library's port to the machine, with the members the program calls.</summary>
Public Class comms
    Public Enum DataParity
        Parity_None = 0
    End Enum

    Public Enum DataStopBit
        StopBit_1 = 1
    End Enum

    Private ReadOnly folder As String = Directory.GetCurrentDirectory()
    Public PortFile As String
    Private open_ As Boolean

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return open_
        End Get
    End Property

    Public Sub Open(port As Integer, baud As Integer, dataBits As Integer, parity As DataParity, stopBits As DataStopBit, bufferSize As Integer)
        Close()
        PortFile = Path.Combine(folder, "COM" & port)
        If Not File.Exists(PortFile) Then Throw New IOException("COM" & port & ": port not found")
        open_ = True
        Machine.Connect()
    End Sub

    ' The ports there are, by the names the program parses ("COM<n>")
    Public Function GetPortNames() As String()
        Dim names As New List(Of String)
        For Each f As String In Directory.GetFiles(folder, "COM*")
            f = Path.GetFileName(f)
            If IsNumeric(Mid(f, 4)) Then names.Add(f)
        Next
        Return names.ToArray()
    End Function

    Public Sub Close()
        open_ = False
        fifo.Clear()
    End Sub

    Public Sub Write(buf As Byte())
        If open_ AndAlso File.Exists(PortFile) Then Machine.Receive(buf)
    End Sub

    Public Sub Write(text As String)
        Dim buf(text.Length - 1) As Byte
        For i As Integer = 0 To text.Length - 1
            buf(i) = CByte(Asc(text(i)) And &HFF)
        Next
        Write(buf)
    End Sub
End Class

''' <summary>The dyno: crank, shock absorber, sensors and controller.</summary>
Public Class Machine
    Public Const RATE As Integer = 500, IDLE_RATE As Integer = 20
    Public Const VERSION_NUMBER As Integer = 210
    ''' <summary>Crank speed at PWM 1023 (open loop); time constants of the drive and of its brake (at 0), s.</summary>
    Public Const MAX_RPM As Single = 400, DRIVE_TAU As Single = 0.15, BRAKE_TAU As Single = 0.02
    ''' <summary>Stroke, mm; position sensor: counts at the lowest rod position and mm over 65536 counts.</summary>
    Public Const STROKE As Single = 50, POT_BASE As Integer = 9000, POT_MM As Single = 120
    ''' <summary>Shock: gas force at full extension (kg, pushing out), spring rate (kg/mm), damping kg per mm/s.</summary>
    Public Const SPRING_F0 As Single = 20, SPRING_K As Single = 0.8, DAMPING As Single = 0.15
    ''' <summary>Load cell: kg per count and its counts at no load.</summary>
    Public Const LC_KG As Single = 0.01, LC_ZERO As Integer = 37
    Public Const AMBIENT As Single = 22, HEAT_J_PER_K As Single = 400, COOL_TAU As Single = 600

    Public Shared pwm, rpm_set As Integer
    Public Shared closed_loop_set, streaming As Boolean
    Private Shared settings As New Dictionary(Of String, Integer) From {{"P", 3}, {"I", 2}, {"T", 0}, {"X", 120}}
    Public Shared rpm, angle, temperature As Double
    Private Shared t, next_sample As Double
    Private Shared clock As Stopwatch
    Private Shared rx As New List(Of Byte)

    ''' <summary>The link comes up: the machine says its version.</summary>
    Public Shared Sub Connect()
        If clock Is Nothing Then
            clock = Stopwatch.StartNew()
            angle = 2 : temperature = AMBIENT
        End If
        fifo.Enqueue(New Double() {Asc("#"), VERSION_NUMBER})
    End Sub

    ''' <summary>Takes bytes from the program: letters, "X" plus one byte, or frames of key+128, low, high, check.</summary>
    Public Shared Sub Receive(ByVal buf() As Byte)
        Run()
        rx.AddRange(buf)
        Do While rx.Count > 0
            Dim b As Byte = rx(0)
            If b >= 128 Then
                If rx.Count < 4 Then Exit Do
                Dim v As Integer = rx(1) + 256 * rx(2)
                If (rx(0) Xor rx(1) Xor rx(2)) = rx(3) Then Command(Chr(b - 128), v)
                rx.RemoveRange(0, 4)
            ElseIf b = Asc("X") Then
                If rx.Count < 2 Then Exit Do
                settings("X") = rx(1)
                rx.RemoveRange(0, 2)
            Else
                Select Case Chr(b)
                    Case "R" : streaming = True
                    Case "S" : streaming = False
                    Case "&"
                        For Each k As String In settings.Keys
                            fifo.Enqueue(New Double() {Asc(k), settings(k)})
                        Next
                End Select
                rx.RemoveAt(0)
            End If
        Loop
    End Sub

    Private Shared Sub Command(ByVal key As String, ByVal v As Integer)
        Select Case key
            Case "O" : pwm = Math.Min(v, 1023) : closed_loop_set = False
            Case "R" : rpm_set = v : closed_loop_set = True
            Case "P", "I", "T" : settings(key) = v
        End Select
    End Sub

    ''' <summary>Rod position at the crank angle, mm from the bottom of the stroke.</summary>
    Private Shared Function Position() As Double
        Return STROKE / 2 * (1 - Math.Cos(angle))
    End Function

    ''' <summary>Force on the load cell, kg: damping with the speed, less the gas spring.</summary>
    Public Shared Function Force(ByVal x As Double, ByVal v As Double) As Double
        Return DAMPING * v - (SPRING_F0 + SPRING_K * (STROKE - x))
    End Function

    ''' <summary>Steps the machine up to now, queueing a sample at each sample time.</summary>
    Public Shared Sub Run()
        If clock Is Nothing Then Exit Sub
        Dim dt As Double = 1 / RATE
        Dim now As Double = clock.Elapsed.TotalSeconds
        Do While t + dt <= now
            t += dt
            Dim target As Double = IIf(closed_loop_set, rpm_set, pwm / 1023 * MAX_RPM)
            rpm += (target - rpm) * dt / IIf(target = 0, BRAKE_TAU, DRIVE_TAU)
            If target = 0 And rpm < 0.05 Then rpm = 0
            angle += rpm / 60 * 2 * Math.PI * dt
            Dim x As Double = Position()
            Dim v As Double = STROKE / 2 * Math.Sin(angle) * rpm / 60 * 2 * Math.PI
            temperature += (DAMPING * v * v * 0.00981 / HEAT_J_PER_K - (temperature - AMBIENT) / COOL_TAU) * dt
            If t >= next_sample AndAlso com.IsOpen AndAlso File.Exists(com.PortFile) Then
                next_sample = t + IIf(streaming, 1 / RATE, 1 / IDLE_RATE) - dt / 2
                Dim lc As Integer = (CInt(Math.Round(Force(x, v) / LC_KG)) + LC_ZERO) And &HFFFF
                fifo.Enqueue(New Double() {0, t, POT_BASE + CInt(x / POT_MM * 65536), lc, CInt(temperature), rpm})
            End If
        Loop
    End Sub
End Class
