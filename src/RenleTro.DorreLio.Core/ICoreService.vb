Imports System.ServiceModel
Imports RenleTro.RFID.EPCglobal

''' <summary>
''' The Core service contract. Each operation matches the CoreClient method of the same name;
''' the service answers calls back through ICoreServiceEvents on the same session.
''' </summary>
<ServiceContract(SessionMode:=SessionMode.Required, CallbackContract:=GetType(ICoreServiceEvents))>
Public Interface ICoreService
    ''' <summary>
    ''' Under SessionMode.Required, WCF accepts this contract only on a binding that supports
    ''' sessions. Because a CallbackContract is named, that binding must also be duplex.
    ''' </summary>
    <OperationContract()> Function GetVersion() As String
    <OperationContract()> Function AuthenticateStation(ActivationKey As String) As CoreAuthResponse
    ''' <summary>
    ''' This Sub is not marked one-way, so a call still waits for the service's empty reply and
    ''' receives any fault the service sends back.
    ''' </summary>
    <OperationContract()> Sub StationLogOff(AuthToken As String)
    <OperationContract()> Function SetStationStatus(AuthToken As String, Status As StationStatus) As CoreResponse
    <OperationContract()> Function GetAntennaMaster(AuthToken As String, Antenna As Integer) As AntennaMaster
    ''' <summary>
    ''' The station name is a separate argument from the AntennaMaster record, so a caller can
    ''' target a station by naming it here.
    ''' </summary>
    <OperationContract()> Function AntennaMaster_Upsert(AuthToken As String, StationName As String, AntennaMstr As AntennaMaster) As CoreResponse
    <OperationContract()> Function LogObservation(AuthToken As String, Obs As Observation) As CoreResponse
    <OperationContract()> Function GetObservationByTagEPC(AuthToken As String, TagEPC As String) As ObservationLogListResponse
    <OperationContract()> Function GetCabinets(AuthToken As String, JobNbr As String) As ComponentMstrListResponse
    <OperationContract()> Function GetCabinets2(AuthToken As String, JobNbr As String, DisplayStation As String) As ComponentMstr2ListResponse
    <OperationContract()> Function AssetMstr_GetByJobNbr(AuthToken As String, JobNbr As String) As AssetMstrListResponse
    <OperationContract()> Function AssetMstr_UpSert(AuthToken As String, AssetMstr As AssetMaster) As CoreResponse
    <OperationContract()> Function AssetMstr_Delete(AuthToken As String, AssetMstr As AssetMaster) As CoreResponse
    <OperationContract()> Function Ship_LoadItem(AuthToken As String, JobNbr As String, AssblySfx As String) As AssetMstrListResponse
End Interface

''' <summary>
''' Callbacks the Core service pushes to a connected station. All are one-way.
''' </summary>
Public Interface ICoreServiceEvents
    ''' <summary>
    ''' The callback interface needs no ServiceContract attribute because CallbackContract names it.
    ''' Being one-way, each callback must be a Sub. The service does not wait for the station to
    ''' handle it, and an exception in the station's handler is not returned to the service as a
    ''' fault.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> Sub Item_Shipped(ShippedItem As ItemShippedResponse)
    <OperationContract(IsOneWay:=True)> Sub StationItems(ItemList As ComponentMstr2ListResponse)
    <OperationContract(IsOneWay:=True)> Sub Visibility_Monitor(Obs As Observation)
    <OperationContract(IsOneWay:=True)> Sub Label_Applied(LblAppld As LabelApplied)
End Interface

''' <summary>
''' Each delegate has the same signature as one callback of ICoreServiceEvents, so a client can
''' forward every callback unchanged to a handler of the matching delegate type.
''' </summary>
Public Delegate Sub ItemShippedDelegate(ShippedItem As ItemShippedResponse)
Public Delegate Sub StationItemsDelegage(ItemList As ComponentMstr2ListResponse)
Public Delegate Sub VisibilityMonitorDelegate(Obs As Observation)
Public Delegate Sub LabelAppliedDelegate(LblAppld As LabelApplied)
