Imports System.Runtime.Serialization
Imports RenleTro.RFID.EPCglobal

''' <summary>
''' Only NoError (0) counts as success: CoreMessage.IsError treats every other value as a failure,
''' including values outside this list.
''' </summary>
Public Enum ErrorCode
    NoError = 0
    CoreException = 1
    NotAuthorized = 2
    NotFound = 3
    InvalidData = 4
End Enum

''' <summary>
''' A station sends one of these values to ICoreService.SetStationStatus.
''' </summary>
Public Enum StationStatus
    Offline = 0
    Online = 1
    Busy = 2
End Enum

''' <summary>
''' Base of every Core message: the error code and text of an answer.
''' </summary>
<Serializable()>
<DataContract()>
Public Class CoreMessage
    <DataMember()>
    Public ErrCode As ErrorCode
    <DataMember()>
    Public ErrMsg As String

    ''' <summary>
    ''' A message built with no arguments reports success with empty text. Derived answers without
    ''' their own constructor start from this state too, such as ItemShippedResponse and
    ''' LabelApplied.
    ''' </summary>
    Public Sub New()
        ErrCode = ErrorCode.NoError
        ErrMsg = String.Empty
    End Sub

    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        Me.ErrCode = ErrCode
        Me.ErrMsg = ErrMsg
    End Sub

    ''' <summary>
    ''' Only the code is checked, so an answer with error text but ErrCode NoError still counts as
    ''' success.
    ''' </summary>
    Public Function IsError() As Boolean
        Return ErrCode <> ErrorCode.NoError
    End Function
End Class

<Serializable()>
<DataContract()>
Public Class CoreResponse
    Inherits CoreMessage

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.New(ErrCode, ErrMsg)
    End Sub
End Class

<Serializable()>
<DataContract()>
Public Class ObservationLogListResponse
    Inherits CoreMessage

    ''' <summary>
    ''' ListCnt is not derived from ObservationList; whoever fills the list must set it to match.
    ''' </summary>
    <DataMember(IsRequired:=True, Order:=0)>
    Public ListCnt As Integer

    <DataMember(IsRequired:=True, Order:=1)>
    Public ObservationList As List(Of Observation)

    Public Sub New()
        MyBase.New()
        ObservationList = New List(Of Observation)
    End Sub

    ''' <summary>
    ''' Unlike the constructor without arguments, this one leaves ObservationList as Nothing, so a
    ''' reader of an error answer must check for null before using the list.
    ''' </summary>
    Public Sub New(ErrCode As ErrorCode, ErrMsg As String)
        MyBase.New(ErrCode, ErrMsg)
    End Sub
End Class

<Serializable()>
<DataContract()>
Public Class ItemShippedResponse
    Inherits CoreMessage

    ''' <summary>
    ''' The Order values fix the order of the members in the serialized message.
    ''' </summary>
    <DataMember(Order:=0)>
    Public RFIDEPC As String
    <DataMember(Order:=1)>
    Public JobNbr As String
    <DataMember(Order:=2)>
    Public Assembly As String
    <DataMember(Order:=3)>
    Public LoadDate As Date
End Class

<Serializable()>
<DataContract()>
Public Class LabelApplied
    Inherits CoreMessage

    <DataMember(Order:=0)>
    Public RFIDEPC As String
    <DataMember(Order:=1)>
    Public JobNbr As String
    <DataMember(Order:=2)>
    Public Assembly As String
    <DataMember(Order:=3)>
    Public Component As Integer
End Class
