''' <summary>
''' Who made a service request: the caller's machine and user, written into the logs.
''' </summary>
Public Class RequestIdentity

    Public Property MachineIp As String
    Public Property MachineName As String
    Public Property UserName As String

    Public Sub New(ByVal MachineIp As String, ByVal MachineName As String, ByVal UserName As String)
        Me.MachineIp = MachineIp
        Me.MachineName = MachineName
        Me.UserName = UserName
    End Sub

End Class
