' Connects the program to IR modules through the external EXTCOMMS40 library, keeping each
' module's port number in the application's registry settings. ECOMMS_Init asks EXT_Init_ for each
' port, which opens a connection only for a positive port, and stores the port in IR_com.
' ECOMM_Save_Config writes IR_com back under the same setting names, and ECOMM_Close closes each
' module.
Option Strict On
Imports System.Runtime.InteropServices
Module ExtComms
    Public Enum COMMS_ENUM
        COMM_IR0 = 0
        COMM_IR1 = 1
        COMM_IR2 = 2
        COMM_NUMBER = 3
    End Enum
    Public Const COMM_SIMULATION As Integer = 1000
    Public Const IR_MODULES As Integer = 1
    Public IR_com(IR_MODULES) As Integer

    ' COMM40 - Info to PC

    ' Actually we will get info only from IR modules       
    Declare Function COMM_Open_Connection Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM, ByVal port As Integer, Optional ByVal opts As Integer = 0) As Integer

    Declare Function COMM_Get_Status Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM) As Integer
    '  Returns status of connection (close = False)

    Declare Function COMM_Close_Connection Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM) As Integer
    '  Closes connection

    Declare Function COMM_Get_CH_Value Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM, ByVal channel As Integer) As Single
    Declare Function COMM_Get_CH_Raw Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM, ByVal channel As Integer) As Long
    Declare Function COMM_Get_CH_Address Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM, ByVal channel As Integer) As Long
    Declare Function COMM_Get_CH_Name Lib "EXTCOMMS40.dll" (ByVal ch As Integer, ByVal name As String, ByVal unit As String) As Integer
    Declare Function COMM_Get_Status_txt Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM, ByVal stat As String) As Integer
    Declare Function COMM_Send_Command Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM, ByVal cmd As Integer, ByVal value As Integer) As Integer
    Declare Function COMM_Set_Baud_n_Refresh Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM, ByVal baud_rate As Long, ByVal refresh_rate As Integer) As Integer
    Declare Function COMM_Get_CH_Timeout Lib "EXTCOMMS40.dll" (ByVal com_type As COMMS_ENUM, ByVal channel As Integer) As Integer

    Public Sub ECOMMS_Init()
        For a As Integer = 0 To IR_MODULES - 1
            ' COMM_IR0 + a steps through consecutive enum values along with the matching setting
            ' name, so a = 0 gives COMM_IR0 and the key "COMM_IR0".
            IR_com(a) = EXT_Init_(CType(COMMS_ENUM.COMM_IR0 + a, COMMS_ENUM), "COMM_IR" & CStr(a))   '... connect to IR modules
        Next
    End Sub

    Private Function EXT_Init_(ByVal ECOMM_type As COMMS_ENUM, ByVal MOD_NAME As String) As Integer
        Dim port As Integer

        ' A missing setting yields the default -1, and Val returns 0 for text with no leading
        ' number.
        port = CInt(Val(GetSetting(app_name, "COMMS", MOD_NAME, CStr(-1))))
        ' Saving 0 in place of a negative port creates the setting on first run, so the next read
        ' finds 0 instead of -1.
        If port < 0 Then
            port = 0
            SaveSetting(app_name, "COMMS", MOD_NAME, CStr(port))
        End If
        ' The library's return value is ignored, so the caller gets the port whether or not
        ' opening succeeded.
        If port > 0 Then COMM_Open_Connection(ECOMM_type, port)

        Return port
    End Function

    Public Sub ECOMM_Close()
        For a As Integer = 0 To IR_MODULES - 1
            COMM_Close_Connection(CType(COMMS_ENUM.COMM_IR0 + a, COMMS_ENUM))
        Next
    End Sub

    Public Sub ECOMM_Save_Config()
        For a As Integer = 0 To IR_MODULES - 1
            ' Uses the same keys that EXT_Init_ reads, so a port changed in IR_com takes effect at
            ' the next init.
            SaveSetting(app_name, "COMMS", "COMM_IR" & CStr(a), CStr(IR_com(a)))
        Next
    End Sub

End Module

' END
