Option Strict Off
Option Explicit On

''' <summary>
''' The Ethernet (TCP) link to the machine, port 0 in the port list: its settings.
''' </summary>
Module ECOMMS
    Public ecomm_address As String
    Public ecomm_port As Integer

    Public Sub ECOMMS_Init()
        ecomm_address = GetSetting("ShockAnalyzer21", "ecomms", "address", "")
        ecomm_port = Val(GetSetting("ShockAnalyzer21", "ecomms", "port", "0"))
    End Sub

    Public Sub ECOMM_Save_Config()
        SaveSetting("ShockAnalyzer21", "ecomms", "address", ecomm_address)
        SaveSetting("ShockAnalyzer21", "ecomms", "port", Str(ecomm_port))
    End Sub
End Module
