' Declares the COMM32 library entry points for connecting, recording, scaling and reading
' channels. It also holds shared sampling and ADC constants, plus Windows registry functions and
' access-right constants. Option Strict Off lets these Short and Double constants mix with other
' numeric types without explicit conversions.
Option Strict Off
Option Explicit On 
Imports System
Imports System.Text
Imports System.Threading.Thread
Friend Module commsDLL

    ' ADC resolution is 10 bits, internally it is scaled up to 16 bits
    Public Const MAX_PWM As Short = 1023
    ''' <summary>
    ''' 1023 is the largest value a 10-bit reading can hold (2^10 - 1).
    ''' </summary>
    Public Const POT_ADC_RESOLUTION As Short = 1023

    Public Const SAMPLES_PER_SECOND As Short = 1000
    ''' <summary>
    ''' Seconds between samples: 1 / 1000 = 0.001.
    ''' </summary>
    Public Const INTERVAL As Double = 1 / SAMPLES_PER_SECOND

    Public port As Short

    ' COMM32 - Info to PC
    Declare Ansi Function COMM_Open_Connection Lib "COMM32.dll" (ByVal port As Short) As Short
    Declare Ansi Sub COMM_Close_Connection Lib "COMM32.dll" ()
    Declare Ansi Function COMM_Get_CH_Value Lib "COMM32.dll" (ByVal ch As Short, ByVal pNext As Integer) As Single
    Declare Ansi Function COMM_Get_CH_Raw Lib "COMM32.dll" (ByVal ch As Short) As Integer
    Declare Ansi Function COMM_Get_FIFO_Size Lib "COMM32.dll" () As Short

    Declare Ansi Sub COMM_Start_Record Lib "COMM32.dll" ()
    Declare Ansi Sub COMM_Stop_Record Lib "COMM32.dll" ()
    Declare Ansi Sub COMM_Set_Scales Lib "COMM32.dll" (ByVal ch As Short, ByVal newScale_ As Single, ByVal newOffset As Single)
    ''' <summary>
    ''' MarshalAs LPStr hands the library a null-terminated ANSI copy of the text.
    ''' </summary>
    Declare Ansi Sub COMM_Output Lib "COMM32.dll" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal c As String)
    Declare Ansi Function COMM_Is_Connected Lib "COMM32.dll" () As Short
    ''' <summary>
    ''' The StringBuilder is the buffer the library writes the message into, so its capacity must be
    ''' large enough before the call.
    ''' </summary>
    Declare Ansi Function COMM_Get_Text_Msg Lib "COMM32.dll" (ByVal msg As StringBuilder) As Short
    ' END


    ' Obtains the port option for Serial communications.
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Int32, ByVal lpSubKey As String, ByVal ulOptions As Int32, ByVal samDesired As Int32, ByVal phkResult As Int32) As Int32
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Int32) As Int32
    Private Declare Function RegEnumValue Lib "advapi32.dll" Alias "RegEnumValueA" (ByVal hKey As Int32, ByVal dwIndex As Int32, ByVal lpValueName As String, ByVal lpcbValueName As Int32, ByVal lpReserved As Int32, ByVal lpType As Int32, ByVal lpData As String, ByVal lpcbData As Int32) As Int32

    ' For Windows API constants for registry APIs
    Private Const READ_CONTROL As Int32 = &H20000
    Private Const HKEY_LOCAL_MACHINE As Int32 = &H80000002
    Private Const KEY_QUERY_VALUE As Int32 = &H1
    Private Const KEY_ENUMERATE_SUB_KEYS As Int32 = &H8
    Private Const KEY_NOTIFY As Int32 = &H10
    Private Const SYNCHRONIZE As Int32 = &H100000
    Private Const STANDARD_RIGHTS_READ As Int32 = (READ_CONTROL)
    ''' <summary>
    ''' Worked value: &amp;H20000 Or &amp;H1 Or &amp;H8 Or &amp;H10 = &amp;H20019; SYNCHRONIZE's bit
    ''' is not among these, so masking it out leaves &amp;H20019.
    ''' </summary>
    Private Const KEY_READ As Int32 = ((STANDARD_RIGHTS_READ Or KEY_QUERY_VALUE Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY) And (Not SYNCHRONIZE))
    Private Const ERROR_SUCCESS As Long = 0
    ''' <summary>
    ''' 259 is the code RegEnumValue returns once the index passes the last value, which ends an
    ''' enumeration loop.
    ''' </summary>
    Private Const ERROR_NO_MORE_ITEMS As Long = (259)
    Private Const REG_DWORD As Integer = 4

End Module
