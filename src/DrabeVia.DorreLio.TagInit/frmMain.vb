' Runs a station form that loads a job's components from a core service and lists them in a grid.
' The operator picks one, the form writes a DorreLio128 encoding of it to an RFID tag, then reads
' the tag back to check it. A job number that is typed or scanned goes to the core client, and the
' component list comes back through CoreCallbackHandler.StationItemsEvent into the dataset bound
' to the grid. Writing is a mode machine kept in m_RunMode: btnWrite builds m_Encoding and starts
' a read, one blank tag triggers the write, a successful write starts a verify read, and a
' matching read logs an Observation and marks the row done. Reader, core and scanner events are
' re-posted to the UI thread with BeginInvoke before they touch controls. The core client is
' created only after the reader reports connected, so AppReady needs both connections.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports System.Data
Imports Westwind.Utilities.Configuration
Imports System.Runtime.InteropServices
Imports RenleTro.Logger
Imports RenleTro.DorreLio.Core
Imports DrabeVia.DorreLio.TagStructure
Imports RenleTro.Threading
Imports RenleTro.Communication
Imports RenleTro.FTDI
Imports RenleTro.DorreLio.Core.RealTime
Imports RenleTro.DorreLio.Core.Parser
Imports DrabeVia.DorreLio.TagStructure.DorreLio128
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.RFID.ThingMagic.C1G2
Imports RenleTro.Zebra.BarcodeEngine

Public Class frmMain

    ''' <summary>
    ''' Replaced as a whole by InitRFIDReaderControl and set to Nothing by ShutdownRFIDController.
    ''' Both unwire the handlers from the old instance before dropping it, so events from a
    ''' discarded controller no longer reach this form.
    ''' </summary>
    Private RFIDReaderControl As MXeControl
    Private BarcodeEngine As BarcodeEngine

    ''' <summary>
    ''' Holds the scanner most recently reported as connected, or Nothing after a disconnect; only
    ''' one scanner is kept at a time.
    ''' </summary>
    Private m_scnr As Object
    Private m_LoginID As String
    Private m_SN As String
    ''' <summary>
    ''' Last state reported through StatusChange.
    ''' </summary>
    Private m_lastRFIDState As MXeControl.CtrlState
    Private m_isOrderNbrLookUp As Boolean
    Private ReadFromRfidEncoding As System.Text.Encoding
    Private m_lastECChangeTime As Date
    ''' <summary>
    ''' Built by btnWrite from the selected grid row. StartWriteTag writes it, and verification
    ''' compares what is read back against it. Clear and a new job load set it to Nothing, and
    ''' verify reads then do nothing.
    ''' </summary>
    Private m_Encoding As DorreLio128
    Private m_OrderNbrBarCodeStr As String
    ''' <summary>
    ''' Decoded from the tag read during verification; WriteFailed resets it to Nothing.
    ''' </summary>
    Private m_VerificationEncoding As DorreLio128
    Private m_ReadTagBarCode As String
    Private m_Encoding1 As DorreLio128
    ''' <summary>
    ''' TagDataHexString of the latest single-tag read. It is passed into the Observation logged
    ''' when verification succeeds.
    ''' </summary>
    Private m_BarCodeStr As String

    ''' <summary>
    ''' Decides how tag reads and timeouts are handled. ChangeMode normally sets it, but
    ''' StartWriteTag assigns it directly, which changes no message.
    ''' </summary>
    Private m_RunMode As RunModes
    Private m_OldRunMode As RunModes
    ''' <summary>
    ''' The mode that was current before the latest ChangeMode call.
    ''' </summary>
    Private m_PreviousRunMode As RunModes
    ''' <summary>
    ''' One of the two device IDs accepted when setRFIDReaderSerialNumber scans the USB device list
    ''' for the reader.
    ''' </summary>
    Public Const M6e_DevKit_PID As UInt32 = &H4036001UI

    Private m_CoreController As CoreClientControl
    ''' <summary>
    ''' Last value reported by the core client's ConnectionStatusChanged event. It gates the cabinet
    ''' and asset lookups, while the CoreConnected property asks the controller itself.
    ''' </summary>
    Private m_CoreConnected As Boolean
    Private m_CoreAuthenticated As Boolean
    Private m_CoreAuthorized As Boolean
    Private m_CoreAuthenticateResponse As CoreAuthResponse
    ''' <summary>
    ''' Name from the last successful authentication. It is sent with cabinet lookups and given to
    ''' the barcode dialog, and the options error path blanks it.
    ''' </summary>
    Private m_CoreAuthenticatedUser As String
    ''' <summary>
    ''' Stays empty when no matching USB device is found, and InitRFIDReaderControl then uses the
    ''' configured COM port instead of a serial number.
    ''' </summary>
    Private m_RFIDReaderSerialNbr As String

    Private m_components2Response As ComponentMstr2ListResponse
    Private m_ComponentTable As dsComponentMstr.ComponentsMstrDataTable
    Private m_DsComponentMst As dsComponentMstr
    ''' <summary>
    ''' Grid row handle of the component being written; the verify step uses it to mark or move that
    ''' row.
    ''' </summary>
    Private m_CurrentID As Integer
    ''' <summary>
    ''' Highest _Id handed out to a grid row so far. It is reset to 0 on Clear and on each new job
    ''' load, and moving a verified row to the bottom uses the next value.
    ''' </summary>
    Private m_LastEverIndex As Integer
    ''' <summary>
    ''' Set once an Observation has been logged for the current write attempt, so a second matching
    ''' read in the same attempt is not logged again.
    ''' </summary>
    Private m_hasBeenWritten As Boolean
    ''' <summary>
    ''' Together with m_SuccessBeepPlayed, limits the failure sound and message to once per attempt;
    ''' btnWrite, btnReVerify and btnClear reset all three flags.
    ''' </summary>
    Private m_tagAlreadyFound As Boolean
    Private m_SuccessBeepPlayed As Boolean
    ''' <summary>
    ''' Done flags keyed by grid row index as it was at load time, filled in
    ''' CoreCallbackHandler_StationItemsEvent.
    ''' </summary>
    Private m_RowDone As New Dictionary(Of Integer, Boolean)

    ''' <summary>
    ''' The write path runs LookForTagToWrite, WritingTag, VerifyingTag, then Success or
    ''' VerifyTagFailed, and ReVerifyTag comes from btnReVerify. ChangeModeMsg reacts to only some
    ''' members, and the rest are recorded without any change on screen.
    ''' </summary>
    Protected Enum RunModes

        Initializing
        Initialized
        Ready

        OrderLookUp
        OrderFound
        OrderNotFound

        LookForTagToWrite
        LookingForTags
        TagFoundToWrite 'our plugin returns "Found tag to write"

        TagFound 'Our plugin returns "could not find tag to write"
        TagFound_Invalid 'C2 returns rejected
        TagNotFound

        Success
        ReadyWriteTag

        WritingTag 'waiting for plugin to write tag
        TagWritten 'plugin returns "Write Successful-WriteTag Ready" Does Not apply- makes old model too complicated

        WriteFailed 'plugin returns message
        VerifyingTag 'waiting for plugin to verify tag written
        FoundMultipleTags 'our plugin returns more than one tag found
        TagVerified 'our plugin returns "Tag Verified Succesfully"
        ReVerifyTag
        VerifyTagFailed
        CheckTag
    End Enum

    ''' <summary>
    ''' True when both the reader and the core service are connected. Scanner state and core
    ''' authentication are not part of it.
    ''' </summary>
    Public ReadOnly Property AppReady As Boolean
        Get
            If RFIDReady AndAlso CoreConnected Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property RFIDReady As Boolean
        Get
            If RFIDReaderControl Is Nothing Then Return False
            Return RFIDReaderControl.IsConnected
        End Get
    End Property

    Public ReadOnly Property CoreConnected As Boolean
        Get
            If m_CoreController Is Nothing Then Return False
            Return m_CoreController.IsConnected
        End Get
    End Property
    ''' <summary>
    ''' Only feeds the UI, because AppReady does not check it.
    ''' </summary>
    Public ReadOnly Property BarcodeConnected As Boolean
        Get
            If BarcodeEngine Is Nothing Then Return False
            Return (BarcodeEngine.NumberOfConnectedScanners > 0)
        End Get
    End Property

    Private ReadOnly Property RFIDConnected As Boolean
        Get
            If RFIDReaderControl Is Nothing Then Return False
            Return RFIDReaderControl.IsConnected
        End Get
    End Property

#Region "General/Form"
    ''' <summary>
    ''' Sets up logging, the reader, the barcode engine and the grid binding, then subscribes to
    ''' station item pushes. Any exception skips the remaining steps, and the form still opens with
    ''' whatever was set up before the failure.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ChangeMode(RunModes.Initializing)

            'register the known tag formats
            DorreLio128Factory.Register()

            m_DsComponentMst = New dsComponentMstr

            ' MessageTimeOut_Seconds is in seconds and the timer needs milliseconds; 5 becomes
            ' 5000.
            tmrClearMsg.Interval = App.Configuration.MessageTimeOut_Seconds * 1000

            If App.Configuration.VerboseLoggingEnabled Then
                AppLogger.Add(New FileLogger(LogLevel.Verbose))
            Else
                AppLogger.Add(New FileLogger(LogLevel.Warning))
            End If

            ' Finds the reader serial number first so that InitRFIDReaderControl can open the
            ' reader by serial number instead of by COM port.
            setRFIDReaderSerialNumber()
            InitRFIDReaderControl()
            InitBarcode()

            ReadFromRfidEncoding = New System.Text.UTF8Encoding   'used to convert raw data back to a string

            ' The grid shows the ComponentsMstr table, so clearing or adding rows in
            ' m_DsComponentMst is what changes the grid.
            GridControl1.DataSource = m_DsComponentMst
            GridControl1.DataMember = "ComponentsMstr"
            ' Adds the unbound picture column before the handler that supplies its images is
            ' attached.
            CreateDoneColumn(gvTags)
            AddHandler gvTags.CustomUnboundColumnData, AddressOf gvTags_CustomUnboundColumnData

            AddHandler gvTags.RowStyle, AddressOf gvTags_RowStyle

            ' Handler on a shared callback object; frmMain_Closing removes it so later pushes do
            ' not call into the closed form.
            AddHandler CoreCallbackHandler.StationItemsEvent, AddressOf CoreCallbackHandler_StationItemsEvent

            Me.lblStationName.Text = App.Configuration.StationName
            ' Centers the label horizontally; a form 800 wide with a label 200 wide gives Left =
            ' 400 - 100 = 300.
            Me.lblStationName.Left = (Me.Width / 2) - (Me.lblStationName.Width / 2)

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} Failed during startup", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Stops station pushes first, then the scanner, the reader and the core client. It then ends
    ''' any process named "barcode" that has no main window title.
    ''' </summary>
    Private Sub frmMain_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler CoreCallbackHandler.StationItemsEvent, AddressOf CoreCallbackHandler_StationItemsEvent
        ShutdownBarcodeEngine()
        ShutdownRFIDController()
        ShutdownCoreClient()

        For Each p As Process In Process.GetProcessesByName("barcode")
            If p.MainWindowTitle = "" Then p.Kill()
        Next
    End Sub

    ''' <summary>
    ''' Scans the USB device list for a reader with one of two accepted IDs and stores its serial
    ''' number in memory and in the configuration. When several devices match, the last one wins.
    ''' When SkipRFID_StartUp is set, the field keeps its earlier value, which is Nothing at first.
    ''' </summary>
    Private Sub setRFIDReaderSerialNumber()

        Dim deviceList As List(Of FTDI.DeviceInfo)
        Dim status As FTDI.StatusCode

        If App.Configuration.SkipRFID_StartUp Then
            Exit Sub
        End If

        Try
            deviceList = Nothing
            ' Cleared before the scan, so a reader that is no longer attached leaves the field
            ' empty instead of keeping an old serial number.
            m_RFIDReaderSerialNbr = String.Empty
            status = 0

            If FTDIUSBPort.GetDeviceList(deviceList, status) Then
                For Each device In deviceList
                    If device.ID = &H403A629UI OrElse device.ID = M6e_DevKit_PID Then
                        m_RFIDReaderSerialNbr = device.SerialNumber

                        ' The configuration is written only for a non-empty serial number, so an
                        ' unreadable one never overwrites the stored value.
                        If Not String.IsNullOrEmpty(device.SerialNumber) Then
                            App.Configuration.RFIDReaderSerialNbr = m_RFIDReaderSerialNbr
                            App.Configuration.Write()
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, NoDevicesFoundStr, ex.ToString)
        End Try

    End Sub
