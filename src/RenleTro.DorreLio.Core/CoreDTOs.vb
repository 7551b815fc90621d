' Defines the data contracts exchanged with the core service: station authentication, antenna
' settings, asset records, and component records with their list responses. Every class inherits
' CoreMessage and has a constructor taking an ErrorCode and message, so any reply can carry an
' error code and text in place of data. Order values fix the member sequence on the wire, and
' IsRequired makes deserialisation fail when a member is absent. Changing either therefore changes
' the contract that both ends must share. DataContractSerializer does not run these constructors,
' so the defaults they assign, such as a -1 record id, apply only to objects built in code.
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
<DebuggerDisplay("{ToString(),nq}")>
<CLSCompliant(False)>
Public Class CoreAuthResponse
    Inherits CoreMessage

    <DataMember(IsRequired:=True, Order:=0)>
    Public AuthToken As String

    <DataMember(IsRequired:=True, Order:=1)>
    Public StationType As String

    <DataMember(IsRequired:=True, Order:=2)>
    Public Name As String

    <DataMember(IsRequired:=True, Order:=3)>
    Public AntennaList As List(Of AntennaMaster)

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Hands the error to the base constructor and leaves all four payload fields Nothing.
    ''' </summary>
    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.new(ErrCode, ErrMsg)
    End Sub

    ''' <summary>
    ''' Keeps the antenna list by reference, so later changes the caller makes to that list also
    ''' show in this response.
    ''' </summary>
    Public Sub New(AuthToken As String, StationType As String, Name As String, lstAntennas As List(Of AntennaMaster))
        MyBase.new()
        Me.AuthToken = AuthToken
        Me.StationType = StationType
        Me.Name = Name
        AntennaList = lstAntennas
    End Sub

    Public Overrides Function ToString() As String
        Dim str As String

        ' The error branch shows only the code and message. The success branch spans two lines
        ' with the token, type and name, and never lists the antennas.
        If IsError() Then
            str = $"Error Code: {ErrCode.ToString} - {ErrMsg}"
        Else
            str = $"AuthToken = {AuthToken}
Statition Type: {StationType}    Name: {Name}
"
        End If

        Return str
    End Function
End Class

<Serializable()>
<DebuggerDisplay("{ToString(),nq}")>
<DataContract()>
<CLSCompliant(False)>
Public Class AntennaMaster
    Inherits CoreMessage

    <DataMember(Order:=0)>
    Public RecId As Integer
    <DataMember(Order:=1)>
    Public StationName As String
    <DataMember(Order:=2)>
    Public PortalName As String
    <DataMember(Order:=3)>
    Public AntennaID As Integer
    <DataMember(Order:=4)>
    Public RFIDAntenna As Integer
    <DataMember(Order:=5)>
    Public TxPower As Double
    <DataMember(Order:=6)>
    Public RxSensitivity As Integer
    <DataMember(Order:=7)>
    Public Enabled As Boolean
    <DataMember(Order:=8)>
    Public TagMgrTimeOut As Integer
    <DataMember(Order:=9)>
    Public TagMgrDupTime As Integer
    <DataMember(Order:=10)>
    Public TimeStamp As DateTime

    ''' <summary>
    ''' Sets each field to its type default explicitly. Enabled is not assigned, so it starts False.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        RecId = 0
        StationName = Nothing
        PortalName = Nothing
        AntennaID = 0
        RFIDAntenna = 0
        TxPower = 0.0
        RxSensitivity = 0
        TagMgrTimeOut = 0
        TagMgrDupTime = 0
        TimeStamp = Nothing
    End Sub

    ''' <summary>
    ''' Chains to Me.New so every field is defaulted first, then sets the inherited error fields
    ''' directly rather than through a base constructor.
    ''' </summary>
    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        Me.New()
        Me.ErrCode = ErrCode
        Me.ErrMsg = ErrMsg
    End Sub

    ''' <summary>
    ''' Joins nine settings with commas and leaves out RecId and TimeStamp. For example, station A,
    ''' portal P, antenna 1, reader port 2, power 30.5, sensitivity -70, enabled, and timeouts 500
    ''' and 100 give "A, P, 1, 2, 30.5, -70, True, 500, 100". Number formats follow the current
    ''' culture.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Join(", ", StationName, PortalName, AntennaID.ToString, RFIDAntenna.ToString,
                           TxPower.ToString, RxSensitivity.ToString, Enabled.ToString,
                           TagMgrTimeOut.ToString, TagMgrDupTime.ToString)
    End Function

    ''' <summary>
    ''' Checks ten fields but skips RecId, so two rows that differ only in id count as equal, while
    ''' a differing TimeStamp makes them unequal. VB's And evaluates every operand, and VB string =
    ''' treats Nothing and an empty string as equal.
    ''' </summary>
    Public Shared Function Compare(am1 As AntennaMaster, am2 As AntennaMaster) As Boolean
        Return am1.StationName = am2.StationName And
        am1.PortalName = am2.PortalName And
        am1.AntennaID = am2.AntennaID And
        am1.RFIDAntenna = am2.RFIDAntenna And
        am1.TxPower = am2.TxPower And
        am1.RxSensitivity = am2.RxSensitivity And
        am1.Enabled = am2.Enabled And
        am1.TagMgrTimeOut = am2.TagMgrTimeOut And
        am1.TagMgrDupTime = am2.TagMgrDupTime And
        am1.TimeStamp = am2.TimeStamp
    End Function

    ''' <summary>
    ''' Returns Boolean equality, not the Integer ordering that CompareTo gives on IComparable.
    ''' </summary>
    Public Function CompareTo(AntMaster As AntennaMaster) As Boolean
        Return AntennaMaster.Compare(Me, AntMaster)
    End Function

    ''' <summary>
    ''' Both operators dispatch through CompareTo on the left operand, so they always agree with
    ''' Compare.
    ''' </summary>
    Public Shared Operator =(am1 As AntennaMaster, am2 As AntennaMaster) As Boolean
        Return am1.CompareTo(am2)
    End Operator

    Public Shared Operator <>(am1 As AntennaMaster, am2 As AntennaMaster) As Boolean
        Return Not am1.CompareTo(am2)
    End Operator
