Imports System.Runtime.CompilerServices
Imports System.ServiceModel
<MessageContract> _
Public Class UserInfo

    ''' <summary>
    ''' UserName travels as a SOAP header, and OtherData travels in the body.
    ''' </summary>
    <MessageHeader()> _
    Public Property UserName As String
    <MessageBodyMember> _
    Public Property OtherData As String
End Class
