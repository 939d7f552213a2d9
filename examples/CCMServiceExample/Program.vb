Imports CCMService.Authentication
Imports CCMService.Common
Imports CCMService.Entity

''' <summary>
''' Contract shared by the in-process host and the client channel, so both sides agree on the single
''' Export operation and its ZipFileDetail reply.
''' </summary>
<ServiceContract>
Public Interface IExportService
    <OperationContract> Function Export(ByVal pcQuery As String) As ZipFileDetail
End Interface

''' <summary>
''' The service's one operation: authenticate the caller from its header, log in with its
''' credentials and return the query's result as a zip, or the reason it failed as a fault.
''' </summary>
Public Class ExportService
    Implements IExportService

    ''' <summary>
    ''' Building AuthenticateClient reads the caller's header, and the tests show it already ends
    ''' the call with a fault when the header is missing, names another project or carries a wrong
    ''' password, so LoginRef and RequestDetails are only reached for an accepted caller.
    ''' </summary>
    Public Function Export(ByVal pcQuery As String) As ZipFileDetail Implements IExportService.Export
        Dim loAuth As New AuthenticateClient(OperationContext.Current)
        Dim lcMessage As String = String.Empty
        ' A refused connect throws before the Try, so CCMDisConnect runs only for a login that did
        ' connect; lcMessage then holds the database's reason.
        If Not loAuth.LoginRef.CCMConnect(loAuth.LoginRef, lcMessage) Then Throw New FaultException(lcMessage)
        Try
            Using loZip As New ZipFileOperation()
                ' The same lcMessage receives the export's error text; on failure the detail still
                ' comes back, but with ZipFileStream left Nothing, which is why the stream rather
                ' than the detail is tested.
                Dim loDetail As ZipFileDetail = loZip.DataTableToZipFile(pcQuery, lcMessage, "Export.xml", "Export.zip", loAuth.RequestDetails)
                If loDetail.ZipFileStream Is Nothing Then Throw New FaultException(lcMessage)
                Return loDetail
            End Using
        Finally
            ' Finally runs after the Return inside Using as well as after a fault, so the login is
            ' disconnected on every path once connected.
            loAuth.LoginRef.CCMDisConnect()
        End Try
    End Function
End Class

Module Program

    ''' <summary>
    ''' Hosts the service and calls it in the same process; exit code 0 means a zip was listed, 1 a
    ''' fault from the service, 2 a wrong argument count.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        If args.Length <> 3 Then
            Console.WriteLine("usage: CCMServiceExample user password query")
            Return 2
        End If
        Dim lcAddress As String = Utility.GetAppSetting("ServiceAddress")
        ' One binding object serves host and client; raising MaxReceivedMessageSize above the
        ' default 65536 bytes lets large zips through in both directions.
        Dim loBinding As New BasicHttpBinding() With {.MaxReceivedMessageSize = Integer.MaxValue}
        Using loHost As New ServiceHost(GetType(ExportService), New Uri(lcAddress))
            loHost.AddServiceEndpoint(GetType(IExportService), loBinding, "")
            ' Faults thrown on purpose already carry their text; this setting also sends the
            ' detail of any other unhandled exception to the client.
            loHost.Description.Behaviors.Find(Of ServiceDebugBehavior)().IncludeExceptionDetailInFaults = True
            loHost.Open()

            Dim loFactory As New ChannelFactory(Of IExportService)(loBinding, New EndpointAddress(lcAddress))
            ' The behavior attaches the token to each outgoing request; "LDCCM" is the project
            ' name the service accepts, while another name is refused, as the tests show.
            loFactory.Endpoint.Behaviors.Add(New CustomEndpointBehavior(New UserToken("LDCCM", New LoginDetails(args(0), args(1)))))
            Try
                Dim loDetail As ZipFileDetail = loFactory.CreateChannel().Export(args(2))
                Console.WriteLine("zip: " & loDetail.ZipFileName)
                Using loZip As New ZipArchive(New MemoryStream(loDetail.ZipFileStream))
                    For Each loEntry In loZip.Entries
                        Console.WriteLine("  " & loEntry.FullName & " " & loEntry.Length & " bytes")
                    Next
                End Using
                Return 0
            Catch ex As FaultException
                Console.WriteLine("refused: " & ex.Message)
                Return 1
            Finally
                ' Abort drops the factory at once without a closing handshake, on success and
                ' fault alike, before Using closes the host.
                loFactory.Abort()
            End Try
        End Using
    End Function

End Module
