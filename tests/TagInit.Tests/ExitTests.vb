Imports DrabeVia.DorreLio.TagInit

Public Class ExitTests

    <Fact>
    Public Sub MenuExit_ClosesAndLogsTheStationOff()
        ' Exit disposes the main form, so this test uses a station of its own rather than a shared
        ' one. The service must then no longer list Station 1.
        Dim station As New StationFixture
        StationFixture.Post(Sub() station.Form.mnuExit.PerformClick())
        Assert.True(StationFixture.WaitFor(Function() StationFixture.Call(Function() station.Form.IsDisposed), 20000))
        Assert.DoesNotContain("Station 1", station.Service.ConnectedStations)
    End Sub

End Class
