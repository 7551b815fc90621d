' Stand-in for the Core service host: starts CoreService on the address of App.config.
Imports System.Configuration
Imports System.IO
Imports System.ServiceModel

Public Module Program

    ''' <summary>Hosts a CoreService loaded from dataFile on a duplex net.tcp endpoint, security off.</summary>
    Public Function Host(dataFile As String, address As String) As ServiceHost
        Dim service As New CoreService(dataFile)
        Dim h As New ServiceHost(service)
        h.AddServiceEndpoint(GetType(ICoreService), New NetTcpBinding(SecurityMode.None), address)
        h.Open()
        Return h
    End Function

    Public Sub Main(args As String())
        Dim address = If(args.Length > 0, args(0), ConfigurationManager.AppSettings("CoreAddress"))
        Dim dataFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("DataFile"))
        Dim h = Host(dataFile, address)
        Console.WriteLine("Core service stand-in listening on {0}", address)
        Console.WriteLine("Press Enter (or end standard input) to stop.")
        If Console.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
        h.Close()
    End Sub

End Module
