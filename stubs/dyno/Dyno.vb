' Stand-in for the shock-absorber dyno's controller, the device on the serial link of part 002
' (protocol: the program's frmMain.PortAndGraphs.vb tmrReadCommPort_Tick / ProcesarDato and modulo.enviar).
' It runs on the other end of a pseudo-terminal pair made by socat and computes what it sends from
' its state: the speed set-point (O/R frames) ramps the crank speed; a wheel of T teeth with one
' missing gives one period frame ("0") per present tooth; the load cell ("1", raw counts) reads a
' damper force of the crank's linear speed, a spring term and the static load; "2" is the
' temperature. Idle it sends "#SHK <version>" twice a second.
'   mono dyno.exe PORT [control=FILE]
' Commands, one a line on standard input (or on the FIFO named by control=):
'   load KG    static load on the load cell       temp C    temperature
'   button     the machine's start/stop button    bad N     drop a pulse in each of the next N whole turns
'   off, on    power off (silent, deaf) and on     state     print the state       quit
Module Dyno
    Const CLK As Double = 115200         ' period ticks per second
    Const ZERO_DEV As Integer = 1        ' load-cell count at no load
    Const SCALE_DEV As Double = 0.01     ' kg per load-cell count
    Const CRAWL As Double = 5            ' rpm the motor starts turning at
    Const RAMP As Double = 1.1           ' largest speed change per tooth
    Const MIN_RPM As Double = 2          ' below this the motor stands
    Const STROKE As Double = 50          ' mm
    Const CONROD As Double = 50          ' mm
    Const ANGLE As Double = 0            ' index tooth's crank angle, degrees
    Const SPRING As Double = 0.1         ' kg per mm
    Const VSD As Double = 400            ' rpm at the drive's full scale (1023)
    Const VERSION As String = "2.0"

    Private controlFile As String = ""   ' FIFO or file of control lines, else standard input
    Private port, portOut As FileStream         ' one to read, one to write: a read waiting for input holds the stream
    Private ReadOnly gate As New Object
    Private ReadOnly clock As Stopwatch = Stopwatch.StartNew()
    Private streaming, paused, off As Boolean
    Private rpmSet, rpm As Double
    Private teeth As Integer = 120, teethSet As Integer = 120
    Private kp As Integer = 3, ki As Integer = 1, offs As Integer = 0, zeroSet As Integer, scaleSet As Integer
    Private tooth As Integer                 ' last tooth position passed (0 = index tooth)
    Private tNext, tLast As Double           ' time of the next tooth, and of the last pulse sent
    Private loadKg As Double, tempC As Double = 25
    Private badTurns As Integer, dropped As Boolean
    Private stopAt As Integer = -1, stopArmed As Boolean

    Sub Main(args As String())
        If args.Length > 1 AndAlso args(1).StartsWith("control=") Then controlFile = args(1).Substring(8)
        port = New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        portOut = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim reader As New Thread(AddressOf ReadPort) With {.IsBackground = True}
        reader.Start()
        Dim control As New Thread(AddressOf ReadControl) With {.IsBackground = True}
        control.Start()
        Say("dyno on " & args(0))
        Simulate()
    End Sub

    Private Sub Say(text As String)
        Console.WriteLine(text)
    End Sub

    Private Sub Send(bytes As Byte())
        If bytes.Length = 0 Then Exit Sub
        SyncLock portOut
            Try
                portOut.Write(bytes, 0, bytes.Length)
                portOut.Flush()
            Catch ex As IOException
                Environment.Exit(0)
            End Try
        End SyncLock
    End Sub

    Private Sub Frame(out As List(Of Byte), key As Integer, value As Integer)
        out.Add(CByte(key)) : out.Add(CByte(value And 255)) : out.Add(CByte((value >> 8) And 255))
    End Sub

    Private Sub Line(out As List(Of Byte), text As String)
        For Each c As Char In text : out.Add(CByte(AscW(c))) : Next
        out.Add(13)
    End Sub

    ' ---- mechanics ----
    Private Function Phi(k As Integer) As Double
        Return (ANGLE + k * 360.0 / teeth) * Math.PI / 180
    End Function

    ' Linear speed of the rod in mm/s (positive = extension) at crank angle p (direction -1, crank and conrod)
    Private Function Speed(p As Double) As Double
        Dim r As Double = STROKE / 2, l As Double = CONROD
        Dim w As Double = 2 * Math.PI * rpm / 60
        Return w * (r * Math.Cos(p) - r * r * Math.Sin(p) * Math.Cos(p) / Math.Sqrt(l * l - r * r * Math.Cos(p) ^ 2))
    End Function

    ' Force in kg: a digressive damper of the speed, a spring term of the rod travel, the static load
    Private Function Force(p As Double, v As Double) As Double
        Dim damper As Double
        If v >= 0 Then
            damper = 1.2 * Math.Min(v, 50) + 0.4 * Math.Max(v - 50, 0)
        Else
            damper = -(0.6 * Math.Min(-v, 50) + 0.2 * Math.Max(-v - 50, 0))
        End If
        Return damper + SPRING * STROKE / 2 * Math.Sin(p) + loadKg
    End Function

    Private Function LoadRaw(kg As Double) As Integer
        Return (ZERO_DEV + CInt(Math.Round(kg / SCALE_DEV))) And &HFFFF
    End Function

    Private Function TempRaw() As Integer
        Return CInt(Math.Round(tempC)) And &HFFFF
    End Function

    Private Function Target() As Double
        If paused OrElse rpmSet < MIN_RPM Then Return 0
        Return Math.Min(rpmSet, VSD)
    End Function

    ' The crank reaches the next tooth position: a pulse (unless it is the missing tooth), then the speed ramps
    Private Sub NextTooth(out As List(Of Byte))
        Dim t As Double = tNext
        tooth = (tooth + 1) Mod teeth
        If tooth = 0 Then
            dropped = False
            If stopAt >= 0 Then stopArmed = True
        End If
        Dim present As Boolean = tooth <> teeth - 1
        If present AndAlso badTurns > 0 AndAlso Not dropped AndAlso tooth = teeth \ 2 Then
            dropped = True : badTurns -= 1 : present = False
        End If
        If present Then
            If streaming Then
                Frame(out, AscW("1"c), LoadRaw(Force(Phi(tooth), Speed(Phi(tooth)))))
                Frame(out, AscW("0"c), CInt(Math.Max(1, Math.Min(65535, Math.Round((t - tLast) * CLK)))))
            End If
            tLast = t
        End If
        If stopArmed AndAlso tooth = stopAt Then
            rpm = 0 : rpmSet = 0 : stopAt = -1 : stopArmed = False
            Say("stopped at tooth " & tooth)
            Exit Sub
        End If
        Dim goal As Double = Target()
        If rpm < goal Then rpm = Math.Min(goal, rpm * RAMP) Else If rpm > goal Then rpm = Math.Max(goal, rpm / RAMP)
        If rpm < MIN_RPM Then
            rpm = 0
            Say("stopped at tooth " & tooth)
            Exit Sub
        End If
        tNext = t + 60 / rpm / teeth
    End Sub

    Private Sub Simulate()
        Dim lastIdle, lastStill, lastTemp As Double
        Do
            Thread.Sleep(5)
            Dim now As Double = clock.Elapsed.TotalSeconds
            Dim out As New List(Of Byte)
            SyncLock gate
                If off Then Continue Do
                If rpm = 0 AndAlso Target() > 0 Then
                    teeth = teethSet
                    rpm = Math.Min(Target(), CRAWL)
                    tLast = now : tNext = now + 60 / rpm / teeth
                    Say("turning")
                End If
                Do While rpm > 0 AndAlso tNext <= now
                    NextTooth(out)
                Loop
                If Not streaming Then
                    If now - lastIdle >= 0.5 Then Line(out, "#SHK " & VERSION) : lastIdle = now
                ElseIf rpm = 0 AndAlso now - lastStill >= 0.04 Then
                    Frame(out, AscW("1"c), LoadRaw(Force(Phi(tooth), 0)))
                    Frame(out, AscW("2"c), TempRaw())
                    lastStill = now
                ElseIf now - lastTemp >= 0.2 Then
                    Frame(out, AscW("2"c), TempRaw())
                    lastTemp = now
                End If
            End SyncLock
            Send(out.ToArray())
        Loop
    End Sub

    ' ---- what the program sends ----
    Private Sub ReadPort()
        Dim pend As New List(Of Byte)
        Dim last As Double
        Try
            Do
                Dim b As Integer = port.ReadByte()
                If b < 0 Then Exit Do
                Dim now As Double = clock.Elapsed.TotalSeconds
                ' an X whose tooth count does not follow within 100 ms is dropped
                If pend.Count = 1 AndAlso pend(0) = AscW("X"c) AndAlso now - last > 0.1 Then pend.Clear()
                last = now
                pend.Add(CByte(b))
                SyncLock gate
                    If off Then pend.Clear() Else Parse(pend)
                End SyncLock
            Loop
        Catch ex As IOException
        End Try
        Say("port closed")
        Environment.Exit(0)
    End Sub

    Private Sub Parse(pend As List(Of Byte))
        Do While pend.Count > 0
            Dim c As Integer = pend(0)
            If c >= &H80 Then
                If pend.Count < 4 Then Exit Sub
                If (pend(0) Xor pend(1) Xor pend(2)) = pend(3) Then
                    Command(ChrW(c - 128), pend(1) + 256 * pend(2))
                    pend.RemoveRange(0, 4)
                Else
                    pend.RemoveAt(0)
                    Do While pend.Count > 0 AndAlso pend(0) < &H80 : pend.RemoveAt(0) : Loop
                End If
            ElseIf c = AscW("X"c) Then
                If pend.Count < 2 Then Exit Sub
                If pend(1) > 2 Then teethSet = pend(1)
                If rpm = 0 Then teeth = teethSet
                Say("teeth " & teethSet)
                pend.RemoveRange(0, 2)
            Else
                Select Case ChrW(c)
                    Case "R"c : streaming = True : paused = False
                    Case "S"c : streaming = False : paused = stopAt < 0   ' a pending K stop still ends at its tooth
                    Case "&"c
                        Dim out As New List(Of Byte)
                        Frame(out, &HD0, kp) : Frame(out, &HC9, ki) : Frame(out, &HD4, offs) : Frame(out, &HD8, teethSet)
                        Line(out, "#SHK " & VERSION)
                        Send(out.ToArray())
                End Select
                pend.RemoveAt(0)
            End If
        Loop
    End Sub

    Private Sub Command(key As Char, v As Integer)
        Select Case key
            Case "O"c
                rpmSet = v * VSD / 1023
                If v > 0 Then paused = False
            Case "R"c
                rpmSet = v
                If v > 0 Then paused = False
            Case "K"c
                stopAt = v Mod teeth : stopArmed = False
            Case "Z"c : zeroSet = v
            Case "["c : scaleSet = v
            Case "P"c : If v <= 6 Then kp = v
            Case "I"c : If v <= 4 Then ki = v
            Case "T"c : offs = If(v > 127, v - 256, v)
        End Select
        Say(key & " " & v)
    End Sub

    ' ---- the person at the machine ----
    Private Sub ReadControl()
        Do
            Dim input As TextReader = Console.In
            If controlFile <> "" Then input = New StreamReader(controlFile)
            Do
                Dim text As String = input.ReadLine()
                If text Is Nothing Then Exit Do
                Act(text.Trim().Split(" "c))
            Loop
            If controlFile = "" Then Exit Sub
            input.Dispose()
        Loop
    End Sub

    Private Sub Act(w As String())
        SyncLock gate
            Select Case w(0)
                Case "load" : loadKg = Val(w(1))
                Case "temp" : tempC = Val(w(1))
                Case "bad" : badTurns = CInt(Val(w(1))) : dropped = True   ' from the next whole turn on
                Case "off" : off = True : streaming = False : rpm = 0 : rpmSet = 0
                Case "on" : off = False
                Case "button" : Send(New Byte() {AscW("@"c), 0})
                Case "quit" : Environment.Exit(0)
                Case "state", ""
                Case Else : Say("? load KG | temp C | button | bad N | state | quit") : Exit Sub
            End Select
            Say(String.Format("rpm {0:0.0} set {1:0.0} tooth {2}/{3} streaming {4} load {5} temp {6} kp {7} ki {8} zero {9} scale {10}",
                              rpm, rpmSet, tooth, teeth, streaming, loadKg, tempC, kp, ki, zeroSet, scaleSet))
        End SyncLock
    End Sub
End Module
