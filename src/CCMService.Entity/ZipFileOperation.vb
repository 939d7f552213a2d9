Imports System.Text
Imports CCMService.Common

Public Class ZipFileOperation
    Implements IDisposable

#Region "Private Member variables"

    Private moArchive As Archive = Nothing
    Private moXmlOp As XMLOperation = Nothing

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' This constructor is used to initialise objects from other classes
    ''' </summary>
    Public Sub New()
        moArchive = New Archive()
        moXmlOp = New XMLOperation()
    End Sub

    ''' <summary>
    ''' Provides the Archive of Data Table passed as FileName (for Query passed)
    ''' </summary>
    ''' <param name="pcQuery"></param>
    ''' <param name="pcErrorMsg">Error Message if any</param>
    ''' <param name="pcXmlFileName">XmlFileName for file</param>
    ''' <param name="pcZipFileName">ZipFile with Zip Extension</param>
    ''' <param name="pDataType">DataTable or DataSet</param>
    ''' <returns>Name of file for archive if successfully executed</returns>
    Public Function DataTableToZipFile(ByVal pcQuery As String, _
                                       ByRef pcErrorMsg As String, ByVal pcXmlFileName As String, _
                                       ByVal pcZipFileName As String, _
                                       ByVal ReqIdentity As RequestIdentity, _
                                       Optional ByVal pDataType As XMLOperation.DataType = XMLOperation.DataType.DataTable) As ZipFileDetail

        LogQuery(pcQuery, ReqIdentity)
        Dim poResult As Tuple(Of String, Boolean) = moXmlOp.WriteDataTableAsXml(pcQuery, pcErrorMsg, pcXmlFileName, pDataType)

        If poResult.Item2 = False Then
            Dim poServiceError As New ServiceError(pcErrorMsg, 32, "DataTableToZipFile", "ZipFileOperation", "", "")
            Logger.WriteErrorLog(poServiceError)
            poServiceError = Nothing
        End If


        Return CreatingArchiveFile(poResult, pcZipFileName, ReqIdentity)
    End Function

    ''' <summary>
    ''' Provides the Archive of Data Set passed as FileName (for Query passed)
    ''' </summary>
    ''' <param name="pMultipleSql">ArrayList of multiple Query</param>
    ''' <param name="pcErrorMsg">Error Message if any</param>
    ''' <param name="pcXmlFileName">XmlFileName for file</param>
    ''' <param name="pcZipFileName">ZipFile with Zip Extension</param>
    ''' <returns>Name of file for archive if successfully executed</returns>
    Public Function DataSetToZip(ByVal pMultipleSql As ArrayList, _
                      ByRef pcErrorMsg As String, ByVal pcXmlFileName As String, _
                      ByVal pcZipFileName As String, _
                      ByVal ReqIdentity As RequestIdentity) As ZipFileDetail

        LogQuery(pMultipleSql, ReqIdentity)
        Dim poResult As Tuple(Of String, Boolean) = moXmlOp.WriteDataSetAsXml(pMultipleSql, pcErrorMsg, pcXmlFileName)
        If poResult.Item2 = False Then
            Dim poServiceError As New ServiceError(pcErrorMsg, 51, "DataSetToZip", "ZipFileOperation", "", "")
            Logger.WriteErrorLog(poServiceError)
            poServiceError = Nothing
        End If


        Return CreatingArchiveFile(poResult, pcZipFileName, ReqIdentity)
    End Function

    Public Function ProcedureTempToZip(ByVal spName As String, _
                                 ByVal paramList As ArrayList, ByVal pcalledFrom As Long, ByVal pTempTables As ArrayList, _
                                 ByVal pcXmlFileName As String, _
                                 ByVal pcZipFileName As String, _
                                 ByRef pcErrorMsg As String, _
                                 ByVal ReqIdentity As RequestIdentity) As ZipFileDetail


        Dim oProcResult As Tuple(Of DataSet, Boolean) = Connection.LD_ExecProcedureTemp(spName, paramList, pcalledFrom, pTempTables)
        pcErrorMsg = Connection.gcMessage

        Logger.WriteLog(LogCategory.Debug, "pcErrorMsg:" & pcErrorMsg)

        If oProcResult.Item2 = False Then
            Dim poServiceError As New ServiceError(pcErrorMsg, 70, "ProcedureTempToZip", "ZipFileOperation", "", "")
            Logger.WriteErrorLog(poServiceError)
            poServiceError = Nothing
        End If

        If Not oProcResult.Item1 Is Nothing Then
            Dim poResult As Tuple(Of String, Boolean) = moXmlOp.WriteDataSetAsXml(oProcResult.Item1, pcXmlFileName)

            Return CreatingArchiveFile(poResult, pcZipFileName, ReqIdentity)
        End If

    End Function


    ''' <summary>
    ''' This function handles the UnZip functionality
    ''' </summary>
    ''' <param name="zipfilename">ByRef FileName of the Zip file</param>
    ''' <param name="directory">ByRef FileName of the folder to be unzipped to</param>
    Public Function ZiptoUnzip(ByRef zipfilename As String, ByRef directory As String) As Boolean

        Logger.WriteLog(LogCategory.Debug, "ZiptoUnzip:" & directory & "\" & zipfilename & "," & directory)
        moArchive.UnZipToDirectory((directory & "\" & zipfilename), directory, Archive.OverWrite.IfNewer)

        ' Delete the zip file from the folder
        Kill(directory & "\" & zipfilename)
        Return True

    End Function

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' This functions creates the Archive file for a file
    ''' </summary>
    ''' <param name="ResultAsXml">ByVal XMLFileName is the name of the file</param>
    ''' <param name="pcZipFileName">ByVal hexChr is the name of archive file</param>
    ''' <returns>ZipFileDetail containing the details of the archive created</returns>
    Private Function CreatingArchiveFile(ByVal ResultAsXml As Tuple(Of String, Boolean), _
                                      ByVal pcZipFileName As String, ByVal ReqIdentity As RequestIdentity) As ZipFileDetail
        If ResultAsXml.Item2 = False Then
            Return New ZipFileDetail(pcZipFileName)
        Else
            Dim pcXMLFileName As String = ResultAsXml.Item1
            Dim strLog As String = String.Format("CreatingArchive {0} from xmlFile {1}", pcZipFileName, pcXMLFileName)
            LogArchivingHistory(strLog, ReqIdentity)
            Return moArchive.GetArchiveFile(pcXMLFileName, pcZipFileName, True, True)
        End If
    End Function

    Private Sub LogArchivingHistory(ByVal logDesc As String, ByVal ReqIdentity As RequestIdentity)
        Dim logMsg As String = String.Format("UserName:{0} MachineIp:{1} MachineName:{2} {3}", ReqIdentity.UserName, ReqIdentity.MachineIp, ReqIdentity.MachineName, logDesc)
        Logger.WriteLog(LogCategory.Info, logMsg)
    End Sub


    ''' <summary>
    ''' This function is to log the Query Information
    ''' </summary>
    ''' <param name="query">ByVal parameter takes the Query string or ArrayList</param>
    Private Sub LogQuery(ByVal query As Object, ByVal ReqIdentity As RequestIdentity)
        Dim sb As StringBuilder = New StringBuilder
        Dim logInfo As String = String.Format("UserName:{0} MachineIp:{1} MachineName:{2} Query:", ReqIdentity.UserName, ReqIdentity.MachineIp, ReqIdentity.MachineName)
        sb.Append(logInfo)
        If TypeOf query Is String Then
            sb.Append(query)
        ElseIf TypeOf query Is ArrayList Then
            For Each iQuery In query
                sb.Append(iQuery & " ; ")
            Next
        End If
        Logger.WriteLog(LogCategory.Query, sb.ToString)
        sb = Nothing
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                moArchive = Nothing
                moXmlOp = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
