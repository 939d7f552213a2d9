Public Class Utility

    ''' <summary>
    ''' The value of an appSettings key in the running program's config, Nothing when it has none.
    ''' </summary>
    Public Shared Function GetAppSetting(ByVal pcKey As String) As String
        Return ConfigurationManager.AppSettings(pcKey)
    End Function

End Class
