Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports CCMService.Entity
Imports CCMService.Common
Imports System.Linq

''' <summary>
''' Reads the caller's UserToken from the incoming message headers and checks it when constructed,
''' then exposes the caller's login details and machine identity to the service.
''' </summary>
Public Class AuthenticateClient
    Public LoginRef As LoginDetails = Nothing
    Public UserTokenRef As UserToken = Nothing
    Private Sub New()
        ''// Do Nothing
    End Sub
    ''' <summary>
    ''' Passing Nothing skips both header reading and authentication, so LoginRef and UserTokenRef
    ''' stay Nothing.
    ''' </summary>
    Public Sub New(OpertnCtxt As OperationContext)
        AssignHeader(OpertnCtxt) ''Extract UserToken based on OperationContext
    End Sub
    Public ReadOnly Property RequestDetails As RequestIdentity
        Get
            ' Combines the token's machine IP and name with the login's user id; both references
            ' must be set, which only happens after a UserIdentity header was found.
            Return New RequestIdentity(UserTokenRef.MachineIp, UserTokenRef.MachineName, LoginRef.UserId)
        End Get
    End Property
    Private Function ContainsHeader(HdrName As String) As Boolean
        Dim Context As OperationContext = OperationContext.Current
        Dim Headers As MessageHeaders = Context.IncomingMessageHeaders

        ' Matches on header name only, not namespace, using the current operation context rather
        ' than a passed one.
        Dim nCount = (From header In Headers
                            Where header.Name = HdrName
                          Select header).Count

        Return nCount > 0
    End Function
    Private Sub AssignHeader(OpertnCtxt As OperationContext)
        If OpertnCtxt IsNot Nothing Then
            Dim Headers As MessageHeaders = OperationContext.Current.IncomingMessageHeaders
            If ContainsHeader("UserIdentity") Then
                ' Name "UserIdentity" and namespace "HeaderToken" must match what
                ' CustomMessageInspector writes on the client side.
                UserTokenRef = Headers.GetHeader(Of CCMService.Authentication.UserToken)("UserIdentity", "HeaderToken")
                LoginRef = UserTokenRef.LogDetails
            End If
            ' Runs even when no header exists, so a missing header reaches AuthenticateUser with
            ' UserTokenRef Nothing and is rejected there.
            AuthenticateUser()
        End If
    End Sub
    Private Sub AuthenticateUser()
        Try
            If UserTokenRef Is Nothing Then
                Throw New Exception("Authentication failed for user.")
            ElseIf UserTokenRef IsNot Nothing AndAlso UserTokenRef.Project <> "LDCCM" Then
                Throw New Exception("Authentication failed for user.")
            End If
            ''// The credentials are checked against this service's own data source, not the caller's
            Dim lcMessage As String = String.Empty
            LoginRef.DataString = Utility.GetAppSetting("DataSource")
            ' When DPConnect returns False, the message it filled into lcMessage becomes the
            ' exception text.
            If Not LoginRef.DPConnect(LoginRef, lcMessage) Then Throw New Exception(lcMessage)
        Catch ex As Exception
            ' Every rejection and connection failure above ends here and is handed to
            ' ServiceError.CatchOperations.
            ServiceError.CatchOperations(ex, Nothing)
        End Try
    End Sub
End Class
