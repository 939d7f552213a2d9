Imports System
Imports System.ServiceModel.Dispatcher
Imports System.ServiceModel.Channels
Imports System.ServiceModel

''' <summary>
''' Adds the token as a SOAP header to each request before it leaves the client.
''' </summary>
Public Class CustomMessageInspector
    Implements IClientMessageInspector
    Public Property UserTok As UserToken
    Public Sub New()

    End Sub
    Public Sub New(UserTok As UserToken)
        ''// constructor to initialize the object
        Me.UserTok = UserTok
    End Sub
    Public Sub AfterReceiveReply(ByRef reply As System.ServiceModel.Channels.Message, correlationState As Object) Implements IClientMessageInspector.AfterReceiveReply
    End Sub
    Function BeforeSendRequest(ByRef request As Message, channel As IClientChannel) As Object Implements System.ServiceModel.Dispatcher.IClientMessageInspector.BeforeSendRequest
        ' Changing this name or namespace breaks the header lookup in AuthenticateClient, so every
        ' call would fail authentication.
        Dim myMessageHeader = MessageHeader.CreateHeader("UserIdentity", "HeaderToken", Me.UserTok)
        request.Headers.Add(myMessageHeader)
        ' No correlation state is returned because AfterReceiveReply does nothing with it.
        Return Nothing
    End Function
End Class
