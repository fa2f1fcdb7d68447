Option Strict Off
Option Explicit On

''' <summary>
''' Recording state and the link to the machine: the port, the connection flags and the test being
''' recorded.
''' </summary>
Module state_machine
    Public Enum ST_REC
        ST_NODATA
        ST_DATA_IDLE
        ST_SPRING_TEST
    End Enum
    Public status_record As ST_REC = ST_REC.ST_NODATA

    ''' <summary>1 while data arrives from the machine, 0 otherwise.</summary>
    Public conectado As Short
    ''' <summary>Set when the machine answered since the last tmrRun tick.</summary>
    Public eco As Boolean
    Public ultimo_ensayo As Single
    Friend frmConfiguracion_ As frmConfiguracion
    Public fauto As frmAuto

    Public speed_filter_size As Integer
    Public filter_size As Double
    Public pot_pos_min As Single
    Public moving_up As Integer
    Public primera_calibracion As Boolean
    Public NewLap As Boolean
    Public test_spring As New TestDoc

    ''' <summary>
    ''' Opens port p (closing the one open) and starts reading it. Returns True only when Open
    ''' raises no error; otherwise shows the error unless nomsg.
    ''' </summary>
    Public Function OpenPort(ByRef p As Short, Optional ByVal nomsg As Boolean = False) As Boolean
        puerto = p
        serie = False
        If com.IsOpen Then
            com.Close()
        End If
        On Error GoTo e1

        com.Open(p, 115200, 8, comms.DataParity.Parity_None, comms.DataStopBit.StopBit_1, 32000)
        frmMain.DefInstance.tmrReadCommData.Enabled = True
        serie = com.IsOpen
        OpenPort = True
        Exit Function
e1:
        If Not nomsg Then
            MsgBox(Err.Description, MsgBoxStyle.Information, "COM" & CStr(puerto))
        End If
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Runs after each read of the FIFO: with no answer from the machine the link is shown as down
    ''' and the channel values are zeroed.
    ''' </summary>
    Public Sub CheckConnection()
        If eco Then Exit Sub
        If conectado = 0 Then Exit Sub
        conectado = 0
        Dim i As Integer
        For i = 0 To UBound(ch_value)
            ch_value(i) = 0
        Next i
    End Sub

    ''' <summary>Stops the machine's data stream; nothing is recorded afterwards.</summary>
    Public Sub StopDataTransfer()
        COMM_Stop_Record()
        status_record = ST_REC.ST_NODATA
    End Sub

    Public Sub ReadFifo()
        Throw New NotImplementedException("ReadFifo")
    End Sub

    Public Sub BotonPulsado()
        Throw New NotImplementedException("BotonPulsado")
    End Sub

    Public Sub EndOfTest()
        Throw New NotImplementedException("EndOfTest")
    End Sub

    Public Sub StartCalibration()
        Throw New NotImplementedException("StartCalibration")
    End Sub

    Public Sub StopCalibration()
        Throw New NotImplementedException("StopCalibration")
    End Sub

    Public Sub MoveToPos(ByVal target As Integer)
        Throw New NotImplementedException("MoveToPos")
    End Sub
End Module
