' A COM client's part, usage KEY DRIVE...: COM too creates USBFunc through New.
Module Program

    Sub Main(ByVal args As String())
        Dim usb As New UsbHandle.USBFunc
        For Each drive As String In args.Skip(1)
            Console.WriteLine(drive & " " & usb.IsDriveUsb(drive) & " " & If(usb.GetUSBDriveSerial(drive, args(0)), "(none)"))
        Next
    End Sub

End Module
