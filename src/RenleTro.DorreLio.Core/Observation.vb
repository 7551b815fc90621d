Imports System.Runtime.Serialization

Namespace Global.RenleTro.RFID.EPCglobal

    ''' <summary>
    ''' One read of a tag at a station, as it is logged to the Core service.
    ''' </summary>
    <Serializable()>
    <DataContract()>
    Public Class Observation

        Public Enum ObservationType
            RTOBTYPE_NORMAL = 0
            RTOBTYPE_LOWERCOMPARE_NOREPEATS = 1
        End Enum

        <DataMember(Order:=0)> Public ObsTime As Date
        <DataMember(Order:=1)> Public EPCData As String
        <DataMember(Order:=2)> Public TagData As String
        <DataMember(Order:=3)> Public Antenna As Integer
        <DataMember(Order:=4)> Public RSSI As Integer
        <DataMember(Order:=5)> Public StationName As String
        <DataMember(Order:=6)> Public PortalName As String
        <DataMember(Order:=7)> Public ObsType As ObservationType
        <DataMember(Order:=8)> Public ReadCount As Integer
        <DataMember(Order:=9)> Public FilterValue As Integer
        <DataMember(Order:=10)> Public Direction As Integer
        <DataMember(Order:=11)> Public Field1 As String
        <DataMember(Order:=12)> Public Field2 As String
        <DataMember(Order:=13)> Public TagType As String

        Public Sub New()
        End Sub

        Public Sub New(ObsTime As Date, EPCData As String, TagData As String, Antenna As Integer, RSSI As Integer,
                       StationName As String, PortalName As String, ObsType As ObservationType, ReadCount As Integer,
                       FilterValue As Integer, Direction As Integer, Field1 As String, Field2 As String)
            Me.ObsTime = ObsTime
            Me.EPCData = EPCData
            Me.TagData = TagData
            Me.Antenna = Antenna
            Me.RSSI = RSSI
            Me.StationName = StationName
            Me.PortalName = PortalName
            Me.ObsType = ObsType
            Me.ReadCount = ReadCount
            Me.FilterValue = FilterValue
            Me.Direction = Direction
            Me.Field1 = Field1
            Me.Field2 = Field2
        End Sub
    End Class

End Namespace

Namespace Global.RenleTro.RFID.EPCglobal.TDS

    ''' <summary>
    ''' Base of the tag encodings. Each encoding registers a decoder under the EPC header (the
    ''' first byte of the code) that marks it; Decode finds the encoding of a tag through that
    ''' registry.
    ''' </summary>
    Public MustInherit Class EPCEncoding

        Private Shared ReadOnly s_Decoders As New Dictionary(Of Byte, Func(Of Byte(), EPCEncoding))

        ''' <summary>Name of the encoding.</summary>
        Public MustOverride ReadOnly Property TagType As String

        ''' <summary>The whole code as upper-case hex, as it is written to and read from a tag.</summary>
        Public MustOverride Function GetFullData() As String

        Public Shared Sub RegisterEncoding(header As Byte, decoder As Func(Of Byte(), EPCEncoding))
            SyncLock s_Decoders
                s_Decoders(header) = decoder
            End SyncLock
        End Sub

        ''' <summary>
        ''' Decodes a hex EPC through the registry: Nothing when the text is not hex, is empty,
        ''' or its header has no registered encoding. The decoder itself may refuse the code by
        ''' throwing ArgumentException, which also gives Nothing.
        ''' </summary>
        Public Shared Function Decode(hex As String) As EPCEncoding
            Dim bytes = HexToBytes(hex)
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
            Dim decoder As Func(Of Byte(), EPCEncoding) = Nothing
            SyncLock s_Decoders
                If Not s_Decoders.TryGetValue(bytes(0), decoder) Then Return Nothing
            End SyncLock
            Try
                Return decoder(bytes)
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Public Shared Function HexToBytes(hex As String) As Byte()
            If hex Is Nothing Then Return Nothing
            hex = hex.Trim()
            If hex.Length Mod 2 <> 0 Then Return Nothing
            Dim bytes(hex.Length \ 2 - 1) As Byte
            For i As Integer = 0 To bytes.Length - 1
                If Not Byte.TryParse(hex.Substring(i * 2, 2), Globalization.NumberStyles.HexNumber, Nothing, bytes(i)) Then Return Nothing
            Next
            Return bytes
        End Function

        Public Shared Function BytesToHex(bytes As Byte()) As String
            Return BitConverter.ToString(bytes).Replace("-", "")
        End Function
    End Class

End Namespace
