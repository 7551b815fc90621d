' Example of the Core client library: connects a CoreClient to the Core service (or its
' stand-in), listens to the four callbacks and calls every operation once.
' Usage: CoreExample ActivationKey [JobNbr] [TagEPC]
Imports System.ServiceModel

Module Program

    ''' <summary>
    ''' Runs each Core operation once, in a fixed order, on one client. Only the activation key is
    ''' required. With just "KEY" given, job is "1234-C2" and epc is the default 32-digit hex code.
    ''' </summary>
    Sub Main(args As String())
        ' With no arguments it prints the usage and returns before any connection is made.
        If args.Length = 0 Then
            Console.WriteLine("Usage: CoreExample ActivationKey [JobNbr] [TagEPC]")
            Return
        End If
        Dim key = args(0)
        Dim job = If(args.Length > 1, args(1), "1234-C2")
        Dim epc = If(args.Length > 2, args(2), "D1000000000000000000000000000001")

        ' The handlers are attached to CoreCallbackHandler's shared events before the client
        ' exists. That way callbacks the service pushes during the calls below are printed,
        ' whichever handler instance receives them.
        AddHandler CoreCallbackHandler.StationItemsEvent, Sub(r) Console.WriteLine("Callback StationItems: {0} components for {1}", r.ListCnt, r.Station)
        AddHandler CoreCallbackHandler.VisibilityMonitorEvent, Sub(o) Console.WriteLine("Callback Visibility_Monitor: {0} at {1}", o.EPCData, o.StationName)
        AddHandler CoreCallbackHandler.Label_AppliedEvent, Sub(l) Console.WriteLine("Callback Label_Applied: {0}", l.RFIDEPC)
        AddHandler CoreCallbackHandler.Item_ShippedEvent, Sub(s) Console.WriteLine("Callback Item_Shipped: {0} ({1} {2})", s.RFIDEPC, s.JobNbr, s.Assembly)

        ' The InstanceContext carries the callback handler that receives the service's callbacks.
        ' "CoreTcp" names an endpoint in the program's configuration file.
        Dim client As New CoreClient(New InstanceContext(New CoreCallbackHandler), "CoreTcp")
        Console.WriteLine("GetVersion: {0}", client.GetVersion())
        Dim auth = client.AuthenticateStation(key)
        Console.WriteLine("AuthenticateStation: {0}", auth)
        ' The later calls all pass the token, so a failed authentication ends the run here.
        If auth.IsError Then Return
        Dim token = auth.AuthToken
        Dim name = auth.Name

        Show("SetStationStatus", client.SetStationStatus(token, StationStatus.Busy))
        Dim am = client.GetAntennaMaster(token, 1)
        Console.WriteLine("GetAntennaMaster: {0}", If(am.IsError, am.ErrMsg, am.ToString))
        ' Adds one to the antenna's TxPower so the upsert below sends a changed record.
        am.TxPower += 1
        Show("AntennaMaster_Upsert", client.AntennaMaster_Upsert(token, name, am))
        ' The observation is stamped with the current time and uses the same EPC that
        ' GetObservationByTagEPC looks up next.
        Dim obs As New Observation(Now, epc, "", 1, 0, name, "", Observation.ObservationType.RTOBTYPE_LOWERCOMPARE_NOREPEATS, 1, 0, 0, "", "")
        Show("LogObservation", client.LogObservation(token, obs))
        Dim logged = client.GetObservationByTagEPC(token, epc)
        Console.WriteLine("GetObservationByTagEPC: {0} observations", logged.ListCnt)
        Dim cabinets = client.GetCabinets(token, job)
        Console.WriteLine("GetCabinets: {0} components", cabinets.ListCnt)
        For Each c In cabinets.ComponentList
            Console.WriteLine("  {0} assembly {1} component {2} {3}x{4}", c.JobNbr, c.Assembly, c.Component, c.Height, c.Width)
        Next
        Dim cabinets2 = client.GetCabinets2(token, job, name)
        Console.WriteLine("GetCabinets2: {0} components", cabinets2.ListCnt)
        Dim assets = client.AssetMstr_GetByJobNbr(token, job)
        Console.WriteLine("AssetMstr_GetByJobNbr: {0} assets", assets.ListCnt)
        ' This asset record is upserted here and deleted again by AssetMstr_Delete further down.
        Dim asset As New AssetMaster With {.RFIDEPC = epc, .JobNbr = job, .Assembly = "1A", .Component = 1, .TagType = "DorreLio128"}
        Show("AssetMstr_UpSert", client.AssetMstr_UpSert(token, asset))
        Dim shipped = client.Ship_LoadItem(token, job, "A")
        Console.WriteLine("Ship_LoadItem: {0} assets loaded", shipped.ListCnt)
        Show("AssetMstr_Delete", client.AssetMstr_Delete(token, asset))
        Threading.Thread.Sleep(500) ' let the one-way callbacks arrive
        client.StationLogOff(token)
        Console.WriteLine("StationLogOff: done")
        ' The close gets one second; only a TimeoutException leads to Abort, and any other
        ' exception leaves Main.
        Try
            CType(client, ICommunicationObject).Close(TimeSpan.FromSeconds(1))
        Catch ex As TimeoutException
            client.Abort() ' Mono's net.tcp channel does not finish its close handshake
        End Try
    End Sub

    ''' <summary>
    ''' Prints "operation: OK", or the error code and message, for any response derived from
    ''' CoreMessage.
    ''' </summary>
    Private Sub Show(operation As String, r As CoreMessage)
        Console.WriteLine("{0}: {1}", operation, If(r.IsError, "Error " & r.ErrCode.ToString & " - " & r.ErrMsg, "OK"))
    End Sub

End Module
