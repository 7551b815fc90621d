Imports System.ServiceModel
Imports RenleTro.Logger
Imports RenleTro.RFID.EPCglobal

''' <summary>
''' Keeps a station connected and authenticated to the Core service. A worker thread creates
''' a CoreClient for the named endpoint of the program's configuration, authenticates with the
''' user id (the reader's activation key) and keeps the AuthToken for the other calls. When the
''' service can't be reached or the channel faults or closes, the client is aborted and the
''' worker tries again every few seconds until Shutdown.
''' </summary>
Public Class CoreClientControl

    Public Delegate Sub ConnectionStatusChangedDelegate(sender As Object, e As Boolean)
    Public Delegate Sub AuthenticationChangedDelegate(sender As Object, e As CoreAuthResponse)

    Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
    Public Event AuthenticationChanged As AuthenticationChangedDelegate

    Public Const RetryMilliseconds As Integer = 3000
    Private Shared ReadOnly CloseTimeout As TimeSpan = TimeSpan.FromSeconds(1)

    Private ReadOnly m_EndPointName As String
    Private ReadOnly m_UserId As String
    Private ReadOnly m_Callback As New CoreCallbackHandler
    Private ReadOnly m_Wake As New AutoResetEvent(False)
    Private m_Client As CoreClient
    Private m_Worker As Thread
    Private m_Stopping As Boolean
    Private m_Lost As Boolean
    Private m_AuthToken As String

    Public Sub New(endPointName As String, userid As String)
        m_EndPointName = endPointName
        m_UserId = userid
    End Sub

    Public ReadOnly Property IsConnected As Boolean
        Get
            Dim client = m_Client
            Return client IsNot Nothing AndAlso Not m_Lost AndAlso client.State = CommunicationState.Opened
        End Get
    End Property

    Public ReadOnly Property AuthToken As String
        Get
            Return m_AuthToken
        End Get
    End Property

    Public Sub Start()
        If m_Worker IsNot Nothing AndAlso m_Worker.IsAlive Then Return
        m_Stopping = False
        m_Worker = New Thread(AddressOf Work) With {.IsBackground = True, .Name = "CoreClientControl"}
        m_Worker.Start()
    End Sub

    ''' <summary>Stops the worker and waits for it at most the given time; True when it ended.</summary>
    Public Function ShutdownWithWait(milliseconds As Integer) As Boolean
        m_Stopping = True
        m_Wake.Set()
        If m_Worker Is Nothing Then Return True
        Return m_Worker.Join(milliseconds)
    End Function

    ''' <summary>Stops the worker, logs the station off and closes the client.</summary>
    Public Sub Shutdown()
        m_Stopping = True
        m_Wake.Set()
        Dim client = m_Client
        m_Client = Nothing
        If client Is Nothing Then Return
        Try
            If client.State = CommunicationState.Opened AndAlso m_AuthToken IsNot Nothing Then client.StationLogOff(m_AuthToken)
            CType(client, ICommunicationObject).Close(CloseTimeout)
        Catch ex As Exception
            ' A close that does not finish in time (Mono's net.tcp channel never does) ends in Abort.
            AppLogger.LogMsg(LogLevel.Warning, "CoreClientControl.Shutdown {0}", ex.Message)
            AbortQuietly(client)
        End Try
    End Sub

    ''' <summary>Aborts a client; one whose channel never opened throws from Abort, which is ignored.</summary>
    Private Shared Sub AbortQuietly(client As CoreClient)
        If client Is Nothing Then Return
        Try
            client.Abort()
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Verbose, "CoreClientControl abort: {0}", ex.Message)
        End Try
    End Sub

    Private Sub Work()
        Do While Not m_Stopping
            If m_Lost Then DropClient()
            If m_Client Is Nothing Then Connect() Else Probe()
            m_Wake.WaitOne(RetryMilliseconds)
        Loop
    End Sub

    ''' <summary>
    ''' Asks the service its version, so a service that went away is noticed without waiting for
    ''' the next call (Mono's channel raises no Faulted event when the other end goes).
    ''' </summary>
    Private Sub Probe()
        TryCall("GetVersion", Function(c) c.GetVersion())
    End Sub

    Private Sub Connect()
        Dim client As CoreClient = Nothing
        Try
            client = New CoreClient(New InstanceContext(m_Callback), m_EndPointName)
            client.Open()
            AddHandler client.InnerChannel.Faulted, AddressOf Channel_Lost
            AddHandler client.InnerChannel.Closed, AddressOf Channel_Lost
            Dim response = client.AuthenticateStation(m_UserId)
            If m_Stopping Then
                AbortQuietly(client)
                Return
            End If
            m_AuthToken = If(response.IsError, Nothing, response.AuthToken)
            m_Lost = False
            m_Client = client
            AppLogger.LogMsg(LogLevel.Verbose, "CoreClientControl connected to {0}", m_EndPointName)
            RaiseEvent ConnectionStatusChanged(Me, True)
            RaiseEvent AuthenticationChanged(Me, response)
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Warning, "CoreClientControl could not connect to {0}: {1}", m_EndPointName, ex.Message)
            AbortQuietly(client)
        End Try
    End Sub

    Private Sub Channel_Lost(sender As Object, e As EventArgs)
        If m_Stopping Then Return
        m_Lost = True
        m_Wake.Set()
    End Sub

    Private Sub DropClient()
        Dim client = m_Client
        m_Client = Nothing
        m_AuthToken = Nothing
        m_Lost = False
        If client Is Nothing Then Return
        ' Our own abort closes the channel; that is no news of the next client's connection.
        RemoveHandler client.InnerChannel.Faulted, AddressOf Channel_Lost
        RemoveHandler client.InnerChannel.Closed, AddressOf Channel_Lost
        AbortQuietly(client)
        RaiseEvent ConnectionStatusChanged(Me, False)
    End Sub

    ''' <summary>Runs one call on the client; a failed call marks the connection lost.</summary>
    Private Function TryCall(Of T As Class)(name As String, operation As Func(Of CoreClient, T)) As T
        Dim client = m_Client
        If client Is Nothing Then Return Nothing
        Try
            Return operation(client)
        Catch ex As Exception When TypeOf ex Is CommunicationException OrElse TypeOf ex Is TimeoutException OrElse TypeOf ex Is ObjectDisposedException
            AppLogger.LogMsg(LogLevel.Warning, "CoreClientControl.{0} failed: {1}", name, ex.Message)
            Channel_Lost(Me, EventArgs.Empty)
            Return Nothing
        End Try
    End Function

    ''' <summary>False on an error response or a failed call.</summary>
    Public Function LogObservation(obs As Observation) As Boolean
        Dim response = TryCall("LogObservation", Function(c) c.LogObservation(m_AuthToken, obs))
        Return response IsNot Nothing AndAlso Not response.IsError
    End Function

    Public Function AssetMaster_GetByJobNbr(jobNbr As String, ByRef assets As AssetMstrListResponse) As Boolean
        Dim response = TryCall("AssetMstr_GetByJobNbr", Function(c) c.AssetMstr_GetByJobNbr(m_AuthToken, jobNbr))
        If response Is Nothing Then Return False
        assets = response
        Return Not response.IsError
    End Function

    ''' <summary>
    ''' The service answers with the job's components and also pushes them to displayStation
    ''' through the StationItems callback.
    ''' </summary>
    Public Function GetCabinets2_ByJobNbr(jobNbr As String, ByRef response As ComponentMstr2ListResponse, displayStation As String) As Boolean
        Dim answer = TryCall("GetCabinets2", Function(c) c.GetCabinets2(m_AuthToken, jobNbr, displayStation))
        If answer Is Nothing Then Return False
        response = answer
        Return Not answer.IsError
    End Function

End Class
