Imports UsbHandle
Imports Xunit

Public Class USBFuncTests

    Public Sub New()
        ' xUnit runs the constructor before each test, so every test reads drives.txt from beside
        ' the test binaries.
        Environment.SetEnvironmentVariable("WMI_STANDIN", IO.Path.Combine(AppContext.BaseDirectory, "drives.txt"))
    End Sub

    <Fact>
    Public Sub IsDriveUsbTellsUsbDrivesFromOthers()
        Dim func As New USBFunc
        Assert.True(func.IsDriveUsb("e:\"))
        Assert.False(func.IsDriveUsb("C:"))
        ' An empty name stops at the length check and yields False.
        Assert.False(func.IsDriveUsb(""))
    End Sub

    <Fact>
    Public Sub GetSerialNumberGivesTheSerialOfUsbDrivesOnly()
        Dim sn As New USB_Serial
        Assert.Equal("4C5300012307", sn.GetSerialNumber("E:"))
        Assert.Equal("", sn.GetSerialNumber("C:"))
    End Sub

    <Fact>
    Public Sub GetUSBDriveSerialRefusesAWrongKey()
        ' A wrong key must give Nothing rather than a serial.
        Assert.Null(New USBFunc().GetUSBDriveSerial("E:", "wrong key"))
    End Sub

End Class
