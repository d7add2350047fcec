' Declares a fixed-layout disk identity structure and native entry points in GetDiskSerial.dll.
' Each entry point takes a drive number and a registration string, and returns either all fields
' at once through the structure or a single field per call.
Imports System.Runtime.InteropServices


Module HDiskInfo

    ''' <summary>
    ''' The fields are laid out in declaration order, and each ByValTStr string is marshalled as an
    ''' inline character array of exactly SizeConst characters. Order and sizes must match the
    ''' native layout.
    ''' </summary>
    Structure DiskInfo
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=20)> Public SerialNumber As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=40)> Public ModelNumber As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=8)> Public RevisionNo As String
        Public BufferSize As Integer
        Public Cylinders As Integer
        Public Heads As Integer
        Public Sectors As Integer
    End Structure

    ''' <summary>
    ''' DiskInfo is passed ByRef, so the native function fills the caller's structure in place.
    ''' </summary>
    Declare Function GetIdeDiskInfo Lib "GetDiskSerial.dll" (ByVal DriveNo As Short, ByRef DiskInfo As DiskInfo, ByVal sRegNumber As String) As Integer
    Declare Function GetSerialNumber Lib "GetDiskSerial.dll" (ByVal DriveNo As Short, ByVal sRegNumber As String) As String
    Declare Function GetModelNumber Lib "GetDiskSerial.dll" (ByVal DriveNo As Short, ByVal sRegNumber As String) As String
    Declare Function GetRevisionNo Lib "GetDiskSerial.dll" (ByVal DriveNo As Short, ByVal sRegNumber As String) As String
    ''' <summary>
    ''' These getters return Short, while the matching structure fields are Integer.
    ''' </summary>
    Declare Function GetBufferSize Lib "GetDiskSerial.dll" (ByVal DriveNo As Short, ByVal sRegNumber As String) As Short
    Declare Function GetCylinders Lib "GetDiskSerial.dll" (ByVal DriveNo As Short, ByVal sRegNumber As String) As Short
    Declare Function GetHeads Lib "GetDiskSerial.dll" (ByVal DriveNo As Short, ByVal sRegNumber As String) As Short
    Declare Function GetSectors Lib "GetDiskSerial.dll" (ByVal DriveNo As Short, ByVal sRegNumber As String) As Short
End Module
