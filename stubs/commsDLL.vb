' Stand-in for the native link library (DLL) that part 001 drives the dyno through, which is not to
' be had here. It keeps only the members 001's code calls, and talks to the machine over the
' program's serial port (modulo.com, the comms stand-in), as part 002 does. Samples that come in
' wait in fifo until state_machine.ReadFifo takes them.
Imports System.Collections.Generic

Module commsDLL
    Public fifo As New Queue(Of Single())

    Public Sub COMM_Init()
        fifo.Clear()
    End Sub

    Public Sub COMM_Close_Connection()
        com.Close()
        serie = False
    End Sub

    Public Function COMM_Is_Connected() As Integer
        Return IIf(com.IsOpen, 1, 0)
    End Function

    ' Streaming on and off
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
        Return fifo.Count
    End Function
End Module