#End Region

#Region "RFID Code"

    ''' <summary>
    ''' Shows the message and button state for NewMode before storing it, and records the outgoing
    ''' mode in m_PreviousRunMode.
    ''' </summary>
    Private Sub ChangeMode(NewMode As RunModes)
        UpdateUI(m_RunMode)

        m_PreviousRunMode = m_RunMode

        ChangeModeMsg(NewMode)

        m_RunMode = NewMode

    End Sub
    Private Sub UpdateUI(ByVal aMode As RunModes)

    End Sub
    ''' <summary>
    ''' Updates the buttons and lblMessage for the modes it lists; any other mode leaves the screen
    ''' as it was. The final DoEvents paints the change before the caller goes on to blocking work.
    ''' </summary>
    Private Sub ChangeModeMsg(aMode As RunModes)
        Try
            Select Case aMode
                Case RunModes.Initializing
                    btnReadTag.Enabled = False
                    btnWrite.Enabled = False
                    lblMessage.Text = ("please wait while program initalizes")

                ' Ready is the only mode that enables the read and write buttons, and Initializing
                ' disables them.
                Case RunModes.Ready

                    btnReadTag.Enabled = True
                    btnWrite.Enabled = True
                    lblMessage.Text = "Ready to Read/Write RFID Tags"

                Case RunModes.OrderLookUp
                Case RunModes.OrderFound
                Case RunModes.OrderNotFound
                Case RunModes.LookForTagToWrite
                    btnReVerify.Visible = False
                    lblMessage.Text = "Searching for Tag to Write at Location"

                Case RunModes.FoundMultipleTags
                    ' Modal box, so the caller stops here until the operator presses OK.
                    RenleTro.Windows.Forms.BigMessageBox.Show("More than one Tag Detected-contact support", "Error Writing Tag", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                    lblMessage.Text = "More than one Tag Detected-contact support"


                Case RunModes.WritingTag
                    lblMessage.Text = "writing Tag Information!- Do Not Move Tag"

                Case RunModes.VerifyingTag

                    lblMessage.Text = "Verifying Tag Information!- Do Not Move Tag"

                Case RunModes.Success

                    lblMessage.Text = "Success: Tag Written and Verified Successfully!"

                    ' tmrClearMsg clears the success text after the configured timeout.
                    tmrClearMsg.Enabled = True
                    btnReVerify.Visible = False

                Case RunModes.ReVerifyTag
                    lblMessage.Text = "Re-Verfying Tag Information!- Do Not Move Tag"

                Case RunModes.VerifyTagFailed
                    ' After the first failure, or after a success sound in the same attempt, later
                    ' VerifyTagFailed calls still change the mode but show no new message, play no
                    ' sound and leave btnReVerify as it is.
                    If Not m_tagAlreadyFound And Not m_SuccessBeepPlayed Then
                        m_tagAlreadyFound = True
                        PlaySystemSound("Failed")
                        lblMessage.Text = "FAILED - Tag Already Written to Cabinet or Re-Write"
                        btnReVerify.Visible = True

                    End If

                Case RunModes.TagFound
                    lblMessage.Text = "Found First Html Tag at Location"
                Case RunModes.TagFound_Invalid
                    lblMessage.Text = "found tag at location does not match"
                    ' Forces a repaint of the message right away.
                    Application.DoEvents()
                Case RunModes.TagNotFound
                    lblMessage.Text = "did not find tag at location"

                    Application.DoEvents()
                    ' The UI thread is blocked for 3.5 s with the message on screen. The timeout
                    ' handler then switches straight to Ready.
                    Threading.Thread.Sleep(3500)
            End Select
            Application.DoEvents()
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any existing controller with a new instance and wires events to it. The old
    ''' instance is unwired, shut down if running and released after a 500 ms pause.
    ''' </summary>
    Private Sub InitRFIDReaderControl()

        Try

            'if we are already running
            If Not RFIDReaderControl Is Nothing Then
                UnWireRFIDReaderEvents()
                'shutdown or halt the controller
                If RFIDReaderControl.IsRunning Then
                    RFIDReaderControl.Shutdown()
                End If

                'allow for a moment to complete shutdown
                Threading.Thread.Sleep(500)
                RFIDReaderControl = Nothing

            End If

            'Now create a new rfid reader control
            RFIDReaderControl = New MXeControl

            WireRFIDReaderEvents()

            'if we are already started then attempt to shutdown with a 2 second wait
            If RFIDReaderControl.IsRunning Then

                If RFIDReaderControl.ShutdownWithWait(2000) Then
                    m_reconnectRFIDFlag = False
                End If

            Else
                'Since we are not running try to start the controller
                setRFIDReaderSerialNumber()
                ' In Visual Basic, Nothing compares equal to String.Empty, so a field that was
                ' never set also falls back to the COM port.
                If m_RFIDReaderSerialNbr <> String.Empty Then RFIDReaderControl.SerialNumber = m_RFIDReaderSerialNbr Else RFIDReaderControl.ComPort = App.Configuration.RFIDCOMPort
                RFIDReaderControl.TxPower = App.Configuration.RFIDPwr
                ' Only antenna one is used.
                RFIDReaderControl.Antenna = Antennas.One

                ' Starting does not mean connected; the connection is reported later through
                ' ConnectionStatusChanged.
                RFIDReaderControl.Start()


            End If


        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, NoRFIDRdrInitStr, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Every event added here must also be removed in UnWireRFIDReaderEvents, or a replaced
    ''' controller would keep calling this form.
    ''' </summary>
    Private Sub WireRFIDReaderEvents()

        Try

            AddHandler RFIDReaderControl.ConnectionStatusChanged, AddressOf RFIDReaderControl_ConnectionStatusChanged

            AddHandler RFIDReaderControl.RFIDTagsRead, AddressOf RFIDReaderControl_RFIDTagsRead
            AddHandler RFIDReaderControl.StatusChange, AddressOf RFIDReaderControl_StatusChange
            AddHandler RFIDReaderControl.WriteDataResponse, AddressOf RFIDReaderControl_WriteDataResponse 'lets us know how the tagwrite has gone

            AddHandler RFIDReaderControl.RFIDProcessTimeout, AddressOf RFIDReaderControl_Timeout    'Fires when a process such as starttagread completes

        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDdonotinitStr, ex.ToString)

        End Try

    End Sub

    Private Sub UnWireRFIDReaderEvents()
        Try

            RemoveHandler RFIDReaderControl.ConnectionStatusChanged, AddressOf RFIDReaderControl_ConnectionStatusChanged
            RemoveHandler RFIDReaderControl.RFIDTagsRead, AddressOf RFIDReaderControl_RFIDTagsRead
            RemoveHandler RFIDReaderControl.StatusChange, AddressOf RFIDReaderControl_StatusChange
            RemoveHandler RFIDReaderControl.WriteDataResponse, AddressOf RFIDReaderControl_WriteDataResponse
            RemoveHandler RFIDReaderControl.RFIDProcessTimeout, AddressOf RFIDReaderControl_Timeout

        Catch ex As Exception
            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDdonotinitStr, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Tries a stop that waits up to 3 s. If the controller is still running, it waits another 2 s
    ''' and forces Shutdown, then drops the instance.
    ''' </summary>
    Private Sub ShutdownRFIDController()

        Try

            UnWireRFIDReaderEvents()

            If RFIDReaderControl.IsRunning Then
                RFIDReaderControl.ShutdownWithWait(3000)
            End If

            'now make sure that the controller has stopped
            If RFIDReaderControl.IsRunning Then
                Threading.Thread.Sleep(2000)
                RFIDReaderControl.Shutdown()
            End If

            RFIDReaderControl = Nothing

        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDstopErrorStr, ex.ToString)

        End Try

    End Sub
    Dim m_reconnectRFIDFlag As Boolean
    ''' <summary>
    ''' On connect, the reader's stored serial number is applied and the core client is rebuilt
    ''' using the reader's ActivationKey. On disconnect, the controller is torn down and rebuilt so
    ''' that it keeps trying to reconnect.
    ''' </summary>
    Private Sub RFIDReaderControl_ConnectionStatusChanged(connected As Boolean)

        Try

            If Me.InvokeRequired Then

                ' Reader events can arrive on a non-UI thread, so the call is re-posted to the
                ' form's thread with the same argument, and that second run takes the Else branch.
                Me.BeginInvoke(New MXeControl.ConnectionStatusChangedDelegate(AddressOf RFIDReaderControl_ConnectionStatusChanged), connected)
            Else
                If connected Then
                    ' The label's Tag holds a format string with a {0} slot for the status word;
                    ' the other status labels use the same pattern.
                    lblRFIDConnectStatus.Text = String.Format(lblRFIDConnectStatus.Tag.ToString, "Connected")
                    lblRFIDConnectStatus.BackColor = Color.LimeGreen

                    m_reconnectRFIDFlag = True
                    m_RFIDReaderSerialNbr = App.Configuration.RFIDReaderSerialNbr
                    RFIDReaderControl.SerialNumber = App.Configuration.RFIDReaderSerialNbr
                    ' The core client is tied to the reader: each connect event replaces the core
                    ' client using the reader's activation key.
                    InitializeCoreClient(RFIDReaderControl.ActivationKey)
                Else

                    m_reconnectRFIDFlag = False

                    lblRFIDConnectStatus.Text = String.Format(lblRFIDConnectStatus.Tag.ToString, "Disconnected")
                    lblRFIDConnectStatus.BackColor = Color.Red
                    ShutdownRFIDController()
                    setRFIDReaderSerialNumber()
                    ' A new controller gets a new ConnectionStatusChanged event, so when it
                    ' connects, this handler runs again and brings the core client back.
                    InitRFIDReaderControl()

                End If

                ' Ready is entered only once the core client is also connected; a reader-only
                ' connect leaves the current mode.
                If AppReady Then ChangeMode(RunModes.Ready)

            End If

        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDconnectErrorStr, ex.ToString)

        End Try


    End Sub

    ''' <summary>
    ''' Handles one batch of reads. More than one tag aborts the read. A single tag either starts a
    ''' write (LookForTagToWrite) or is checked against m_Encoding (VerifyingTag, ReVerifyTag). In
    ''' any other mode, a single read only stops the read.
    ''' </summary>
    Private Sub RFIDReaderControl_RFIDTagsRead(c As MXeControl, e As System.Collections.Generic.List(Of RFIDTag))

        ' Checked before re-posting, so reads that arrive while the reader or core is down are
        ' dropped on the reader's thread.
        If Not AppReady Then Exit Sub

        Try

            If Me.InvokeRequired Then

                Me.BeginInvoke(New MXeControl.RFIDTagsReadDelegate(AddressOf RFIDReaderControl_RFIDTagsRead), c, e)

            Else
                If (e.Count > 1) Then
                    StopReadTag()
                    ' The mode is saved before ChangeMode replaces it with FoundMultipleTags, so a
                    ' re-verify that sees several tags can still end as VerifyTagFailed.
                    Dim tempRunMode As RunModes = m_RunMode
                    Application.DoEvents()
                    PlaySystemSound("Failed")
                    ChangeMode(RunModes.FoundMultipleTags)
                    System.Threading.Thread.Sleep(500)

                    If tempRunMode = RunModes.ReVerifyTag Then
                        ChangeMode(RunModes.VerifyTagFailed)

                    End If
                ElseIf (e.Count = 1) Then

                    ' The read is stopped before the tag is handled, so no further batches arrive
                    ' while writing or logging.
                    StopReadTag()
                    m_BarCodeStr = e(0).TagDataHexString


                    Select Case m_RunMode
                        Case RunModes.LookForTagToWrite
                            Dim _tagHexString As String = e.Item(0).FullEPCHexString

                            Dim _encoding As DorreLio128 = Nothing
                            Try
                                _encoding = DorreLio128.TryConvertTagHexToDorreLio128(_tagHexString)
                            Catch ex As Exception
                                _encoding = Nothing
                            End Try

                            ' Only a tag that does not decode as DorreLio128 is written. A decoding
                            ' exception counts as "not decoded". A tag that already decodes is
                            ' refused with a message, and the read stays stopped.
                            If _encoding Is Nothing Then

                                PlaySystemSound("FoundTag")
                                ' Keeps the raw data of the blank tag that is about to be written.
                                m_OrderNbrBarCodeStr = e(0).TagDataHexString

                                ChangeMode(RunModes.WritingTag)

                                ' Writes m_Encoding with the first-write call, and
                                ' WriteDataResponse reports the outcome.
                                StartWriteTag(True)
                            Else

                                RenleTro.Windows.Forms.BigMessageBox.Show("Scanning a RFID Tag that is not a DrabeVia6TagTemplate128 Tag", "Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                            End If
                        Case RunModes.VerifyingTag, RunModes.ReVerifyTag

                            ' With m_Encoding cleared there is nothing to compare, so the read is
                            ' ignored and only the later timeout ends the verify.
                            If Not m_Encoding Is Nothing Then
                                AppLogger.LogMsg(LogLevel.Verbose, "Verifying tag read at the station")

                                Dim _tempTagHexString As String = e(0).FullEPCHexString

                                ' This call has no local Try, unlike the write path, so a decode
                                ' exception goes to the outer Catch and ends in WriteFailed.
                                m_VerificationEncoding = DorreLio128.TryConvertTagHexToDorreLio128(_tempTagHexString)

                                If Not m_VerificationEncoding Is Nothing Then

                                    Dim CompareResult As Integer = m_VerificationEncoding.CompareTo(m_Encoding)
                                    AppLogger.LogMsg(LogLevel.Verbose, "CompareResult-{0}", CompareResult.ToString)

                                    ' Zero means the tag matches the intended encoding. A match
                                    ' after an Observation was already logged in this attempt goes
                                    ' to VerifyTagFailed, like a mismatch does.
                                    If CompareResult = 0 And Not m_hasBeenWritten Then

                                        ' Records the verified tag with the station name, its EPC
                                        ' data, the raw tag data and the decoded filter value and
                                        ' tag type.
                                        Dim new_ob As New Observation(DateAndTime.Now, e(0).EPCData, m_BarCodeStr, 1, 0, App.Configuration.StationName, "", Observation.ObservationType.RTOBTYPE_LOWERCOMPARE_NOREPEATS,
                                             1, m_VerificationEncoding.FilterValue, 0, "", "")
                                        new_ob.TagType = m_VerificationEncoding.TagType


                                        ' The row is marked done only if the core accepts the
                                        ' observation; otherwise the attempt counts as a failed
                                        ' verify.
                                        If m_CoreController.LogObservation(new_ob) Then

                                            m_hasBeenWritten = True
                                            If Not m_SuccessBeepPlayed Then
                                                m_SuccessBeepPlayed = True
                                                PlaySystemSound("Success")

                                            End If

                                            ChangeMode(RunModes.Success)
                                            ' When the user has sorted the grid, the row is marked
                                            ' in place, because moving it would be undone by the
                                            ' sort anyway.
                                            If IsGridSorted() Then
                                                gvTags.SetRowCellValue(m_CurrentID, "colEncodingDone", My.Resources.apply_32x32)
                                                gvTags.SetRowCellValue(m_CurrentID, "col_RowDone", True)

                                            Else
                                                ' Unsorted: the row is copied to a new row with the
                                                ' next _Id, added at the end and marked done, and
                                                ' the original is deleted, so finished rows collect
                                                ' at the bottom.
                                                Dim newrow As dsComponentMstr.ComponentsMstrRow = m_DsComponentMst.ComponentsMstr.NewComponentsMstrRow
                                                Dim oldrow As dsComponentMstr.ComponentsMstrRow = gvTags.GetRow(m_CurrentID).Row
                                                newrow.ItemArray = oldrow.ItemArray.Clone
                                                newrow._Id = m_LastEverIndex + 1
                                                m_LastEverIndex += 1
                                                m_DsComponentMst.ComponentsMstr.AddComponentsMstrRow(newrow)
                                                m_DsComponentMst.ComponentsMstr.AcceptChanges()
                                                gvTags.SetRowCellValue(gvTags.RowCount - 1, "colEncodingDone", My.Resources.apply_32x32)
                                                gvTags.SetRowCellValue(gvTags.RowCount - 1, "col_RowDone", True)

                                                gvTags.DeleteRow(m_CurrentID)
                                            End If

                                            m_DsComponentMst.ComponentsMstr.AcceptChanges()

                                            ' Puts focus back on the first row, which is the next
                                            ' unfinished component when the list is unsorted.
                                            gvTags.MoveFirst()


                                        Else
                                            ChangeMode(RunModes.VerifyTagFailed)
                                        End If
                                    Else
                                        ChangeMode(RunModes.VerifyTagFailed)
                                    End If
                                    'couldnt decode
                                Else
                                    ChangeMode(RunModes.VerifyTagFailed)
                                End If
                            End If


                    End Select

                End If
            End If

        Catch ex As Exception

            AppLogger.LogMsg(LogLevel.Error, RFIDsuccessErrStr, ex.Message)
            ' Any error while handling a read is shown as a failed write with a fixed message, so
            ' the operator sees the attempt ended.
            WriteFailed(ReaderByNumberComplete4digitStr)

        End Try


    End Sub

    ''' <summary>
    ''' Sets the mode without a message, then starts the write with a 5000 ms timeout. False picks
    ''' the reader's rewrite call, but the only call in this form passes True.
    ''' </summary>
    Private Sub StartWriteTag(Optional TagnotWritten As Boolean = True)

        Try

            m_RunMode = RunModes.WritingTag

            If TagnotWritten Then
                RFIDReaderControl.StartWriteTag(5000, m_Encoding.GetFullData)
            Else
                RFIDReaderControl.StartReWriteTag(5000, m_Encoding.GetFullData)

            End If


        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDstartwriteErrStr, ex.ToString)
        End Try
    End Sub

    Private Sub RFIDReaderControl_WriteDataResponse(c As MXeControl, success As Boolean, directive As EPCEncoding, message As String)

        Try
            If Me.InvokeRequired Then
                ' Write results can arrive on another thread; this re-posts them to the UI thread
                ' with the same four arguments.
                Me.BeginInvoke(New MXeControl.WriteDataResponseDelegate(AddressOf RFIDReaderControl_WriteDataResponse), c, success, directive, message)
            Else

                ' if plugin says write was success - proceed to verify it was written

                If success Then

                    ' Only a successful write leads to verification. The message is painted and
                    ' the reader gets 100 ms before the verify read starts, and in this mode that
                    ' read uses the fixed 5 s window.
                    ChangeMode(RunModes.VerifyingTag)
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                    StartReadTag()
                Else
                    WriteFailed(message)

                End If
            End If


        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDwriteErrStr, ex.ToString)

        End Try


    End Sub

    ''' <summary>
    ''' Ends an attempt as failed. The flash timer stops, the decoded verification result is dropped
    ''' and the text in lblMessage is replaced. The failure sound shares its once-per-attempt guard
    ''' with VerifyTagFailed.
    ''' </summary>
    Private Sub WriteFailed(Optional message As String = " ")

        Try

            tmrFlash.Enabled = False

            m_VerificationEncoding = Nothing

            If Not m_tagAlreadyFound And Not m_SuccessBeepPlayed Then
                m_tagAlreadyFound = True
                PlaySystemSound("Failed")
            End If

            ' WriteFailed has no case in ChangeModeMsg, so the message is set just below.
            ChangeMode(RunModes.WriteFailed)

            lblRFIDState.Text = String.Format(lblRFIDState.Tag.ToString, "Failed To Verify")
            lblMessage.Text = "Failed To Verify-" & message & ("-please retry writing it")


        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDWriteFailedErrStr, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' A read window ended with no usable tag. During verification this is a failed verify.
    ''' Otherwise the "not found" message is shown for its 3.5 s pause and the form goes back to
    ''' Ready.
    ''' </summary>
    Private Sub RFIDReaderControl_Timeout(c As MXeControl)

        Try

            If Me.InvokeRequired Then

                Me.BeginInvoke(New MXeControl.RFIDProcessTimeoutDelegate(AddressOf RFIDReaderControl_Timeout), c)

            Else

                If m_RunMode = RunModes.VerifyingTag Or m_RunMode = RunModes.ReVerifyTag Then

                    ChangeMode(RunModes.VerifyTagFailed)

                Else
                    ChangeMode(RunModes.TagNotFound)
                    ChangeMode(RunModes.Ready)

                End If
            End If

        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDreaderTimeoutStr, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the controller state on lblRFIDState and flashes it while reading or writing.
    ''' </summary>
    Private Sub RFIDReaderControl_StatusChange(c As MXeControl, state As MXeControl.CtrlState)

        Try

            If Me.InvokeRequired Then

                Me.BeginInvoke(New MXeControl.StatusChangeDelegate(AddressOf RFIDReaderControl_StatusChange), c, state)

            Else
                m_lastRFIDState = state

                lblRFIDState.Text = String.Format(lblRFIDState.Tag.ToString, state.ToString)

                Select Case state

                    Case MXeControl.CtrlState.Idle
                        tmrFlash.Enabled = False
                        lblRFIDState.BackColor = Color.LimeGreen

                    ' A faulted reader is rebuilt from scratch by InitRFIDReaderControl, in the
                    ' same way as a disconnect.
                    Case MXeControl.CtrlState.Faulted

                        tmrFlash.Enabled = False
                        lblRFIDState.BackColor = Color.Red

                        If Not m_RFIDReaderSerialNbr Is Nothing Then
                            If String.IsNullOrEmpty(m_RFIDReaderSerialNbr.Trim) Then
                            End If
                        End If
                        ' restart reader

                        InitRFIDReaderControl()

                    Case MXeControl.CtrlState.Stopped

                        tmrFlash.Enabled = False
                        lblRFIDState.BackColor = Color.Red


                    Case MXeControl.CtrlState.ReadingTag

                        tmrFlash.Enabled = True

                        lblRFIDState.BackColor = Color.LimeGreen

                    Case MXeControl.CtrlState.WritingTag

                        tmrFlash.Enabled = True
                        lblRFIDState.BackColor = Color.Green

                End Select

            End If

        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDstatechgErr, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Verification reads use a fixed 5 s window, and other reads use RFIDReadTime in seconds; 2.5
    ''' becomes 2500 ms. When the window ends without a result, RFIDProcessTimeout fires.
    ''' </summary>
    Private Sub StartReadTag()

        Try

            If m_RunMode = RunModes.VerifyingTag Or m_RunMode = RunModes.ReVerifyTag Then
                RFIDReaderControl.StartReadTag(5000)

            Else
                RFIDReaderControl.StartReadTag(Convert.ToInt32(App.Configuration.RFIDReadTime * 1000))

            End If

        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDstartreaderErrStr, ex.ToString)

        End Try

    End Sub

    Private Sub StopReadTag()

        Try

            ' Also turns the flashing off and leaves the state label steady green.
            RFIDReaderControl.StopReadTag()
            tmrFlash.Enabled = False
            lblRFIDState.BackColor = Color.LimeGreen

        Catch ex As Exception

            AppLogger.LogMsgUncond(LogLevel.Warning, "{0} {1}{2}", Me.Text, RFIDStopReadErr, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Plays a sound resource and waits for it to finish on the calling thread. "FoundTag" and
    ''' "Success" map to their own sounds, and any other text plays the failure sound.
    ''' </summary>
    Public Sub PlaySystemSound(ByVal SoundType As String)

        If SoundType = "FoundTag" Then

            My.Computer.Audio.Play(My.Resources.FoundTag, AudioPlayMode.WaitToComplete)
        ElseIf SoundType = "Success" Then
            My.Computer.Audio.Play(My.Resources.Success, AudioPlayMode.WaitToComplete)
        Else
            My.Computer.Audio.Play(My.Resources.Failed, AudioPlayMode.WaitToComplete)
        End If

    End Sub

#End Region

#Region "Tag Read/Write-Related Code"

    ''' <summary>
    ''' Replaces any existing core client with one for the configured endpoint and the given user
    ''' ID, wires its two events and starts it. The connection is reported later through
    ''' m_CoreController_ConnectionStatusChanged.
    ''' </summary>
    Private Sub InitializeCoreClient(ByVal userid As String)

        Try

            If Not m_CoreController Is Nothing Then
                ShutdownCoreClient()
            End If

            'create a core client
            AppLogger.LogMsg(LogLevel.Verbose, "{0} Creating core client {1}", Me.Name, App.Configuration.CoreEndPointName)
            m_CoreController = New CoreClientControl(App.Configuration.CoreEndPointName, userid)

            'wire up events
            AddHandler m_CoreController.ConnectionStatusChanged, AddressOf m_CoreController_ConnectionStatusChanged
            AddHandler m_CoreController.AuthenticationChanged, AddressOf m_CoreController_AuthenticationChanged

            'and start the core client
            AppLogger.LogMsg(LogLevel.Verbose, "Starting core client")

            m_CoreController.Start()

        Catch ex As Exception

            ' Shows Disconnected if creation failed or the client never connected.
            If m_CoreController Is Nothing Or (m_CoreController IsNot Nothing AndAlso Not m_CoreController.IsConnected) Then
                lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "Disconnected")
                lblCoreStatus.BackColor = Color.Red
            End If

            AppLogger.LogMsg(LogLevel.Error, "{0} {1}", ex.Message & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Unwires the events, asks for a stop with up to 2 s of waiting, pauses 2.5 s, then forces
    ''' Shutdown. This can block the calling thread for several seconds.
    ''' </summary>
    Private Sub ShutdownCoreClient()

        Try

            If Not m_CoreController Is Nothing Then

                'unwire all events
                RemoveHandler m_CoreController.ConnectionStatusChanged, AddressOf m_CoreController_ConnectionStatusChanged
                RemoveHandler m_CoreController.AuthenticationChanged, AddressOf m_CoreController_AuthenticationChanged

                'try to shutdown with a 2 second wait
                m_CoreController.ShutdownWithWait(2000)
                Threading.Thread.Sleep(2500)

                'then full on shutdown
                m_CoreController.Shutdown()

            End If

            'null the core controller
            m_CoreController = Nothing

        Catch ex As Exception

            AppLogger.LogMsg(LogLevel.Error, "{0} {1}{2}", ex.Message & LEBRKR & ex.ToString)

        End Try

    End Sub

    Private Sub m_CoreController_ConnectionStatusChanged(sender As Object, e As Boolean)

        Try

            If Me.InvokeRequired Then

                Me.BeginInvoke(New CoreClientControl.ConnectionStatusChangedDelegate(AddressOf m_CoreController_ConnectionStatusChanged), sender, e)

            Else

                ' Stored before the label is drawn; GetComponents and the asset lookup depend on
                ' it.
                m_CoreConnected = e

                'display a red connected/disc at the top
                If m_CoreConnected And m_CoreController.IsConnected Then
                    lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "Connected")
                    lblCoreStatus.BackColor = Color.LimeGreen
                Else
                    lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "Disconnected")
                    lblCoreStatus.BackColor = Color.Red
                End If

            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} {1}", ex.Message & LEBRKR & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the latest authentication result and the user name. A missing response becomes an
    ''' error response, and an offline core adds a note to its error text.
    ''' </summary>
    Private Sub m_CoreController_AuthenticationChanged(sender As Object, e As CoreAuthResponse)

        Try

            If Me.InvokeRequired Then

                Me.BeginInvoke(New CoreClientControl.AuthenticationChangedDelegate(AddressOf m_CoreController_AuthenticationChanged), sender, e)

            Else

                ' Substituting an error response means the lines below never get Nothing, and a
                ' missing response counts as not authenticated.
                If e Is Nothing Then e = New CoreAuthResponse(ErrorCode.CoreException, "Unexpected error in authentication w/ core server, contact support")

                If m_CoreConnected = False Then
                    e.ErrMsg += "Connection to core services is offline"
                End If


                'store the latest authentication information
                m_CoreAuthenticateResponse = e
                m_CoreAuthenticated = Not e.IsError

                If m_CoreAuthenticated Then
                    m_CoreAuthenticatedUser = e.Name
                End If

                ' AppReady does not look at authentication, so Ready can follow even a failed
                ' login.
                If AppReady Then
                    ChangeMode(RunModes.Ready)
                End If

            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0} {1}", ex.Message & LEBRKR & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Walks Input from the last character back and returns the first one that matches [A-Z];
    ''' "12AB" gives "B", and a string with no such letter gives "".
    ''' </summary>
    Public Function GetAssemblyySfx(Input As String) As String
        Dim suffix As String = ""
        For i As Integer = Len(Input) To 1 Step -1
            Dim ch As String = Mid(Input, i, 1)
            If ch Like "[A-Z]" Then
                suffix = ch
                Exit For
            End If
        Next
        Return suffix
    End Function

    ''' <summary>
    ''' Replaces the grid contents with the components pushed for a job. Any read or write in
    ''' progress is stopped, the list is rebuilt, rows already recorded as assets are flagged done,
    ''' rows are sorted and duplicates are skipped. An empty or missing list leaves the grid alone
    ''' and shows a message.
    ''' </summary>
    Private Sub CoreCallbackHandler_StationItemsEvent(response As ComponentMstr2ListResponse)
        Dim rows As List(Of dsComponentMstr.ComponentsMstrRow)
        Dim newRow As dsComponentMstr.ComponentsMstrRow
        Dim assets As AssetMstrListResponse
        Dim assemblySuffix As String
        Dim typeName As String

        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New StationItemsDelegage(AddressOf CoreCallbackHandler_StationItemsEvent), response)
            ElseIf response IsNot Nothing AndAlso response.ComponentList2 IsNot Nothing AndAlso response.ComponentList2.Count > 0 Then
                ' Everything from the previous job is reset before the new rows are built, so a
                ' failure later in the load leaves an empty grid.
                m_RowDone.Clear()
                m_DsComponentMst.ComponentsMstr.Clear()
                m_DsComponentMst.ComponentsMstr.AcceptChanges()
                m_LastEverIndex = 0
                txtJobNbr.Text = String.Empty
                m_Encoding = Nothing
                m_OrderNbrBarCodeStr = String.Empty
                If RFIDReaderControl IsNot Nothing AndAlso RFIDReaderControl.IsConnected Then
                    StopReadTag()
                    RFIDReaderControl.StopWriteTag()
                End If
                If AppReady Then
                    ChangeMode(RunModes.Ready)
                Else
                    ChangeMode(RunModes.Initializing)
                End If

                rows = New List(Of dsComponentMstr.ComponentsMstrRow)
                assets = New AssetMstrListResponse
                If m_CoreController IsNot Nothing AndAlso m_CoreConnected Then
                    ' Without a core connection, the asset list stays empty and no row is flagged
                    ' as done.
                    m_CoreController.AssetMaster_GetByJobNbr(response.ComponentList2(0).JobNbr, assets)
                End If
                ' The first component's job number is shown as the job of the whole list.
                txtJobNbr.Text = response.ComponentList2(0).JobNbr

                For Each component As ComponentMstr2 In response.ComponentList2
                    Dim dashIndex As Integer = component.JobNbr.IndexOf("-"c)
                    Dim jobLength As Integer = component.JobNbr.Length
                    ' The job number must look like "1234-C2". A value with no dash or with a
                    ' non-numeric part before the dash throws here, which ends the whole load in
                    ' the Catch.
                    Dim jobOrder As Integer = CInt(component.JobNbr.Substring(0, dashIndex))
                    Dim jobId As String = component.JobNbr.Substring(dashIndex + 1, jobLength - (dashIndex + 1))
                    ' Always "A" at this point, so a row whose type name is empty falls through to
                    ' type "3" below.
                    assemblySuffix = "A"
                    typeName = GetTypeName(component.Type)

                    newRow = m_DsComponentMst.ComponentsMstr.NewComponentsMstrRow
                    newRow._Id = m_LastEverIndex + 1
                    newRow.JobNbr = component.JobNbr
                    newRow.Style = component.Style
                    newRow.StyleDesc = component.StyleDesc
                    ' An empty style description is shown as "-".
                    If newRow.StyleDesc = "" Then
                        newRow.StyleDesc = "-"
                    End If
                    newRow.ColorCode = component.ColorCode
                    newRow.ColorDesc = component.ColorDesc
                    newRow.Height = component.Height
                    newRow.Width = component.Width

                    ' Components with assembly number 0 or an empty assembly ID are left out, and
                    ' they use up no _Id.
                    If Not (component.CmpntAssblyNum = 0 Or component.CmpntAssblyId = "") Then
                        ' The assembly is stored as its number plus "A"; 12 becomes "12A", which
                        ' the sort and btnWrite later split back into 12 and "A".
                        newRow._Assembly = component.CmpntAssblyNum & "A"
                        newRow.Component = component.ComponentID
                        newRow.Qty = component.DoorCount
                        newRow.Cabinet = component.AssblyNum
                        newRow.Type = typeName
                        If newRow.Type = "" Then
                            If assemblySuffix = "C" Then
                                newRow.Type = "Cabinet"
                            ElseIf assemblySuffix = "A" Then
                                newRow.Type = "3"
                            ElseIf assemblySuffix = "B" Then
                                newRow.Type = "2"
                            Else
                                newRow.Type = "15"
                            End If
                        End If
                        newRow.EncodingDone = False

                        If assets IsNot Nothing AndAlso assets.AssetList IsNot Nothing AndAlso assets.AssetList.Count > 0 Then
                            For Each asset As AssetMaster In assets.AssetList
                                ' A row counts as done only when job, assembly and component all
                                ' match an existing asset.
                                If newRow.JobNbr = asset.JobNbr And newRow._Assembly = asset.Assembly And newRow.Component = asset.Component Then
                                    newRow.EncodingDone = True
                                End If
                            Next
                        End If

                        ' The rows are built here but not added to the table until they have been
                        ' sorted.
                        newRow.EndEdit()
                        rows.Add(newRow)
                        m_LastEverIndex += 1
                    End If
                Next

                ' Not-done rows come first, then rows are ordered by assembly number, so a new
                ' load lists the remaining work at the top.
                rows = SortComponentRows(rows)

                ' Skips a row when the grid already has one with the same job, assembly and
                ' component, so repeated components in one push appear once.
                For Each row As dsComponentMstr.ComponentsMstrRow In rows
                    Dim alreadyListed As Boolean = False
                    For i As Integer = 0 To gvTags.RowCount - 1
                        Dim gridRow As dsComponentMstr.ComponentsMstrRow = CType(CType(gvTags.GetRow(i), DataRowView).Row, dsComponentMstr.ComponentsMstrRow)
                        If gridRow.JobNbr = row.JobNbr And gridRow._Assembly = row._Assembly And gridRow.Component = row.Component Then
                            alreadyListed = True
                        End If
                    Next
                    If Not alreadyListed Then
                        m_DsComponentMst.ComponentsMstr.AddComponentsMstrRow(row)
                        ' Accepting each added row keeps the table free of pending changes, as the
                        ' rest of the form expects.
                        m_DsComponentMst.ComponentsMstr.AcceptChanges()
                    End If
                Next

                ' m_RowDone is keyed by grid row index at load time. It is only filled here and
                ' cleared on a new load or Clear. A row already done gets its Done mark here too.
                For i As Integer = 0 To gvTags.RowCount - 1
                    If Not m_RowDone.ContainsKey(i) Then
                        If CType(CType(gvTags.GetRow(i), DataRowView).Row, dsComponentMstr.ComponentsMstrRow).EncodingDone Then
                            m_RowDone.Add(i, True)
                            gvTags.SetRowCellValue(i, "col_RowDone", True)
                        Else
                            m_RowDone.Add(i, False)
                        End If
                    End If
                Next
            Else
                RenleTro.Windows.Forms.BigMessageBox.Show("No components found for this job order", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, 0)
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0}", ex.Message & LEBRKR & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts in place and returns the same list. Rows with EncodingDone False come before True, and
    ''' ties are broken by the number in _Assembly, so "2A" sorts before "10A" although it would not
    ''' as text.
    ''' </summary>
    Private Function SortComponentRows(rows As List(Of dsComponentMstr.ComponentsMstrRow)) As List(Of dsComponentMstr.ComponentsMstrRow)
        rows.Sort(Function(elementA As dsComponentMstr.ComponentsMstrRow, elementB As dsComponentMstr.ComponentsMstrRow)
                      Dim numString As String = ""
                      Dim textString As String = ""
                      For Each c As Char In elementA._Assembly
                          If Char.IsDigit(c) Then
                              numString &= c
                          Else
                              textString &= c
                          End If
                      Next
                      ' Letters are dropped and the digits parsed. An assembly with no digits
                      ' makes Integer.Parse throw, which aborts the sort and the load.
                      Dim assemblyA As Integer = Integer.Parse(numString)
                      numString = ""
                      textString = ""
                      For Each c As Char In elementB._Assembly
                          If Char.IsDigit(c) Then
                              numString &= c
                          Else
                              textString &= c
                          End If
                      Next
                      Dim assemblyB As Integer = Integer.Parse(numString)
                      Dim result As Integer = elementA.EncodingDone.CompareTo(elementB.EncodingDone)
                      If result = 0 Then
                          result = assemblyA.CompareTo(assemblyB)
                      End If
                      Return result
                  End Function)
        Return rows
    End Function

    ''' <summary>
    ''' Code "1" becomes "Cabinet". Every other code, listed or not, comes back unchanged, and
    ''' btnWrite turns "Cabinet" back into 1.
    ''' </summary>
    Private Function GetTypeName(typeCode As String) As String
        Dim typeName As String = ""
        Select Case typeCode
            Case "1"
                typeName = "Cabinet"
            Case "2"
                typeName = "2"
            Case "3"
                typeName = "3"
            Case "4"
                typeName = "4"
            Case "15"
                typeName = "15"
            Case Else
                typeName = typeCode.ToString
        End Select
        Return typeName
    End Function

#End Region

#Region "Barcode Related Code"

    ''' <summary>
    ''' Opens the scanner engine, wires its two events and, if any scanner is already connected,
    ''' keeps the last one listed and updates the status label.
    ''' </summary>
    Private Sub InitBarcode()

        Try

            BarcodeEngine = New BarcodeEngine
            BarcodeEngine.Open()

            AddHandler BarcodeEngine.ScannerConnectionChange, AddressOf BarcodeEngine_ScannerConnectionChange
            AddHandler BarcodeEngine.BarcodeRead, AddressOf BarcodeEngine_BarcodeRead


            If BarcodeEngine.NumberOfConnectedScanners > 0 Then

                For Each scnr As scanner In BarcodeEngine.ConnectedScanners
                    'only support one scanner here
                    m_scnr = scnr
                Next

                RefreshBarcodeConnectedState()

            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1} {2}", Me.Name, DataWedgeEngine, ex.ToString & LEBRKR & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Unwires the events before closing so that no callback reaches the form during shutdown.
    ''' </summary>
    Private Sub ShutdownBarCodeEngine()

        Try
            If Not BarcodeEngine Is Nothing Then
                RemoveHandler BarcodeEngine.ScannerConnectionChange, AddressOf BarcodeEngine_ScannerConnectionChange
                RemoveHandler BarcodeEngine.BarcodeRead, AddressOf BarcodeEngine_BarcodeRead
                BarcodeEngine.Close()
            End If

        Catch ex As Exception

            AppLogger.LogMsg(LogLevel.Warning, "{0} {1} {2}", Me.Name, DataWedgeEngine, ex.ToString & LEBRKR & ex.ToString)

        End Try

    End Sub

    Private Sub BarcodeEngine_BarcodeRead(scnr As scanner, scnd As BarcodeScanData)

        ' Scanner events may arrive on another thread; the handler re-posts itself to the UI
        ' thread.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New BarcodeEngine.BarcodeReadDelegate(AddressOf BarcodeEngine_BarcodeRead), scnr, scnd)
        Else
            HandleBarcodeRead(scnd)

        End If
    End Sub
    ''' <summary>
    ''' A scan is treated as a job number, and lookup goes through the same path as typing it.
    ''' </summary>
    Private Sub HandleBarcodeRead(scnd As BarcodeScanData)
        GetComponents(scnd)
    End Sub

    Private Sub BarcodeEngine_ScannerConnectionChange(scnr As scanner, connected As Boolean)

        If Me.InvokeRequired Then
            Me.BeginInvoke(New BarcodeEngine.ScannerConnectionChangeDelegate(AddressOf BarcodeEngine_ScannerConnectionChange), scnr, connected)

        Else

            'set it as connected and list
            If connected Then

                m_scnr = scnr

            Else
                m_scnr = Nothing

            End If

            ' Gives the engine 500 ms to update its connected count before the label reads it.
            Threading.Thread.Sleep(500)
            RefreshBarcodeConnectedState()

            If AppReady Then ChangeMode(RunModes.Ready)

            ' Logs which scanner changed state, using the scanner passed in by the event.
            AppLogger.LogMsg(LogLevel.Verbose, "Barcode Scanner {0} {1} {2} is {3}", scnr.ScannerId, scnr.ModelNumber, scnr.SerialNumber, IIf(connected, "Connected", "Disconnected"))

        End If

    End Sub

    ''' <summary>
    ''' Colors the label from the engine's connected count, not from m_scnr.
    ''' </summary>
    Private Sub RefreshBarcodeConnectedState()

        Dim cntd = False
        Dim txtstr As String

        If Not BarcodeEngine Is Nothing Then
            cntd = (BarcodeEngine.NumberOfConnectedScanners > 0)
        End If

        txtstr = String.Format(lblBarCodeStatus.Tag.ToString, If(cntd, "Connected", "Disconnected"))
        lblBarCodeStatus.Text = txtstr
        lblBarCodeStatus.ForeColor = Color.Black
        lblBarCodeStatus.BackColor = If(cntd, Color.LimeGreen, Color.Red)

    End Sub

