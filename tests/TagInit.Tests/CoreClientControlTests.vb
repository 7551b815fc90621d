Public Class CoreClientControlTests
    Implements IClassFixture(Of CoreServerFixture)

    Private ReadOnly m_Core As CoreServerFixture

    Public Sub New(core As CoreServerFixture)
        m_Core = core
    End Sub

    ''' <summary>
    ''' Starts a control for the key and blocks until its first AuthenticationChanged, up to
    ''' WaitFor's default 10 seconds. The handler is attached before Start so an early event is not
    ''' missed. The response comes back through auth even when it is an error, and the caller must
    ''' shut the running control down.
    ''' </summary>
    Private Shared Function Connect(key As String, ByRef auth As CoreAuthResponse) As CoreClientControl
        Dim control As New CoreClientControl("CoreTcp", key)
        Dim got As CoreAuthResponse = Nothing
        AddHandler control.AuthenticationChanged, Sub(s, e) got = e
        control.Start()
        Assert.True(CoreServerFixture.WaitFor(Function() got IsNot Nothing), "no AuthenticationChanged")
        auth = got
        Return control
    End Function

    <Fact>
    Public Sub Connects_Authenticates_AndLogsObservations()
        Dim auth As CoreAuthResponse = Nothing
        Dim control = Connect("TM-ACT-0002", auth)
        Try
            Assert.True(control.IsConnected)
            Assert.False(auth.IsError)
            Assert.Equal("Station 2", auth.Name)
            Dim obs As New Observation(Now, "D1FEED", "", 1, 0, "Station 2", "", Observation.ObservationType.RTOBTYPE_LOWERCOMPARE_NOREPEATS, 1, 0, 0, "", "")
            Assert.True(control.LogObservation(obs))
            Assert.Contains(m_Core.Service.Observations, Function(o) o.EPCData = "D1FEED")
            ' The same observation with an empty EPC code is refused, so LogObservation returns
            ' False.
            obs.EPCData = ""
            Assert.False(control.LogObservation(obs))
        Finally
            control.Shutdown()
        End Try
    End Sub

    <Fact>
    Public Sub UnknownKey_IsRefused_AndItsCallsFail()
        Dim auth As CoreAuthResponse = Nothing
        Dim control = Connect("NOT-A-KEY", auth)
        Try
            ' An unknown key still raises AuthenticationChanged, carrying NotAuthorized, and the
            ' control's calls then return False.
            Assert.True(auth.IsError)
            Assert.Equal(ErrorCode.NotAuthorized, auth.ErrCode)
            Dim obs As New Observation With {.EPCData = "D1FEED"}
            Assert.False(control.LogObservation(obs))
        Finally
            control.Shutdown()
        End Try
    End Sub

    <Fact>
    Public Sub GetCabinets2_BringsTheStationItemsCallback()
        Dim auth As CoreAuthResponse = Nothing
        Dim control = Connect("TM-ACT-0002", auth)
        Dim pushed As ComponentMstr2ListResponse = Nothing
        ' StationItemsEvent is Shared, so this handler keeps only the push for Station 2 and is
        ' removed in Finally so it does not outlive the test.
        Dim handler As StationItemsDelegage = Sub(r) If r.Station = "Station 2" Then pushed = r
        AddHandler CoreCallbackHandler.StationItemsEvent, handler
        Try
            Dim answer As ComponentMstr2ListResponse = Nothing
            Assert.True(control.GetCabinets2_ByJobNbr("5678-7", answer, auth.Name))
            Assert.Equal(2, answer.ListCnt)
            ' The pushed list arrives apart from the direct answer, hence the wait; its IDs are
            ' sorted so the check ignores their order.
            Assert.True(CoreServerFixture.WaitFor(Function() pushed IsNot Nothing))
            Assert.Equal({201, 202}, pushed.ComponentList2.Select(Function(c) c.ComponentID).OrderBy(Function(i) i))
        Finally
            RemoveHandler CoreCallbackHandler.StationItemsEvent, handler
            control.Shutdown()
        End Try
    End Sub

    <Fact>
    Public Sub LostService_IsReportedAndReconnected()
        Dim auth As CoreAuthResponse = Nothing
        ' Built without Connect so the ConnectionStatusChanged handler is attached before Start
        ' and the first True is recorded.
        Dim control As New CoreClientControl("CoreTcp", "TM-ACT-0002")
        Dim states As New List(Of Boolean)
        AddHandler control.ConnectionStatusChanged, Sub(s, e) states.Add(e)
        control.Start()
        Try
            Assert.True(CoreServerFixture.WaitFor(Function() control.IsConnected))
            ' A call on a channel that is gone marks the connection lost; the worker reconnects.
            control.GetType().GetField("m_Client", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(control).Abort()
            Dim obs As New Observation With {.EPCData = "D1FEED"}
            Assert.False(control.LogObservation(obs))
            ' Reconnection gets 15 seconds, and the first three states must read connected, lost,
            ' connected.
            Assert.True(CoreServerFixture.WaitFor(Function() states.Count >= 3 AndAlso control.IsConnected, 15000))
            Assert.Equal({True, False, True}, states.Take(3))
        Finally
            control.Shutdown()
        End Try
    End Sub

End Class
