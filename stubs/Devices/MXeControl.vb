' Stand-in for the ThingMagic RFID reader control. It simulates the reader described by the
' "reader" record of the device file and the tags of its "tag" records; its own thread polls
' the file and raises every event, as a real reader's does.
Imports RenleTro.Devices
Imports RenleTro.RFID.EPCglobal.TDS

Namespace Global.RenleTro.RFID.ThingMagic

    Public Enum Antennas
        One = 1
        Two = 2
        Three = 3
        Four = 4
    End Enum

    Public Class RFIDTag
        Public Sub New(epc As String, userData As String)
            EPCData = epc
            TagDataHexString = userData
        End Sub

        Public ReadOnly Property EPCData As String
        Public ReadOnly Property TagDataHexString As String

        Public ReadOnly Property FullEPCHexString As String
            Get
                Return EPCData
            End Get
        End Property
    End Class

    Public Class MXeControl

        Public Enum CtrlState
            Stopped
            Connecting
            Idle
            ReadingTag
            WritingTag
            Faulted
        End Enum

        Public Delegate Sub ConnectionStatusChangedDelegate(connected As Boolean)
        Public Delegate Sub RFIDTagsReadDelegate(c As MXeControl, e As List(Of RFIDTag))
        Public Delegate Sub StatusChangeDelegate(c As MXeControl, state As CtrlState)
        Public Delegate Sub WriteDataResponseDelegate(c As MXeControl, success As Boolean, directive As EPCEncoding, message As String)
        Public Delegate Sub RFIDProcessTimeoutDelegate(c As MXeControl)

        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Public Event RFIDTagsRead As RFIDTagsReadDelegate
        Public Event StatusChange As StatusChangeDelegate
        Public Event WriteDataResponse As WriteDataResponseDelegate
        Public Event RFIDProcessTimeout As RFIDProcessTimeoutDelegate

        ''' <summary>How often the file is read, and the least time an operation takes.</summary>
        Public Const PollMilliseconds As Integer = 100
        Public Const ReactionMilliseconds As Integer = 250

        Private Enum OpKind
            Read
            Write
        End Enum

        Private Class Operation
            Public Kind As OpKind
            Public Data As String
            Public Started As Date
            Public Deadline As Date
            Public Announced As Boolean
        End Class

        Private ReadOnly m_Lock As New Object
        Private m_Op As Operation
        Private m_Thread As Thread
        Private m_Stop As Boolean
        Private m_Connected As Boolean
        Private m_Faulted As Boolean

        Public Property SerialNumber As String
        Public Property ComPort As String
        Public Property TxPower As Double
        Public Property Antenna As Antennas = Antennas.One
        Public ReadOnly Property ActivationKey As String

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return m_Thread IsNot Nothing AndAlso m_Thread.IsAlive
            End Get
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return m_Connected
            End Get
        End Property

        Public Sub Start()
            If IsRunning Then Return
            m_Stop = False
            m_Thread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "MXeControl"}
            m_Thread.Start()
        End Sub

        Public Sub Shutdown()
            m_Stop = True
        End Sub

        Public Function ShutdownWithWait(milliseconds As Integer) As Boolean
            m_Stop = True
            If m_Thread Is Nothing Then Return True
            Return m_Thread.Join(milliseconds)
        End Function

        Public Sub StartReadTag(milliseconds As Integer)
            Begin(OpKind.Read, milliseconds, Nothing)
        End Sub

        Public Sub StartWriteTag(milliseconds As Integer, data As String)
            Begin(OpKind.Write, milliseconds, data)
        End Sub

        Public Sub StartReWriteTag(milliseconds As Integer, data As String)
            Begin(OpKind.Write, milliseconds, data)
        End Sub

        Public Sub StopReadTag()
            [End](OpKind.Read)
        End Sub

        Public Sub StopWriteTag()
            [End](OpKind.Write)
        End Sub

        Private Sub Begin(kind As OpKind, milliseconds As Integer, data As String)
            If Not m_Connected Then Throw New InvalidOperationException("The RFID reader is not connected")
            SyncLock m_Lock
                m_Op = New Operation With {.Kind = kind, .Data = data, .Started = Date.Now, .Deadline = Date.Now.AddMilliseconds(milliseconds)}
            End SyncLock
        End Sub

        Private Sub [End](kind As OpKind)
            SyncLock m_Lock
                If m_Op IsNot Nothing AndAlso m_Op.Kind = kind Then m_Op = Nothing
            End SyncLock
        End Sub

        ''' <summary>Takes the pending operation when it is done with the given result.</summary>
        Private Function Take(op As Operation) As Boolean
            SyncLock m_Lock
                If m_Op IsNot op Then Return False
                m_Op = Nothing
                Return True
            End SyncLock
        End Function

        Private Sub Run()
            Do While Not m_Stop
                Try
                    Poll()
                Catch ex As Exception
                    Logger.AppLogger.LogMsg(Logger.LogLevel.Warning, "MXeControl stand-in: {0}", ex.Message)
                End Try
                Thread.Sleep(PollMilliseconds)
            Loop
            m_Connected = False
        End Sub

        Private Sub Poll()
            Dim reader = DeviceFile.Records("reader").FirstOrDefault(Function(f) f.Length > 3 AndAlso
                ((Not String.IsNullOrEmpty(SerialNumber) AndAlso f(1) = SerialNumber) OrElse
                 (String.IsNullOrEmpty(SerialNumber) AndAlso Not String.IsNullOrEmpty(ComPort) AndAlso f(2).Equals(ComPort, StringComparison.OrdinalIgnoreCase))))
            If reader Is Nothing Then
                If m_Connected Then
                    m_Connected = False
                    SyncLock m_Lock
                        m_Op = Nothing
                    End SyncLock
                    RaiseEvent StatusChange(Me, CtrlState.Stopped)
                    RaiseEvent ConnectionStatusChanged(False)
                End If
                Return
            End If
            If Not m_Connected Then
                _ActivationKey = reader(3)
                m_Connected = True
                m_Faulted = False
                RaiseEvent ConnectionStatusChanged(True)
                RaiseEvent StatusChange(Me, CtrlState.Idle)
            End If
            If reader.Length > 4 AndAlso reader(4).Equals("faulted", StringComparison.OrdinalIgnoreCase) Then
                If Not m_Faulted Then
                    m_Faulted = True
                    RaiseEvent StatusChange(Me, CtrlState.Faulted)
                End If
                Return
            End If

            Dim op As Operation
            SyncLock m_Lock
                op = m_Op
            End SyncLock
            If op Is Nothing Then Return
            If Not op.Announced Then
                op.Announced = True
                RaiseEvent StatusChange(Me, If(op.Kind = OpKind.Read, CtrlState.ReadingTag, CtrlState.WritingTag))
            End If
            If Date.Now < op.Started.AddMilliseconds(ReactionMilliseconds) Then Return

            Dim tags = DeviceFile.Records("tag").Select(Function(f) New RFIDTag(f(1), If(f.Length > 2, f(2), ""))).ToList
            If op.Kind = OpKind.Read Then
                If tags.Count > 0 Then
                    If Take(op) Then
                        RaiseEvent RFIDTagsRead(Me, tags)
                        RaiseEvent StatusChange(Me, CtrlState.Idle)
                    End If
                ElseIf Date.Now >= op.Deadline AndAlso Take(op) Then
                    RaiseEvent RFIDProcessTimeout(Me)
                    RaiseEvent StatusChange(Me, CtrlState.Idle)
                End If
            Else
                If tags.Count > 1 Then
                    If Take(op) Then Finish(False, Nothing, "More than one tag in the field")
                ElseIf tags.Count = 1 Then
                    If Take(op) Then
                        If DeviceFile.ReplaceTag(tags(0).EPCData, op.Data) Then
                            Finish(True, EPCEncoding.Decode(op.Data), "Write Successful")
                        Else
                            Finish(False, Nothing, "The tag left the field while it was written")
                        End If
                    End If
                ElseIf Date.Now >= op.Deadline AndAlso Take(op) Then
                    Finish(False, Nothing, "No tag found to write")
                End If
            End If
        End Sub

        Private Sub Finish(success As Boolean, directive As EPCEncoding, message As String)
            RaiseEvent WriteDataResponse(Me, success, directive, message)
            RaiseEvent StatusChange(Me, CtrlState.Idle)
        End Sub

    End Class

End Namespace