#End Region

#Region "Form Helper Methods"

    ''' <summary>
    ''' Forces a six-character value. Longer input keeps its last six characters ("1234567" gives
    ''' "234567"), shorter input is left-padded with zeros ("42" gives "000042"), and Nothing is
    ''' logged and returned as it is.
    ''' </summary>
    Private Function padifnecessary(in6digit As String) As String
        Dim Str6Digit As String = String.Empty
        Dim tempIndex As Integer = 0

        Try
            Dim str6digitLen As Integer = in6digit.Length
            If str6digitLen > 6 Then
                tempIndex = str6digitLen - 6
            Else
                tempIndex = 0
            End If
            If str6digitLen > 6 Then
                Str6Digit = in6digit.Substring(tempIndex)
            ElseIf str6digitLen < 6 Then
                Str6Digit = in6digit.PadLeft(6, "0"c)

            Else
                Str6Digit = in6digit
            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0}", tempIndex.ToString)
            Str6Digit = in6digit
        End Try
        Return Str6Digit

    End Function
    Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnMenu.Click
        ' Opens the menu upward and to the right from the button's top-left corner.
        cmsMenu.Show(btnMenu.PointToScreen(New Point(0, 0)), ToolStripDropDownDirection.AboveRight)
    End Sub
    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Behind the password, opens the options dialog and compares the settings before and after it.
    ''' A changed core endpoint or reader serial number shuts down the core client and rebuilds the
    ''' reader, which brings the core client back on reconnect. A changed COM port or power only
    ''' rebuilds the reader.
    ''' </summary>
    Private Sub mnuOptions_Click(sender As Object, e As EventArgs) Handles mnuOptions.Click

        Try
            Dim Cancelled As Boolean = False
            Dim validPassword As Boolean = CheckPasswordEntry(App.Configuration.InstalledResourceCode, Cancelled)

            If validPassword Then


                ' This line runs only when the password was valid, so the options form is always
                ' given False.
                Dim ForceAdmin As Boolean = Not validPassword

                Using frmOpt1 As New frmOptions(ForceAdmin)
                    ' Snapshot taken before the dialog so that the values can be compared once it
                    ' closes.
                    Dim tmpCoreEndPoint As String = App.Configuration.CoreEndPointName
                    Dim tmpRFIDComPort As String = App.Configuration.RFIDCOMPort
                    Dim tmpRFIDSerialNbr As String = App.Configuration.RFIDReaderSerialNbr
                    Dim tmpRFIDPwr As Decimal = App.Configuration.RFIDPwr
                    Dim tmpStationName As String = App.Configuration.StationName
                    Dim rfidcomport As Boolean = False


                    frmOpt1.ShowDialog()

                    ' Only one reader rebuild happens per dialog, even when several reader
                    ' settings changed.
                    If tmpCoreEndPoint <> App.Configuration.CoreEndPointName Or tmpRFIDSerialNbr <> App.Configuration.RFIDReaderSerialNbr Then
                        ShutdownCoreClient()
                        InitRFIDReaderControl()
                        rfidcomport = True
                    ElseIf (tmpRFIDComPort <> App.Configuration.RFIDCOMPort) And Not rfidcomport Then
                        InitRFIDReaderControl()
                    ElseIf tmpRFIDPwr <> App.Configuration.RFIDPwr Then
                        InitRFIDReaderControl()
                    End If
                    If tmpStationName <> App.Configuration.StationName Then
                        Me.lblStationName.Text = App.Configuration.StationName
                        ' Re-centers the label for the new name, as at startup.
                        Me.lblStationName.Left = (Me.Width / 2) - (Me.lblStationName.Width / 2)
                    End If

                End Using
            Else
                RenleTro.Windows.Forms.BigMessageBox.Show("Not Authorized", "Authorization", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, 0)
            End If
        Catch ex As Exception
            'reset core-error handling here

            If Not m_CoreController Is Nothing AndAlso Not m_CoreController.IsConnected Then
                m_CoreAuthenticatedUser = ""
                lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "Disconnected")
                lblCoreStatus.BackColor = Color.Red
                lblCoreStatus.ForeColor = Color.Black
            End If

            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try

    End Sub
    Private Sub mnuBarcode_Click(sender As Object, e As EventArgs) Handles mnuBarcode.Click

        ' The dialog is given the authenticated user name, which is empty when nobody is logged
        ' in.
        Using frmbarcode_DisplayBarcode As New FrmDisplayBarcode(m_CoreAuthenticatedUser)
            frmbarcode_DisplayBarcode.ShowDialog()
        End Using

    End Sub
    ''' <summary>
    ''' The entered password is hashed as frmOptions stores it and compared to the configured value. Cancelled
    ''' is set only when the dialog is not confirmed, so a wrong password returns False with
    ''' Cancelled False.
    ''' </summary>
    Protected Function CheckPasswordEntry(EncryptedValidPassword As String, Optional ByRef Cancelled As Boolean = False) As Boolean

        Dim passwordMatches As Boolean = False

        Try
            Using frm As New frmEnterPassword

                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    If RenleTro.Utility.Security.EncryptStringHMACSHA256AsBase64(frm.Password, "<HMAC_KEY>") = EncryptedValidPassword Then passwordMatches = True

                Else
                    Cancelled = True
                End If

            End Using

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try

        Return passwordMatches
    End Function

    ''' <summary>
    ''' Stops the timer and clears lblMessage.
    ''' </summary>
    Private Sub tmrClearMsg_Tick(sender As Object, e As EventArgs) Handles tmrClearMsg.Tick
        Try
            tmrClearMsg.Enabled = False
            lblMessage.Text = String.Empty
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Puts a scanned code into the job number box, or keeps the typed text when there is no scan,
    ''' and asks the core service for that job's components. The grid itself is filled only when
    ''' CoreCallbackHandler_StationItemsEvent receives the result.
    ''' </summary>
    Public Sub GetComponents(ByVal BarcodeDat As BarcodeScanData)

        Dim Str As String = ""

        If Not BarcodeDat Is Nothing Then
            ' Surrounding whitespace is trimmed from the scan, and a blank scan does not overwrite
            ' the text box.
            Str = BarcodeDat.BarcodeData.Trim
        End If

        If Str <> "" Then
            txtJobNbr.Text = Str
        End If

        Try
            m_components2Response = New ComponentMstr2ListResponse
            m_components2Response.ComponentList2 = New List(Of ComponentMstr2)

            ' With no core client or no connection, nothing is requested and no message is shown.
            If Not m_CoreController Is Nothing AndAlso m_CoreConnected Then

                m_CoreController.GetCabinets2_ByJobNbr(txtJobNbr.Text, m_components2Response, m_CoreAuthenticatedUser)


            End If


        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)

        End Try
        Return

    End Sub
    Private Sub txtJobNbr_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJobNbr.KeyPress
        Try
            ' Enter runs the lookup with whatever is in the box.
            If e.KeyChar = Chr(13) Then
                GetComponents(Nothing)
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try
    End Sub
    Private Sub btnGetComponents_Click(sender As Object, e As EventArgs) Handles btnGetComponents.Click
        GetComponents(Nothing)
    End Sub
    ''' <summary>
    ''' Turns the selected grid row into a DorreLio128 encoding and starts a read to find a blank
    ''' tag. The fractional parts of height and width are sent in 1/32 units, and the job number and
    ''' assembly are split into numeric and letter parts. Any parse failure, or having no selected
    ''' row, shows "Unable to write".
    ''' </summary>
    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Try
            If gvTags.RowCount > 0 Then
                ' A new attempt clears the once-per-attempt guards used by verification and the
                ' failure sound.
                m_hasBeenWritten = False
                m_tagAlreadyFound = False
                m_SuccessBeepPlayed = False
                Dim myselectedrows As Integer() = gvTags.GetSelectedRows()
                ' Only the first selected row is written; with no selection, this throws and the
                ' Catch reports it.
                Dim selectedRow As Integer = myselectedrows(0)

                ' A row already done needs a Yes before it is written again.
                Dim _AlreadyWritten As Boolean = gvTags.GetRowCellValue(selectedRow, "col_RowDone")
                If _AlreadyWritten Then
                    Dim msg As DialogResult = RenleTro.Windows.Forms.BigMessageBox.Show("Component Already Written, do you want re-write this Component?", "Already Encoded", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, 0)
                    If msg = DialogResult.No Then
                        Exit Sub

                    End If
                End If

                Dim _componentDesc As dsComponentMstr.ComponentsMstrRow = CType(CType(gvTags.GetRow(selectedRow), DataRowView).Row, dsComponentMstr.ComponentsMstrRow)
                Dim _cabinDsc As Short = 0
                ' Turns the grid's type text back into a code: "Cabinet" is 1, "2" to "4" keep
                ' their numbers, and anything else is 15.
                If _componentDesc.Type = "Cabinet" Then
                    _cabinDsc = 1
                ElseIf _componentDesc.Type = "2" Then
                    _cabinDsc = 2
                ElseIf _componentDesc.Type = "3" Then
                    _cabinDsc = 3
                ElseIf _componentDesc.Type = "4" Then
                    _cabinDsc = 4
                Else
                    _cabinDsc = 15 'Type Not Valid
                End If

                ' Only the digits after the decimal point are kept. 30.25 gives ".25", and a whole
                ' number or 0 gives a zero fraction.
                Dim _cabinHt As String = ""
                If _componentDesc.Height = 0 Then
                    _cabinHt = 0
                ElseIf Not _componentDesc.Height.ToString.Contains(".") Then
                    _cabinHt = "0.0"
                Else
                    _cabinHt = _componentDesc.Height.ToString.Substring(_componentDesc.Height.ToString.IndexOf("."))
                End If
                ' The string is converted to a number and multiplied: ".25" * 32 = 8 and ".5" * 32
                ' = 16, so the value is the fraction in 32nds.
                Dim _cabinetHtInInchx32 As UInt16 = _cabinHt * 32

                ' Same split for width: 18.75 gives ".75", which the next line turns into 24.
                Dim _CabinetWid As String = ""
                If _componentDesc.Width = 0 Then
                    _CabinetWid = 0
                ElseIf Not _componentDesc.Width.ToString.Contains(".") Then
                    _CabinetWid = "0.0"
                Else
                    _CabinetWid = _componentDesc.Width.ToString.Substring(_componentDesc.Width.ToString.IndexOf("."))
                End If
                Dim _cabinetWidInInchx32 As UInt16 = (_CabinetWid * 32)

                ' "1234-C2" gives job order 1234, letter "C" and ID 2, and "1234-5" gives 1234, no
                ' letter and 5. A missing dash, or a suffix that is only a letter, throws.
                Dim _JobNbr As String = _componentDesc.JobNbr
                Dim ioIndex As Integer = _JobNbr.IndexOf("-"c)
                Dim lenofStr As Integer = _JobNbr.Length
                Dim _jobOrderInt As Integer = _JobNbr.Substring(0, ioIndex)
                Dim JobID As String = _JobNbr.Substring(ioIndex + 1, (lenofStr - (ioIndex + 1)))
                Dim JobIDStr As String = ""
                Dim _JobIDInt As Integer = 0 'Like 2
                If IsNumeric(JobID) Then
                    _JobIDInt = JobID
                Else
                    JobIDStr = JobID.Substring(0, 1) 'like C
                    _JobIDInt = JobID.Substring(1)
                End If

                ' "12A" splits into 12 and "A". At least one digit is needed or Integer.Parse
                ' throws.
                Dim numstringassemblyID As String = ""
                Dim strassemblyID As String = ""
                Dim _AssemblyID As Integer
                For Each c As Char In _componentDesc._Assembly
                    If Char.IsDigit(c) Then
                        numstringassemblyID &= c
                    Else
                        strassemblyID &= c
                    End If
                Next
                _AssemblyID = Integer.Parse(numstringassemblyID)

                ' Saved so that the verify step can mark or move this row once the tag checks out.
                m_CurrentID = selectedRow


                ' The encoding takes both the full height and width and their 32nds fractions,
                ' plus the job, assembly and component parts.
                m_Encoding = New DorreLio128(TagStructure.DorreLio128.FilterValues.FilterAll, _cabinDsc, _componentDesc.ColorCode, _componentDesc.Style, _componentDesc.Height,
                                                     _cabinetHtInInchx32, _componentDesc.Width, _cabinetWidInInchx32, _jobOrderInt, JobIDStr, _JobIDInt, _AssemblyID, strassemblyID,
                                                     _componentDesc.Component)

                ' The read starts before the mode changes, so it uses the configured read time
                ' unless the previous mode was a verify mode.
                StartReadTag()

                ChangeMode(RunModes.LookForTagToWrite)
            Else
                RenleTro.Windows.Forms.BigMessageBox.Show("Load a cabinet to write", "Message", MessageBoxButtons.OK, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, 0)
            End If
        Catch ex As Exception
            RenleTro.Windows.Forms.BigMessageBox.Show("Unable to write the selected component", "Error Writing Tag", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the tag against the last m_Encoding again without writing. The guards are reset so
    ''' this attempt can log an observation and play its sounds, and the read uses the 5 s verify
    ''' window.
    ''' </summary>
    Private Sub btnReVerify_Click(sender As Object, e As EventArgs) Handles btnReVerify.Click
        m_hasBeenWritten = False
        m_tagAlreadyFound = False
        m_SuccessBeepPlayed = False
        ChangeMode(RunModes.ReVerifyTag)
        Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        StartReadTag()
    End Sub
    ''' <summary>
    ''' Empties the grid and resets every per-job and per-attempt field, stops any read or write on
    ''' a connected reader, and returns to Ready or Initializing depending on AppReady.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Try
            m_RowDone.Clear()
            m_DsComponentMst.ComponentsMstr.Clear()
            m_DsComponentMst.ComponentsMstr.AcceptChanges()
            m_LastEverIndex = 0
            m_hasBeenWritten = False
            m_tagAlreadyFound = False
            m_SuccessBeepPlayed = False
            txtJobNbr.Text = String.Empty
            m_Encoding = Nothing
            m_OrderNbrBarCodeStr = String.Empty
            If Not RFIDReaderControl Is Nothing Then
                If RFIDReaderControl.IsConnected Then
                    StopReadTag()
                    RFIDReaderControl.StopWriteTag()
                End If

            End If
            If AppReady Then
                ChangeMode(RunModes.Ready)
            Else
                ChangeMode(RunModes.Initializing)
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try
    End Sub
#Region "Grid"
    ''' <summary>
    ''' Supplies the image for the unbound done column: the apply icon when the row's col_RowDone
    ''' value is True and the cancel icon otherwise. A value already set, such as the icon placed
    ''' after a verify, is left as it is.
    ''' </summary>
    Public Sub gvTags_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs)
        Try

            If e.Value Is Nothing Then
                ' The event gives a data source index, and the grid must turn it into a row handle
                ' before reading a cell.
                Dim _RowHandle As Integer = gvTags.GetRowHandle(e.ListSourceRowIndex)
                Dim _RowDone As Boolean = gvTags.GetRowCellValue(_RowHandle, "col_RowDone")
                If _RowDone Then
                    e.Value = My.Resources.apply_32x32
                Else
                    e.Value = My.Resources.cancel_32x32

                End If

            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "{0} {1}", Me.Text, ex.Message & LEBRKR & ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Adds the visible, unbound "colEncodingDone" column, which shows images zoomed to fit, 95
    ''' wide, with a larger header font.
    ''' </summary>
    Private Sub CreateDoneColumn(gridview As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim columnBound As DevExpress.XtraGrid.Columns.GridColumn = gridview.Columns.AddVisible("colEncodingDone")
        columnBound.AppearanceHeader.FontSizeDelta = 4
        columnBound.UnboundType = DevExpress.Data.UnboundColumnType.Object
        Dim picEdit As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
        picEdit.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        columnBound.ColumnEdit = picEdit

        columnBound.Width = 95
    End Sub
    ''' <summary>
    ''' Done rows are light green, and dark green while focused. HighPriority lets this color
    ''' override other appearance settings. Negative handles are not data rows and are skipped.
    ''' </summary>
    Private Sub gvTags_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
        If e.RowHandle >= 0 Then
            Dim row As Boolean = gvTags.GetRowCellValue(e.RowHandle, "col_RowDone")
            If row Then
                If gvTags.FocusedRowHandle = e.RowHandle Then
                    e.Appearance.BackColor = Color.Green
                Else
                    e.Appearance.BackColor = Color.LightGreen
                End If
            End If
            e.HighPriority = True
        End If
    End Sub

#End Region
    Private Sub tmrFlash_Tick(sender As Object, e As EventArgs) Handles tmrFlash.Tick
        ' Each tick swaps the state label between two greens, which makes it blink while a read or
        ' write is running.
        If lblRFIDState.BackColor = Color.LimeGreen Then
            lblRFIDState.BackColor = Color.Green
        Else
            lblRFIDState.BackColor = Color.LimeGreen
        End If

    End Sub
    ''' <summary>
    ''' Any sorted column counts. After a verify, a sorted grid makes the row be marked in place
    ''' instead of moved to the end.
    ''' </summary>
    Private Function IsGridSorted() As Boolean
        If gvTags.SortInfo.Count > 0 Then
            Return True
        End If
        Return False
    End Function

End Class
