''' <summary>Texts frmMain writes to the log when a device or service step fails.</summary>
Public Module MessageStrings
    ''' <summary>
    ''' Every text but the one for ReaderByNumberComplete4digitStr and RFIDsuccessErrStr ends in a
    ''' colon, so detail can follow it on the same line.
    ''' </summary>
    Public Const NoDevicesFoundStr As String = "No FTDI USB devices found:"
    Public Const NoRFIDRdrInitStr As String = "Unable to initialize the RFID reader:"
    Public Const RFIDdonotinitStr As String = "Unable to wire the RFID reader events:"
    Public Const RFIDstopErrorStr As String = "Error stopping the RFID reader:"
    Public Const RFIDconnectErrorStr As String = "Error handling the RFID reader connection change:"
    ''' <summary>
    ''' The only text with a {0} placeholder; it is a format string and needs one argument.
    ''' </summary>
    Public Const RFIDsuccessErrStr As String = "Error handling the RFID tags read: {0}"
    Public Const ReaderByNumberComplete4digitStr As String = "Error reading the tag"
    Public Const RFIDstartwriteErrStr As String = "Unable to start writing the tag:"
    Public Const RFIDwriteErrStr As String = "Error handling the tag write response:"
    Public Const RFIDWriteFailedErrStr As String = "Error reporting the failed write:"
    Public Const RFIDreaderTimeoutStr As String = "Error handling the RFID reader time-out:"
    Public Const RFIDstatechgErr As String = "Error handling the RFID reader state change:"
    Public Const RFIDstartreaderErrStr As String = "Unable to start reading tags:"
    Public Const RFIDStopReadErr As String = "Unable to stop reading tags:"
    Public Const DataWedgeEngine As String = "Barcode scanner engine error:"
End Module
