' Wraps a WCF duplex channel to the ICoreService contract so callers make ordinary method calls.
' Each constructor passes a callback InstanceContext to DuplexClientBase, which routes calls from
' the service to the object that context wraps. The constructors differ in how the endpoint is
' chosen: from configuration, from configuration with an overriding address, or from an explicit
' binding and address. Every operation forwards its arguments unchanged to MyBase.Channel and
' returns the result. Nothing is cached or caught, so communication and fault exceptions reach the
' caller.
Imports System.ServiceModel

Public Class CoreClient
    Inherits DuplexClientBase(Of ICoreService)
    Implements ICoreService

    ''' <summary>
    ''' With no endpoint name given, the base class looks for an endpoint for ICoreService in the
    ''' application configuration.
    ''' </summary>
    Public Sub New(ByVal callbackInstance As InstanceContext)
        MyBase.New(callbackInstance)
    End Sub

    Public Sub New(ByVal callbackInstance As InstanceContext, ByVal endpointConfigurationName As String)
        MyBase.New(callbackInstance, endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' The string address replaces the address of the named configuration endpoint, while the
    ''' binding and behaviours still come from configuration.
    ''' </summary>
    Public Sub New(ByVal callbackInstance As InstanceContext, ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(callbackInstance, endpointConfigurationName, remoteAddress)
    End Sub

    Public Sub New(ByVal callbackInstance As InstanceContext, ByVal endpointConfigurationName As String, ByVal remoteAddress As EndpointAddress)
        MyBase.New(callbackInstance, endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Builds the channel wholly from code, so no configuration entry is needed.
    ''' </summary>
    Public Sub New(ByVal callbackInstance As InstanceContext, ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As EndpointAddress)
        MyBase.New(callbackInstance, binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' The only operation that takes neither an activation key nor an AuthToken.
    ''' </summary>
    Public Function GetVersion() As String Implements ICoreService.GetVersion
        Return MyBase.Channel.GetVersion()
    End Function

    ''' <summary>
    ''' The response carries the station type, name and antenna list along with the AuthToken, so
    ''' the caller gets the antenna settings in the same round trip. Every later operation takes an
    ''' AuthToken string as its first argument.
    ''' </summary>
    Public Function AuthenticateStation(ActivationKey As String) As CoreAuthResponse Implements ICoreService.AuthenticateStation
        Return MyBase.Channel.AuthenticateStation(ActivationKey)
    End Function

    ''' <summary>
    ''' Returns no response object, unlike SetStationStatus and the other updates, which each return
    ''' a CoreResponse.
    ''' </summary>
    Public Sub StationLogOff(AuthToken As String) Implements ICoreService.StationLogOff
        MyBase.Channel.StationLogOff(AuthToken)
    End Sub

    Public Function SetStationStatus(AuthToken As String, Status As StationStatus) As CoreResponse Implements ICoreService.SetStationStatus
        Return MyBase.Channel.SetStationStatus(AuthToken, Status)
    End Function

    Public Function GetAntennaMaster(AuthToken As String, Antenna As Integer) As AntennaMaster Implements ICoreService.GetAntennaMaster
        Return MyBase.Channel.GetAntennaMaster(AuthToken, Antenna)
    End Function

    Public Function AntennaMaster_Upsert(AuthToken As String, StationName As String, AntennaMstr As AntennaMaster) As CoreResponse Implements ICoreService.AntennaMaster_Upsert
        Return MyBase.Channel.AntennaMaster_Upsert(AuthToken, StationName, AntennaMstr)
    End Function

    Public Function LogObservation(AuthToken As String, Obs As Observation) As CoreResponse Implements ICoreService.LogObservation
        Return MyBase.Channel.LogObservation(AuthToken, Obs)
    End Function

    Public Function GetObservationByTagEPC(AuthToken As String, TagEPC As String) As ObservationLogListResponse Implements ICoreService.GetObservationByTagEPC
        Return MyBase.Channel.GetObservationByTagEPC(AuthToken, TagEPC)
    End Function

    Public Function GetCabinets(AuthToken As String, JobNbr As String) As ComponentMstrListResponse Implements ICoreService.GetCabinets
        Return MyBase.Channel.GetCabinets(AuthToken, JobNbr)
    End Function

    ''' <summary>
    ''' Takes the GetCabinets arguments plus a display station name and answers with ComponentMstr2
    ''' records, whose list response also has a Station field.
    ''' </summary>
    Public Function GetCabinets2(AuthToken As String, JobNbr As String, DisplayStation As String) As ComponentMstr2ListResponse Implements ICoreService.GetCabinets2
        Return MyBase.Channel.GetCabinets2(AuthToken, JobNbr, DisplayStation)
    End Function

    Public Function AssetMstr_GetByJobNbr(AuthToken As String, JobNbr As String) As AssetMstrListResponse Implements ICoreService.AssetMstr_GetByJobNbr
        Return MyBase.Channel.AssetMstr_GetByJobNbr(AuthToken, JobNbr)
    End Function

    Public Function AssetMstr_UpSert(AuthToken As String, AssetMstr As AssetMaster) As CoreResponse Implements ICoreService.AssetMstr_UpSert
        Return MyBase.Channel.AssetMstr_UpSert(AuthToken, AssetMstr)
    End Function

    Public Function AssetMstr_Delete(AuthToken As String, AssetMstr As AssetMaster) As CoreResponse Implements ICoreService.AssetMstr_Delete
        Return MyBase.Channel.AssetMstr_Delete(AuthToken, AssetMstr)
    End Function

    ''' <summary>
    ''' Returns AssetMaster records for a job number and assembly suffix, in the same response type
    ''' that AssetMstr_GetByJobNbr uses.
    ''' </summary>
    Public Function Ship_LoadItem(AuthToken As String, JobNbr As String, AssblySfx As String) As AssetMstrListResponse Implements ICoreService.Ship_LoadItem
        Return MyBase.Channel.Ship_LoadItem(AuthToken, JobNbr, AssblySfx)
    End Function

End Class