End Class

<Serializable()>
<DebuggerDisplay("{ToString(),nq}")>
<DataContract()>
Public Class AssetMaster
    Inherits CoreMessage

    <DataMember(Order:=0)>
    Public RecordId As Long

    <DataMember(Order:=1)>
    Public RFIDEPC As String
    <DataMember(Order:=2)>
    Public RFIDTID As String
    <DataMember(Order:=3)>
    Public TagFilterValue As Short

    <DataMember(Order:=4)>
    Public TagType As String
    <DataMember(Order:=5)>
    Public CreateDate As Date
    <DataMember(Order:=6)>
    Public LastSeenStation As String
    <DataMember(Order:=7)>
    Public LastSeen As Date
    <DataMember(Order:=8)>
    Public JobNbr As String
    <DataMember(Order:=9)>
    Public Assembly As String
    <DataMember(Order:=10)>
    Public Component As Integer
    <DataMember(Order:=11)>
    Public Height As Decimal
    <DataMember(Order:=12)>
    Public Width As Decimal
    <DataMember(Order:=13)>
    Public ColorCode As Integer
    <DataMember(Order:=14)>
    Public Style As Integer
    <DataMember(Order:=15)>
    Public Type As String
    <DataMember(Order:=16)>
    Public StyleDesc As String
    <DataMember(Order:=17)>
    Public ColorDesc As String
    <DataMember(Order:=18)>
    Public Status As String
    <DataMember(Order:=19)>
    Public LoadDate As Date
    <DataMember(Order:=20)>
    Public LoadStatus As String
    <DataMember(Order:=21)>
    Public TimeStamp As Date
    <DataMember(Order:=22)>
    Public Field1Name As String
    <DataMember(Order:=23)>
    Public Field1Value As String
    <DataMember(Order:=24)>
    Public Field2Name As String
    <DataMember(Order:=25)>
    Public Field2Value As String

    ''' <summary>
    ''' RecordId starts at -1 instead of 0, and every other field keeps its type default.
    ''' </summary>
    Public Sub New()
        MyBase.new()

        RecordId = -1
    End Sub

    ''' <summary>
    ''' Calls the parameterless base constructor and assigns the inherited error fields itself,
    ''' whereas the list responses pass them to the base constructor.
    ''' </summary>
    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.new()

        RecordId = -1
        Me.ErrCode = ErrCode
        Me.ErrMsg = ErrMsg
    End Sub
End Class

<Serializable()>
<DataContract()>
Public Class AssetMstrListResponse
    Inherits CoreMessage

    ''' <summary>
    ''' ListCnt is not derived from AssetList.Count here; it holds whatever value the sender set.
    ''' </summary>
    <DataMember(IsRequired:=True, Order:=0)>
    Public ListCnt As Integer

    <DataMember(IsRequired:=True, Order:=1)>
    Public AssetList As List(Of AssetMaster)

    ''' <summary>
    ''' Only this constructor creates the list. The error constructor leaves AssetList Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        AssetList = New List(Of AssetMaster)
    End Sub

    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.new(ErrCode, ErrMsg)
    End Sub
End Class

