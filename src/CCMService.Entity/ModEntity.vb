Imports CCMService.DAL

Module ModEntity

    ''' <summary>
    ''' Shared by all callers; CCMConnect assigns it.
    ''' </summary>
    Public Connection As CCMConnection = Nothing
    ''' <summary>
    ''' Both directories resolve to the same Download folder under the application base.
    ''' </summary>
    Public ReadOnly ArchiveDirectory As String = System.AppDomain.CurrentDomain.BaseDirectory & "Download\"
    Public ReadOnly XmlDirectory As String = System.AppDomain.CurrentDomain.BaseDirectory & "Download\"

End Module
