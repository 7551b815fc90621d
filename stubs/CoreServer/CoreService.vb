' Stand-in for the Core service, which can't be had here. It hosts ICoreService over a duplex
' net.tcp binding on this machine and keeps its stations, antennas, components, assets and
' observations in memory, loaded from a plain data file (CoreData.txt). Every operation works
' on that data; the callbacks are raised from the operations they belong to.
Imports System.Globalization
Imports System.IO
Imports System.ServiceModel

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple)>
Public Class CoreService
    Implements ICoreService

    Public Const Version As String = "CoreServer stand-in 1.0"

    Private Class Station
        Public ActivationKey As String
        Public Name As String
        Public StationType As String
        Public Status As StationStatus
    End Class

    Private Class Session
        Public Station As Station
        Public Callback As ICoreServiceEvents
    End Class

    Private ReadOnly m_Lock As New Object
    Private ReadOnly m_Stations As New List(Of Station)
    Private ReadOnly m_Antennas As New List(Of AntennaMaster)
    Private ReadOnly m_Components As New List(Of ComponentMstr2)
    Private ReadOnly m_Assets As New List(Of AssetMaster)
    Private ReadOnly m_Observations As New List(Of Observation)
    Private ReadOnly m_Sessions As New Dictionary(Of String, Session)
    Private m_NextId As Long = 1

    ''' <summary>Loads the records of a data file (see CoreData.txt for the fields of each).</summary>
    Public Sub New(dataFile As String)
        Dim inv = CultureInfo.InvariantCulture
        For Each line In File.ReadAllLines(dataFile)
            If line.Trim = "" OrElse line.TrimStart.StartsWith("#") Then Continue For
            Dim f = line.Split("|"c).Select(Function(s) s.Trim).ToArray
            Select Case f(0)
                Case "station"
                    m_Stations.Add(New Station With {.ActivationKey = f(1), .Name = f(2), .StationType = f(3)})
                Case "antenna"
                    m_Antennas.Add(New AntennaMaster With {.RecId = NextId(), .StationName = f(1), .PortalName = f(2),
                        .AntennaID = CInt(f(3)), .RFIDAntenna = CInt(f(4)), .TxPower = Double.Parse(f(5), inv),
                        .RxSensitivity = CInt(f(6)), .Enabled = Boolean.Parse(f(7)), .TagMgrTimeOut = CInt(f(8)), .TagMgrDupTime = CInt(f(9))})
                Case "component"
                    m_Components.Add(New ComponentMstr2 With {.RecId = NextId(), .JobNbr = f(1), .JobName = f(2), .CustomerName = f(3),
                        .RoomName = f(4), .AssblyNum = CShort(f(5)), .AssblyName = f(5) & f(6), .AssblyBarCode = f(1) & "-" & f(5),
                        .CmpntAssblyId = f(6), .CmpntAssblyNum = CInt(f(7)), .ComponentID = CInt(f(8)), .ComponentBarCode = f(1) & "-" & f(8),
                        .Style = CInt(f(9)), .StyleDesc = f(10), .ColorCode = CInt(f(11)), .ColorDesc = f(12),
                        .Height = Decimal.Parse(f(13), inv), .Width = Decimal.Parse(f(14), inv), .Type = f(15), .DoorCount = CShort(f(16)),
                        .CreateDate = Date.Today})
                Case "asset"
                    m_Assets.Add(New AssetMaster With {.RecordId = NextId(), .RFIDEPC = f(1), .JobNbr = f(2), .Assembly = f(3),
                        .Component = CInt(f(4)), .TagType = f(5), .Status = f(6), .CreateDate = Date.Now})
                Case Else
                    Throw New InvalidDataException("Unknown record in " & dataFile & ": " & line)
            End Select
        Next
        For Each job In m_Components.GroupBy(Function(c) c.JobNbr)
            For Each c In job
                c.CabinetCount = CShort(job.Select(Function(x) x.AssblyNum).Distinct.Count)
            Next
        Next
    End Sub

    Private Function NextId() As Long
        NextId = m_NextId
        m_NextId += 1
    End Function

    ''' <summary>The observations logged so far.</summary>
    Public Function Observations() As List(Of Observation)
        SyncLock m_Lock
            Return m_Observations.ToList
        End SyncLock
    End Function

    ''' <summary>The names of the stations now logged on.</summary>
    Public Function ConnectedStations() As List(Of String)
        SyncLock m_Lock
            Return m_Sessions.Values.Select(Function(s) s.Station.Name).ToList
        End SyncLock
    End Function

    Private Function Find(token As String) As Session
        If token Is Nothing Then Return Nothing
        Dim s As Session = Nothing
        m_Sessions.TryGetValue(token, s)
        Return s
    End Function

    Private Shared Function Refused(Of T As {CoreMessage, New})() As T
        Return New T With {.ErrCode = ErrorCode.NotAuthorized, .ErrMsg = "Unknown or expired AuthToken"}
    End Function

    ''' <summary>Calls each session's callback outside the lock; a dead one is dropped.</summary>
    Private Sub Push(targets As List(Of KeyValuePair(Of String, Session)), send As Action(Of ICoreServiceEvents))
        For Each t In targets
            Try
                send(t.Value.Callback)
            Catch ex As Exception
                Console.WriteLine("Callback to {0} failed: {1}", t.Value.Station.Name, ex.Message)
                SyncLock m_Lock
                    m_Sessions.Remove(t.Key)
                End SyncLock
            End Try
        Next
    End Sub

    Public Function GetVersion() As String Implements ICoreService.GetVersion
        Return Version
    End Function

    Public Function AuthenticateStation(ActivationKey As String) As CoreAuthResponse Implements ICoreService.AuthenticateStation
        SyncLock m_Lock
            Dim st = m_Stations.FirstOrDefault(Function(s) s.ActivationKey = ActivationKey)
            If st Is Nothing Then Return New CoreAuthResponse(ErrorCode.NotAuthorized, "Unknown activation key")
            Dim token = Guid.NewGuid.ToString("N")
            m_Sessions(token) = New Session With {.Station = st, .Callback = OperationContext.Current.GetCallbackChannel(Of ICoreServiceEvents)()}
            st.Status = StationStatus.Online
            Console.WriteLine("Station {0} authenticated", st.Name)
            Return New CoreAuthResponse(token, st.StationType, st.Name, m_Antennas.Where(Function(a) a.StationName = st.Name).ToList)
        End SyncLock
    End Function

    Public Sub StationLogOff(AuthToken As String) Implements ICoreService.StationLogOff
        SyncLock m_Lock
            Dim s = Find(AuthToken)
            If s Is Nothing Then Return
            s.Station.Status = StationStatus.Offline
            m_Sessions.Remove(AuthToken)
        End SyncLock
    End Sub

    Public Function SetStationStatus(AuthToken As String, Status As StationStatus) As CoreResponse Implements ICoreService.SetStationStatus
        SyncLock m_Lock
            Dim s = Find(AuthToken)
            If s Is Nothing Then Return Refused(Of CoreResponse)()
            s.Station.Status = Status
            Return New CoreResponse
        End SyncLock
    End Function

    Public Function GetAntennaMaster(AuthToken As String, Antenna As Integer) As AntennaMaster Implements ICoreService.GetAntennaMaster
        SyncLock m_Lock
            Dim s = Find(AuthToken)
            If s Is Nothing Then Return Refused(Of AntennaMaster)()
            Dim am = m_Antennas.FirstOrDefault(Function(a) a.StationName = s.Station.Name AndAlso a.AntennaID = Antenna)
            Return If(am, New AntennaMaster(ErrorCode.NotFound, "No antenna " & Antenna & " at " & s.Station.Name))
        End SyncLock
    End Function

    Public Function AntennaMaster_Upsert(AuthToken As String, StationName As String, AntennaMstr As AntennaMaster) As CoreResponse Implements ICoreService.AntennaMaster_Upsert
        SyncLock m_Lock
            If Find(AuthToken) Is Nothing Then Return Refused(Of CoreResponse)()
            If AntennaMstr Is Nothing Then Return New CoreResponse(ErrorCode.InvalidData, "No antenna given")
            AntennaMstr.StationName = StationName
            AntennaMstr.TimeStamp = Date.Now
            Dim i = m_Antennas.FindIndex(Function(a) a.StationName = StationName AndAlso a.AntennaID = AntennaMstr.AntennaID)
            If i >= 0 Then
                AntennaMstr.RecId = m_Antennas(i).RecId
                m_Antennas(i) = AntennaMstr
            Else
                AntennaMstr.RecId = NextId()
                m_Antennas.Add(AntennaMstr)
            End If
            Return New CoreResponse
        End SyncLock
    End Function

    Public Function LogObservation(AuthToken As String, Obs As Observation) As CoreResponse Implements ICoreService.LogObservation
        Dim others As List(Of KeyValuePair(Of String, Session))
        SyncLock m_Lock
            If Find(AuthToken) Is Nothing Then Return Refused(Of CoreResponse)()
            If Obs Is Nothing OrElse String.IsNullOrEmpty(Obs.EPCData) Then Return New CoreResponse(ErrorCode.InvalidData, "Observation without EPC")
            m_Observations.Add(Obs)
            others = m_Sessions.Where(Function(kv) kv.Key <> AuthToken).ToList
        End SyncLock
        Console.WriteLine("Observation {0} logged by {1}", Obs.EPCData, Obs.StationName)
        Push(others, Sub(cb) cb.Visibility_Monitor(Obs))
        Return New CoreResponse
    End Function

    Public Function GetObservationByTagEPC(AuthToken As String, TagEPC As String) As ObservationLogListResponse Implements ICoreService.GetObservationByTagEPC
        SyncLock m_Lock
            If Find(AuthToken) Is Nothing Then Return Refused(Of ObservationLogListResponse)()
            Dim r As New ObservationLogListResponse
            r.ObservationList = m_Observations.Where(Function(o) String.Equals(o.EPCData, TagEPC, StringComparison.OrdinalIgnoreCase)).ToList
            r.ListCnt = r.ObservationList.Count
            Return r
        End SyncLock
    End Function

    Public Function GetCabinets(AuthToken As String, JobNbr As String) As ComponentMstrListResponse Implements ICoreService.GetCabinets
        SyncLock m_Lock
            If Find(AuthToken) Is Nothing Then Return Refused(Of ComponentMstrListResponse)()
            Dim r As New ComponentMstrListResponse
            r.ComponentList = m_Components.Where(Function(c) c.JobNbr = JobNbr).Select(Function(c) New ComponentMstr With {
                .RecId = c.RecId, .JobNbr = c.JobNbr, .Style = c.Style, .StyleDesc = c.StyleDesc, .ColorCode = c.ColorCode,
                .ColorDesc = c.ColorDesc, .Height = c.Height, .Width = c.Width, .Assembly = c.CmpntAssblyNum & c.CmpntAssblyId,
                .Component = c.ComponentID, .Qty = c.DoorCount, .Cabinet = c.AssblyNum, .Type = c.Type,
                .CabinetHeight = m_Components.Where(Function(x) x.JobNbr = c.JobNbr AndAlso x.AssblyNum = c.AssblyNum).Max(Function(x) x.Height),
                .CabinetWidth = m_Components.Where(Function(x) x.JobNbr = c.JobNbr AndAlso x.AssblyNum = c.AssblyNum).Max(Function(x) x.Width)}).ToList
            r.ListCnt = r.ComponentList.Count
            Return r
        End SyncLock
    End Function

    ''' <summary>Answers the job's components and pushes them to the station named DisplayStation.</summary>
    Public Function GetCabinets2(AuthToken As String, JobNbr As String, DisplayStation As String) As ComponentMstr2ListResponse Implements ICoreService.GetCabinets2
        Dim r As New ComponentMstr2ListResponse
        Dim targets As List(Of KeyValuePair(Of String, Session))
        SyncLock m_Lock
            If Find(AuthToken) Is Nothing Then Return Refused(Of ComponentMstr2ListResponse)()
            r.ComponentList2 = m_Components.Where(Function(c) String.Equals(c.JobNbr, Trim(JobNbr), StringComparison.OrdinalIgnoreCase)).ToList
            r.ListCnt = r.ComponentList2.Count
            r.Station = DisplayStation
            targets = m_Sessions.Where(Function(kv) kv.Value.Station.Name = DisplayStation).ToList
        End SyncLock
        Push(targets, Sub(cb) cb.StationItems(r))
        Return r
    End Function

    Public Function AssetMstr_GetByJobNbr(AuthToken As String, JobNbr As String) As AssetMstrListResponse Implements ICoreService.AssetMstr_GetByJobNbr
        SyncLock m_Lock
            If Find(AuthToken) Is Nothing Then Return Refused(Of AssetMstrListResponse)()
            Dim r As New AssetMstrListResponse
            r.AssetList = m_Assets.Where(Function(a) a.JobNbr = JobNbr).ToList
            r.ListCnt = r.AssetList.Count
            Return r
        End SyncLock
    End Function

    ''' <summary>Adds or replaces the asset of the same RFIDEPC and pushes Label_Applied to every station.</summary>
    Public Function AssetMstr_UpSert(AuthToken As String, AssetMstr As AssetMaster) As CoreResponse Implements ICoreService.AssetMstr_UpSert
        Dim targets As List(Of KeyValuePair(Of String, Session))
        SyncLock m_Lock
            Dim s = Find(AuthToken)
            If s Is Nothing Then Return Refused(Of CoreResponse)()
            If AssetMstr Is Nothing OrElse String.IsNullOrEmpty(AssetMstr.RFIDEPC) Then Return New CoreResponse(ErrorCode.InvalidData, "Asset without RFIDEPC")
            AssetMstr.TimeStamp = Date.Now
            AssetMstr.LastSeenStation = s.Station.Name
            Dim i = m_Assets.FindIndex(Function(a) a.RFIDEPC = AssetMstr.RFIDEPC)
            If i >= 0 Then
                AssetMstr.RecordId = m_Assets(i).RecordId
                m_Assets(i) = AssetMstr
            Else
                AssetMstr.RecordId = NextId()
                m_Assets.Add(AssetMstr)
            End If
            targets = m_Sessions.ToList
        End SyncLock
        Dim applied As New LabelApplied With {.RFIDEPC = AssetMstr.RFIDEPC, .JobNbr = AssetMstr.JobNbr, .Assembly = AssetMstr.Assembly, .Component = AssetMstr.Component}
        Push(targets, Sub(cb) cb.Label_Applied(applied))
        Return New CoreResponse
    End Function

    Public Function AssetMstr_Delete(AuthToken As String, AssetMstr As AssetMaster) As CoreResponse Implements ICoreService.AssetMstr_Delete
        SyncLock m_Lock
            If Find(AuthToken) Is Nothing Then Return Refused(Of CoreResponse)()
            If AssetMstr Is Nothing Then Return New CoreResponse(ErrorCode.InvalidData, "No asset given")
            If m_Assets.RemoveAll(Function(a) a.RFIDEPC = AssetMstr.RFIDEPC) = 0 Then Return New CoreResponse(ErrorCode.NotFound, "No asset " & AssetMstr.RFIDEPC)
            Return New CoreResponse
        End SyncLock
    End Function

    ''' <summary>Marks the job's assets whose assembly ends with AssblySfx loaded; Item_Shipped for each.</summary>
    Public Function Ship_LoadItem(AuthToken As String, JobNbr As String, AssblySfx As String) As AssetMstrListResponse Implements ICoreService.Ship_LoadItem
        Dim r As New AssetMstrListResponse
        Dim targets As List(Of KeyValuePair(Of String, Session))
        SyncLock m_Lock
            If Find(AuthToken) Is Nothing Then Return Refused(Of AssetMstrListResponse)()
            r.AssetList = m_Assets.Where(Function(a) a.JobNbr = JobNbr AndAlso a.Assembly IsNot Nothing AndAlso
                                             a.Assembly.EndsWith(AssblySfx, StringComparison.OrdinalIgnoreCase)).ToList
            For Each a In r.AssetList
                a.LoadStatus = "Loaded"
                a.LoadDate = Date.Now
            Next
            r.ListCnt = r.AssetList.Count
            targets = m_Sessions.ToList
        End SyncLock
        For Each a In r.AssetList
            Dim shipped As New ItemShippedResponse With {.RFIDEPC = a.RFIDEPC, .JobNbr = a.JobNbr, .Assembly = a.Assembly, .LoadDate = a.LoadDate}
            Push(targets, Sub(cb) cb.Item_Shipped(shipped))
        Next
        Return r
    End Function

End Class