<Serializable()>
<DebuggerDisplay("{ToString(),nq}")>
<DataContract()>
Public Class ComponentMstr
    Inherits CoreMessage

    <DataMember(Order:=0)>
    Public RecId As Long
    <DataMember(Order:=1)>
    Public JobNbr As String
    <DataMember(Order:=2)>
    Public Style As Integer
    <DataMember(Order:=3)>
    Public StyleDesc As String
    <DataMember(Order:=4)>
    Public ColorCode As Integer
    <DataMember(Order:=5)>
    Public ColorDesc As String
    <DataMember(Order:=6)>
    Public Height As Decimal
    <DataMember(Order:=7)>
    Public Width As Decimal
    <DataMember(Order:=8)>
    Public Assembly As String
    <DataMember(Order:=9)>
    Public Component As Integer
    <DataMember(Order:=10)>
    Public Qty As Integer
    <DataMember(Order:=11)>
    Public Cabinet As Integer
    <DataMember(Order:=12)>
    Public CabinetHeight As Decimal
    <DataMember(Order:=13)>
    Public CabinetWidth As Decimal
    <DataMember(Order:=14)>
    Public Type As String

    ''' <summary>
    ''' Follows the same defaults as AssetMaster: RecId is -1, and the second constructor sets the
    ''' error fields directly.
    ''' </summary>
    Public Sub New()
        MyBase.new()

        RecId = -1
    End Sub

    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.new()

        RecId = -1
        Me.ErrCode = ErrCode
        Me.ErrMsg = ErrMsg
    End Sub
End Class

<Serializable()>
<DataContract()>
Public Class ComponentMstrListResponse
    Inherits CoreMessage

    <DataMember(IsRequired:=True, Order:=0)>
    Public ListCnt As Integer

    <DataMember(IsRequired:=True, Order:=1)>
    Public ComponentList As List(Of ComponentMstr)

    ''' <summary>
    ''' Neither constructor creates ComponentList, so it stays Nothing until it is assigned, unlike
    ''' AssetList in AssetMstrListResponse.
    ''' </summary>
    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.new(ErrCode, ErrMsg)
    End Sub
End Class

''' <summary>
''' A wider component record that adds job, customer, room and bar-code data, plus an RFID EPC and a
''' creation date.
''' </summary>
<Serializable()>
<DebuggerDisplay("{ToString(),nq}")>
<DataContract()>
Public Class ComponentMstr2
    Inherits CoreMessage

    <DataMember(Order:=0)>
    Public RecId As Long

    <DataMember(Order:=1)>
    Public JobNbr As String
    <DataMember(Order:=2)>
    Public JobName As String
    <DataMember(Order:=3)>
    Public CustomerName As String
    <DataMember(Order:=4)>
    Public CabinetCount As Short
    <DataMember(Order:=5)>
    Public DoorCount As Short
    <DataMember(Order:=6)>
    Public AssblyBarCode As String
    <DataMember(Order:=7)>
    Public AssblyName As String
    <DataMember(Order:=8)>
    Public AssblyNum As Short
    <DataMember(Order:=9)>
    Public RoomId As Short
    <DataMember(Order:=10)>
    Public RoomName As String
    <DataMember(Order:=11)>
    Public ComponentBarCode As String
    <DataMember(Order:=12)>
    Public ComponentID As Integer
    <DataMember(Order:=13)>
    Public CmpntAssblyId As String
    <DataMember(Order:=14)>
    Public CmpntAssblyNum As Integer

    <DataMember(Order:=15)>
    Public Style As Integer

    <DataMember(Order:=16)>
    Public StyleDesc As String

    <DataMember(Order:=17)>
    Public ColorCode As Integer

    <DataMember(Order:=18)>
    Public ColorDesc As String

    <DataMember(Order:=19)>
    Public Height As Decimal

    <DataMember(Order:=20)>
    Public Width As Decimal

    <DataMember(Order:=21)>
    Public Type As String

    <DataMember(Order:=22)>
    Public RFIDEPC As String

    <DataMember(Order:=23)>
    Public CreateDate As Date

    Public Sub New()
        MyBase.new()

        RecId = -1
    End Sub

    ''' <summary>
    ''' Passes the error to the base constructor and still sets RecId to -1, so error instances and
    ''' empty instances share that default.
    ''' </summary>
    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.new(ErrCode, ErrMsg)

        RecId = -1
    End Sub
End Class

<Serializable()>
<DataContract()>
Public Class ComponentMstr2ListResponse
    Inherits CoreMessage

    <DataMember(IsRequired:=True, Order:=0)>
    Public ListCnt As Integer

    <DataMember(IsRequired:=True, Order:=1)>
    Public ComponentList2 As List(Of ComponentMstr2)

    ''' <summary>
    ''' Station is required on the wire, so a payload without it fails to deserialise. Neither
    ''' constructor sets it.
    ''' </summary>
    <DataMember(IsRequired:=True, Order:=2)>
    Public Station As String

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.new(ErrCode, ErrMsg)
    End Sub
End Class
