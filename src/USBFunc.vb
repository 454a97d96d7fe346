''' <summary>
''' Exposes USB drive queries to COM clients by delegating to a new USB_Serial instance on each
''' call, so no state is shared between calls.
''' </summary>
<ComClass(USBFunc.ClassId, USBFunc.InterfaceId, USBFunc.EventsId)> _
Public Class USBFunc

#Region "COM GUIDs"
    ''' <summary>
    ''' COM clients bind to these GUIDs, so changing them breaks existing registrations.
    ''' </summary>
    Public Const ClassId As String = "98349785-8BE2-4604-848D-F5B103D61715"
    Public Const InterfaceId As String = "36613EE9-125F-493d-9968-771E18C2226A"
    Public Const EventsId As String = "A036F02F-F87E-4548-A536-7DD7EA8E62B5"
#End Region

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function GetUSBDriveSerial(ByVal DriveName As String, ByVal DriveID As String) As String
        Dim sn As USB_Serial = New USB_Serial
        ' If DriveID differs from this fixed key, the result is never assigned and the caller gets
        ' Nothing.
        If DriveID = "CHANGE_ME_DRIVE_KEY" Then GetUSBDriveSerial = sn.GetSerialNumber(DriveName)

        Exit Function

    End Function

    Public Function IsDriveUsb(ByVal DriveName As String) As Boolean
        Dim sn As USB_Serial = New USB_Serial
        Return sn.IsDriveTypeUsb(DriveName)
    End Function

End Class
