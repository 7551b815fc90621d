Imports System.Runtime.Serialization

Public Class CoreContractTests

    ''' <summary>
    ''' Serializes the value to memory with a DataContractSerializer and reads it back, as it would
    ''' cross the service channel. The stream is rewound so ReadObject starts at the first byte.
    ''' </summary>
    Private Shared Function RoundTrip(Of T)(value As T) As T
        Dim serializer As New DataContractSerializer(GetType(T))
        Using ms As New MemoryStream
            serializer.WriteObject(ms, value)
            ms.Position = 0
            Return CType(serializer.ReadObject(ms), T)
        End Using
    End Function

    <Fact>
    Public Sub AuthResponse_CrossesTheWireWithItsAntennas()
        Dim antenna As New AntennaMaster With {.StationName = "Station 1", .AntennaID = 1, .TxPower = 27.5, .Enabled = True}
        Dim sent As New CoreAuthResponse("token", "TagInit", "Station 1", New List(Of AntennaMaster) From {antenna})
        Dim got = RoundTrip(sent)
        Assert.False(got.IsError)
        Assert.Equal("token", got.AuthToken)
        Assert.Equal("Station 1", got.Name)
        ' Single also checks that exactly one antenna survived the trip.
        Assert.True(got.AntennaList.Single() = antenna)
    End Sub

    <Fact>
    Public Sub ErrorResponse_KeepsCodeAndMessageOnly()
        Dim got = RoundTrip(New CoreAuthResponse(ErrorCode.NotAuthorized, "Unknown activation key"))
        Assert.True(got.IsError)
        Assert.Equal(ErrorCode.NotAuthorized, got.ErrCode)
        Assert.Null(got.AuthToken)
        Assert.Equal("Error Code: NotAuthorized - Unknown activation key", got.ToString)
    End Sub

    <Fact>
    Public Sub AntennaMaster_ComparesEveryFieldButRecId()
        Dim a As New AntennaMaster With {.RecId = 1, .StationName = "S", .PortalName = Nothing, .TxPower = 20.0}
        Dim b As New AntennaMaster With {.RecId = 2, .StationName = "S", .PortalName = "", .TxPower = 20.0}
        ' RecId is left out of the comparison, and a Nothing PortalName equals an empty one.
        Assert.True(a = b)
        ' TxPower is compared exactly, so a difference of 0.0000001 makes the two unequal.
        b.TxPower = 20.0000001
        Assert.True(a <> b)
        ' Comparing against Nothing is expected to throw instead of returning False.
        Assert.Throws(Of NullReferenceException)(Function() a = Nothing)
    End Sub

End Class
