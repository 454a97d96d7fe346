Imports System.Management

''' <summary>
''' Tells whether a drive letter lies on a USB disk and reads that disk's serial, walking WMI from
''' logical disk to partition to physical drive; GetSerialNumber checks for USB first and otherwise
''' returns an empty string.
''' </summary>
Public Class USB_Serial

    ' DriveName may be E:, e: or E:\
    Private Function GetDiskDrive(ByVal DriveName As String) As ManagementObject
        If Len(DriveName) < 2 Then Return Nothing
        ' Only the first two characters, upper-cased, form the DeviceID, so e:\ becomes E:.
        Dim disk As New ManagementObject("Win32_LogicalDisk.DeviceID='" & DriveName.Substring(0, 2).ToUpper() & "'")
        For Each partition As ManagementObject In disk.GetRelated("Win32_DiskPartition")
            For Each drive As ManagementObject In partition.GetRelated("Win32_DiskDrive")
                Return drive
            Next
        Next
        Return Nothing
    End Function

    Public Function IsDriveTypeUsb(ByVal DriveName As String) As Boolean
        Dim drive As ManagementObject = GetDiskDrive(DriveName)
        Return drive IsNot Nothing AndAlso CStr(drive("InterfaceType")) = "USB"
    End Function

    ' The serial is in PNPDeviceID: USBSTOR\DISK&VEN_x&PROD_y&REV_z\SERIAL&0
    Public Function GetSerialNumber(ByVal DriveName As String) As String
        If Not IsDriveTypeUsb(DriveName) Then Return ""
        Dim pnp As String = CStr(GetDiskDrive(DriveName)("PNPDeviceID"))
        Dim serial As String = pnp.Substring(pnp.LastIndexOf("\") + 1)
        ' For ...\4C5300012307&0 this keeps 4C5300012307, the text between the last backslash and
        ' the last ampersand.
        Return serial.Substring(0, serial.LastIndexOf("&"))
    End Function

End Class
