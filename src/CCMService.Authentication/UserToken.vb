Imports System
Imports System.Runtime.CompilerServices
Imports System.Net
Imports System.ServiceModel
Imports CCMService.Entity
''' <summary>
''' Carries the project name, login details and client machine identity that the service checks on
''' every call.
''' </summary>
Public Class UserToken
    Public Property Project As String
    Public Property MachineIp As String
    Public Property MachineName As String
    Public Property LogDetails As LoginDetails
    Private Sub New()
    End Sub
    Public Sub New(ByVal Project As String, ByVal LogDetails As LoginDetails)
        Me.Project = Project
        Me.LogDetails = LogDetails
        ' Name and IP come from the host building the token, which is the client.
        MachineName = System.Environment.MachineName
        MachineIp = GetProperIpAddress()
    End Sub
    Private Function GetProperIpAddress() As String
        Dim IpAdd = (From address In System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList Where address.ToString().Split(".").Count() = 4 Select address).FirstOrDefault()
        Return If(IpAdd Is Nothing, String.Empty, IpAdd.ToString())
    End Function
End Class
