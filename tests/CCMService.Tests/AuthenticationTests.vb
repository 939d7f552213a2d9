Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports CCMService.Authentication
Imports CCMService.Entity

''' <summary>
''' Minimal contract used only to observe what AuthenticateClient extracts from the request.
''' </summary>
<ServiceContract>
Public Interface IWhoAmI
    <OperationContract> Function WhoAmI() As String
End Interface

Public Class WhoAmIService
    Implements IWhoAmI

    Public Function WhoAmI() As String Implements IWhoAmI.WhoAmI
        Dim auth As New AuthenticateClient(OperationContext.Current)
        ' Packs user, machine and password into one string so a single assertion checks both
        ' RequestDetails and LoginRef.
        Return auth.RequestDetails.UserName & "@" & auth.RequestDetails.MachineName & "/" & auth.LoginRef.Password
    End Function
End Class

''' <summary>
''' Shares the "Entity" collection, so these tests get the base-directory fixture and never run in
''' parallel with EntityTests.
''' </summary>
<Collection("Entity")>
Public Class AuthenticationTests
    Implements IDisposable

    Private ReadOnly Address As String
    Private ReadOnly Host As ServiceHost

    Public Sub New()
        ' Port 0 lets the OS pick a free port; the listener is stopped at once so the service host
        ' can bind that port.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Address = "http://127.0.0.1:" & CType(listener.LocalEndpoint, Net.IPEndPoint).Port & "/whoami"
        listener.Stop()
        Host = New ServiceHost(GetType(WhoAmIService), New Uri(Address))
        Host.AddServiceEndpoint(GetType(IWhoAmI), New BasicHttpBinding(), "")
        Host.Description.Behaviors.Find(Of ServiceDebugBehavior)().IncludeExceptionDetailInFaults = True
        Host.Open()
    End Sub

    Private Function CallService(behavior As IEndpointBehavior) As String
        Dim factory As New ChannelFactory(Of IWhoAmI)(New BasicHttpBinding(), New EndpointAddress(Address))
        If behavior IsNot Nothing Then factory.Endpoint.Behaviors.Add(behavior)
        Try
            Return factory.CreateChannel().WhoAmI()
        Finally
            factory.Abort()
        End Try
    End Function

    <Fact>
    Public Sub TokenReachesTheServiceInTheHeader()
        ' The token's DataString names an unreachable server, yet the call succeeds, so the
        ' service's login check does not take its data source from the token; the machine name
        ' matches because client and host run in one process.
        Dim token As New UserToken("LDCCM", New LoginDetails("ccm", "ccm") With {.DataString = "127.0.0.1:1/elsewhere"})
        Assert.Equal("ccm@" & Environment.MachineName & "/ccm", CallService(New CustomEndpointBehavior(token)))
    End Sub

    <Fact>
    Public Sub MissingHeaderOtherProjectOrWrongPasswordIsRefused()
        ' Three refusals: no header and a foreign project give the same generic text, while a
        ' right project with a wrong password gives the database's own text.
        Assert.Equal("Authentication failed for user.", Assert.ThrowsAny(Of FaultException)(Function() CallService(Nothing)).Message)
        Dim other As New CustomEndpointBehavior(New UserToken("OTHER", New LoginDetails("tester", "secret")))
        Assert.Equal("Authentication failed for user.", Assert.ThrowsAny(Of FaultException)(Function() CallService(other)).Message)
        Dim wrong As New CustomEndpointBehavior(New UserToken("LDCCM", New LoginDetails("ccm", "secret")))
        Assert.Equal("Invalid Username/Password", Assert.ThrowsAny(Of FaultException)(Function() CallService(wrong)).Message)
    End Sub

    ''' <summary>
    ''' xunit makes a new instance per test, so each test opens and closes its own host on its own
    ''' port.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close()
    End Sub

End Class
