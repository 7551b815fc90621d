Imports RenleTro.Logger
Imports System.ServiceModel
Imports RenleTro.RFID.EPCglobal

''' <summary>
''' Relays each tracking-service callback to application subscribers. Handlers run
''' synchronously, so an exception from one propagates back out of the callback method.
''' </summary>
Public Class CoreCallbackHandler
    Implements ICoreServiceEvents

#Region "Events"

#Region "Item Shipped"
    ''' <summary>
    ''' The events are Shared, so subscribers attach once to the class and hear callbacks from
    ''' whichever instance receives them.
    ''' </summary>
    Public Shared Event Item_ShippedEvent As ItemShippedDelegate

    ''' <summary>
    ''' Notifies the cabinet this item has been shipped.
    ''' </summary>
    ''' <param name="ShippedItem">The shipped item.</param>
    Public Sub Item_Shipped(ByVal ShippedItem As ItemShippedResponse) Implements ICoreServiceEvents.Item_Shipped
        ' just call the handlers.
        AppLogger.LogMsg(LogLevel.DEBUG_LVL, "ICoreServiceEvents.Item_Shipped - Event call: Item {0} Shipped", ShippedItem.RFIDEPC)
        ' Logging first records the notification even if a handler fails. With no subscribers
        ' RaiseEvent does nothing.
        RaiseEvent Item_ShippedEvent(ShippedItem)
    End Sub
#End Region

#Region "Station Items"
    Public Shared Event StationItemsEvent As StationItemsDelegage

    ''' <summary>
    ''' The count is read before raising, so a Nothing list or ComponentList2 throws and no
    ''' subscriber is notified.
    ''' </summary>
    Public Sub StationItems(ByVal ItemList As ComponentMstr2ListResponse) Implements ICoreServiceEvents.StationItems
        ' Just call the handlers
        AppLogger.LogMsg(LogLevel.DEBUG_LVL, "ICoreServiceEvents.StationItems(...) - Event call: Item count = {0}", ItemList.ComponentList2.Count.ToString)
        RaiseEvent StationItemsEvent(ItemList)
    End Sub
#End Region

#Region "Visibility Monitor"

    Public Shared Event VisibilityMonitorEvent As VisibilityMonitorDelegate

    ''' <summary>
    ''' Called by the Visbility Reader Monitor to notify the cabinet this incoming item has been read upstream.
    ''' </summary>
    ''' <param name="Obs">The upstream observation.</param>
    Public Sub Visibility_Monitor(ByVal Obs As Observation) Implements ICoreServiceEvents.Visibility_Monitor
        ' just call the handlers.
        AppLogger.LogMsg(LogLevel.DEBUG_LVL, "ICoreServiceEvents.Visibility_Monitor - Event call: Item {0}", Obs.EPCData)
        RaiseEvent VisibilityMonitorEvent(Obs)
    End Sub

#End Region

#Region "Label Applied"
    Public Shared Event Label_AppliedEvent As LabelAppliedDelegate

    ''' <summary>
    ''' Notifies the cabinet this item has had its label applied.
    ''' </summary>
    ''' <param name="LblAppld">The applied label.</param>
    Public Sub Label_Applied(ByVal LblAppld As LabelApplied) Implements ICoreServiceEvents.Label_Applied
        ' just call the handlers.
        AppLogger.LogMsg(LogLevel.DEBUG_LVL, "ICoreServiceEvents.Label_Applied - Event call: Item {0}", LblAppld.RFIDEPC)
        RaiseEvent Label_AppliedEvent(LblAppld)
    End Sub
#End Region

#End Region

End Class
