' Stand-in for the FTDI USB device enumeration: lists the "ftdi" records of the device file.
Imports RenleTro.Devices

Namespace Global.RenleTro.FTDI

    Public Class FTDI

        Public Enum StatusCode
            FT_OK = 0
            FT_DEVICE_NOT_FOUND = 2
            FT_OTHER_ERROR = 18
        End Enum

        Public Class DeviceInfo
            Public ID As UInteger
            Public SerialNumber As String
            Public Description As String
        End Class

    End Class

    Public Class FTDIUSBPort

        ''' <summary>The FTDI devices present; False with a status when none can be listed.</summary>
        Public Shared Function GetDeviceList(ByRef deviceList As List(Of FTDI.DeviceInfo), ByRef status As FTDI.StatusCode) As Boolean
            deviceList = New List(Of FTDI.DeviceInfo)
            For Each f In DeviceFile.Records("ftdi")
                deviceList.Add(New FTDI.DeviceInfo With {.ID = Convert.ToUInt32(f(1), 16), .SerialNumber = f(2), .Description = "USB RFID reader"})
            Next
            status = If(deviceList.Count = 0, FTDI.StatusCode.FT_DEVICE_NOT_FOUND, FTDI.StatusCode.FT_OK)
            Return status = FTDI.StatusCode.FT_OK
        End Function

    End Class

End Namespace
