''' <summary>
''' An error of a service operation: what went wrong, and where.
''' </summary>
Public Class ServiceError

    Public Property Message As String
    Public Property LineNumber As Integer
    Public Property MethodName As String
    Public Property ClassName As String
    Public Property Source As String
    Public Property StackTrace As String
    ''' <summary>
    ''' Identity is not a constructor argument; it is set afterwards and stays Nothing when no
    ''' caller is known, which ToString checks.
    ''' </summary>
    Public Property Identity As RequestIdentity

    Public Sub New(ByVal Message As String, ByVal LineNumber As Integer, ByVal MethodName As String, ByVal ClassName As String, ByVal Source As String, ByVal StackTrace As String)
        Me.Message = Message
        Me.LineNumber = LineNumber
        Me.MethodName = MethodName
        Me.ClassName = ClassName
        Me.Source = Source
        Me.StackTrace = StackTrace
    End Sub

    Public Overrides Function ToString() As String
        Dim lcText As String = String.Format("{0}.{1} line {2}: {3}", ClassName, MethodName, LineNumber, Message)
        If Identity IsNot Nothing Then
            lcText = String.Format("UserName:{0} MachineIp:{1} MachineName:{2} {3}", Identity.UserName, Identity.MachineIp, Identity.MachineName, lcText)
        End If
        If Not String.IsNullOrEmpty(Source) Then lcText &= " Source:" & Source
        If Not String.IsNullOrEmpty(StackTrace) Then lcText &= Environment.NewLine & StackTrace
        Return lcText
    End Function

    ''' <summary>
    ''' Logs the exception, with the caller's identity when given, and ends the service operation
    ''' with a fault that carries the exception's message to the caller.
    ''' </summary>
    Public Shared Sub CatchOperations(ByVal ex As Exception, ByVal ReqIdentity As RequestIdentity)
        Dim loTrace As New Diagnostics.StackTrace(ex, True)
        Dim loFrame As Diagnostics.StackFrame = If(loTrace.FrameCount > 0, loTrace.GetFrame(0), Nothing)
        Dim loMethod As Reflection.MethodBase = If(loFrame Is Nothing, Nothing, loFrame.GetMethod)
        ' GetFileLineNumber gives 0 when no symbol file supplies line information, so 0 also means
        ' the line is unknown.
        Dim poError As New ServiceError(ex.Message, If(loFrame Is Nothing, 0, loFrame.GetFileLineNumber),
                                        If(loMethod Is Nothing, String.Empty, loMethod.Name),
                                        If(loMethod Is Nothing, String.Empty, loMethod.DeclaringType.Name),
                                        ex.Source, ex.StackTrace)
        poError.Identity = ReqIdentity
        Logger.WriteErrorLog(poError)
        ' Always throws, so a caller never continues past this call; only the message reaches the
        ' client, while source and stack trace stay in the log.
        Throw New FaultException(ex.Message)
    End Sub

End Class
