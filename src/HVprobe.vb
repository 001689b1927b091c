''' <summary>
''' Declares bindings into HVProbe.dll for high-voltage probes: the system is opened and closed as a
''' whole, each probe is opened and closed by integer ID, and an open probe's attributes, status and
''' meter readings are read into the structures declared here. Every function returns an Integer
''' that is compared against the HVP_ERR constants.
''' </summary>
Module HVProbe
Public Structure PROBE_INFO
        Public model As Integer
        Public version As UInteger
        Public serialnum As UInteger
        Public vscale_dc As Double
        Public vscale_ac As Double
        ''' <summary>
        ''' Because Declare defaults to ANSI, this is marshaled as a fixed 128-byte inline buffer,
        ''' so at most 127 characters come back before the terminator.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128)> Public firmware_info As String
End Structure

Public Structure METER_DATA
    Public meter_dc As Double
    Public meter_ac As Double
    Public meter_min As Double
    Public meter_max As Double
    Public meter_t As Double
End Structure

Public Const MAX_NUM_PROBES = 16 ' Do not change this value.
''' <summary>
''' Success is 0 and every listed failure code is negative.
''' </summary>
Public Const HVP_ERR_OK = 0
Public Const HVP_ERR_DEVICE_MALLOC = -1
Public Const HVP_ERR_DEVICE_OPEN = -2
Public Const HVP_ERR_READ_OPEN = -3
Public Const HVP_ERR_WRITE_OPEN = -4
Public Const HVP_ERR_READ = -5
Public Const HVP_ERR_WRITE = -6
Public Const HVP_ERR_PROBE_ID = -7
Public Const HVP_ERR_CHECKSUM = -8
Public Const HVP_ERR_PROBE_CLOSED = -9
Public Const HVP_ERR_DEVICE_PARAM = -10

Public Const HVP_STATUS_ALARM = 1

Declare Function HVP_OpenSystem Lib "HVProbe.dll" Alias "HVP_OpenSystem" () As Integer
Declare Function HVP_CloseSystem Lib "HVProbe.dll" Alias "HVP_CloseSystem" () As Integer
Declare Function HVP_OpenProbe Lib "HVProbe.dll" Alias "HVP_OpenProbe" (ByVal ProbeID As Integer) As Integer
Declare Function HVP_CloseProbe Lib "HVProbe.dll" Alias "HVP_CloseProbe" (ByVal ProbeID As Integer) As Integer
''' <summary>
''' The DLL fills the caller's structure in place, so field order and types here must match the
''' native layout.
''' </summary>
Declare Function HVP_GetAttributes Lib "HVProbe.dll" Alias "HVP_GetAttributes" (ByVal ProbeID As Integer, ByRef info As PROBE_INFO) As Integer
Declare Function HVP_GetStatus Lib "HVProbe.dll" Alias "HVP_GetStatus" (ByVal ProbeID As Integer, ByRef Status As Integer) As Integer
''' <summary>
''' Five Doubles, 40 bytes, are written in declaration order.
''' </summary>
Declare Function HVP_GetMeters Lib "HVProbe.dll" Alias "HVP_GetMeters" (ByVal ProbeID As Integer, ByRef Data As METER_DATA) As Integer
End Module
