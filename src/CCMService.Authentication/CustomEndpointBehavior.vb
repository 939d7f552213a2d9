Imports System
Imports System.ServiceModel.Configuration
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher
Imports System.ServiceModel.Channels

''' <summary>
''' Client-side behavior that attaches one UserToken to every outgoing request of an endpoint by
''' adding a CustomMessageInspector; the other endpoint hooks do nothing.
''' </summary>
Public Class CustomEndpointBehavior
    Implements IEndpointBehavior
    Public Property UserTok As UserToken
    ''' <summary>
    ''' Private, so the behavior cannot be built without a token.
    ''' </summary>
    Private Sub New()

    End Sub
    Public Sub New(UserTok As UserToken)
        ''// constructor is used to initialize the object
        Me.UserTok = UserTok
    End Sub
    Public Sub AddBindingParameters(ByVal endpoint As ServiceEndpoint, ByVal bindingParameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters

    End Sub
    Public Sub ApplyClientBehavior(ByVal endpoint As ServiceEndpoint, ByVal clientRuntime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior
        ' UserTok is read once here, so assigning a new token to this behavior later does not
        ' reach inspectors already added.
        clientRuntime.MessageInspectors.Add(New CustomMessageInspector(Me.UserTok))
    End Sub
    Public Sub ApplyDispatchBehavior(ByVal endpoint As ServiceEndpoint, ByVal endpointDispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior

    End Sub
    Public Sub Validate(ByVal endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate

    End Sub

End Class
