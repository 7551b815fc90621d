Imports System.ServiceModel

''' <summary>
''' Hosts the Core service stand-in, once for all tests, on the localhost address of the test's
''' "CoreTcp" client endpoint (the one TagInit's configuration names).
''' </summary>
Public Class CoreServerFixture

    Private Shared ReadOnly s_Host As New Lazy(Of ServiceHost)(Function() CoreServer.Program.Host(
        Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CoreData.txt"),
        New CoreClient(New InstanceContext(New CoreCallbackHandler), "CoreTcp").Endpoint.Address.ToString))

    Public Sub New()
        s_Host.Value.ToString()
    End Sub

    Public ReadOnly Property Service As CoreServer.CoreService
        Get
            Return CType(s_Host.Value.SingletonInstance, CoreServer.CoreService)
        End Get
    End Property

    ''' <summary>Waits until the condition holds, for at most the given time.</summary>
    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional milliseconds As Integer = 10000) As Boolean
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        Do
            If condition() Then Return True
            Threading.Thread.Sleep(50)
        Loop While Date.Now < until
        Return condition()
    End Function
End Class
