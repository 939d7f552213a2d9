Public Enum LogCategory As Integer
    Debug = 0
    Info = 1
    Query = 2
End Enum

''' <summary>
''' Appends one line a call, with the time and the category, to the log file beside the program.
''' </summary>
Public Class Logger

    Public Shared ReadOnly LogFile As String = System.AppDomain.CurrentDomain.BaseDirectory & "CCMService.log"
    Private Shared ReadOnly LogLock As New Object

    Public Shared Sub WriteLog(ByVal pCategory As LogCategory, ByVal pcText As String)
        Append(pCategory.ToString, pcText)
    End Sub

    Public Shared Sub WriteErrorLog(ByVal poError As ServiceError)
        Append("Error", poError.ToString)
    End Sub

    Private Shared Sub Append(ByVal pcCategory As String, ByVal pcText As String)
        SyncLock LogLock
            File.AppendAllText(LogFile, String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}{3}", DateTime.Now, pcCategory, pcText, Environment.NewLine))
        End SyncLock
    End Sub

End Class
