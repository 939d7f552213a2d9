Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' This class handles the creation of file from UI of DataSet Or DataTable
''' </summary>
Public Class XMLOperation

    Public Enum DataType As Integer
        DataTable = 0
        Dataset = 1
    End Enum

    ''' <summary>
    ''' This functions exports the DataTable to be Archived
    ''' </summary>
    ''' <param name="pcQuery">ByRef SQL Query to be fired to retrieve DataSet</param>
    ''' <param name="pcErrorMsg">ByRef does contains the Error Message of File creation or retrieving DataSet</param>
    ''' <param name="pcXmlFileName">ByVal Does contains the fileName of file created to be archived</param>
    ''' <returns>Returns string containing the FileName of file to be Archived</returns>
    Public Function WriteDataTableAsXml(ByVal pcQuery As String, ByRef pcErrorMsg As String, _
                                        Optional pcXmlFileName As String = "", _
                                        Optional ByVal pDataType As DataType = DataType.DataTable) As Tuple(Of String, Boolean)

        pcXmlFileName = IIf(pcXmlFileName.Equals(String.Empty), Guid.NewGuid.ToString, pcXmlFileName)
        Dim lcFullFilePath As String = System.IO.Path.Combine(XmlDirectory, pcXmlFileName)

        Dim myItem As Object = Nothing
        Dim dtData As Data.DataTable

        If pDataType = DataType.DataTable Then
            myItem = Connection.LD_DataTable(pcQuery)
        ElseIf pDataType = DataType.Dataset Then
            myItem = Connection.LD_DataSet(pcQuery)
        End If

        pcErrorMsg = Connection.gcMessage
        If pDataType = DataType.Dataset Then Return New Tuple(Of String, Boolean)(WriteDataSetAsXml(myItem.Item1, pcXmlFileName).Item1, myItem.Item2)
        dtData = myItem.Item1
        dtData.TableName = Archive.FileNameWithoutExten(pcXmlFileName)
        ChangeDateTimeFormat(dtData)
        dtData.WriteXml(lcFullFilePath, XmlWriteMode.WriteSchema)
        Return New Tuple(Of String, Boolean)(lcFullFilePath, myItem.Item2)
    End Function

    ''' <summary>
    ''' This functions exports the DataSet to be Archived
    ''' </summary>
    ''' <param name="pMultipleSql">ByRef SQL Queries to be fired to retrieve DataSet</param>
    ''' <param name="pcErrorMsg">ByRef does contains the Error Message of File creation or retrieving DataSet</param>
    ''' <param name="pcXmlFileName">ByVal Does contains the fileName of file created to be archived</param>
    ''' <returns>Returns string containing the FileName of file to be Archived</returns>
    Public Function WriteDataSetAsXml(ByVal pMultipleSql As ArrayList, ByRef pcErrorMsg As String, _
                                        Optional pcXmlFileName As String = "") As Tuple(Of String, Boolean)
        pcXmlFileName = IIf(pcXmlFileName.Equals(String.Empty), Guid.NewGuid.ToString, pcXmlFileName)
        Dim dst As Tuple(Of DataSet, Boolean) = Connection.LD_DataSet(pMultipleSql)
        pcErrorMsg = Connection.gcMessage
        Return New Tuple(Of String, Boolean)(WriteDataSetAsXml(dst.Item1, pcXmlFileName).Item1, dst.Item2)
    End Function

    Public Function WriteDataSetAsXml(ByRef dst As Object, Optional pcXmlFileName As String = "") As Tuple(Of String, Boolean)
        pcXmlFileName = IIf(pcXmlFileName.Equals(String.Empty), Guid.NewGuid.ToString, pcXmlFileName)
        Dim lcFullFilePath As String = System.IO.Path.Combine(XmlDirectory, pcXmlFileName)
        ChangeDateTimeFormat(dst)
        dst.WriteXml(lcFullFilePath, XmlWriteMode.WriteSchema)
        Return New Tuple(Of String, Boolean)(lcFullFilePath, True)
    End Function

    Public Sub ChangeDateTimeFormat(ByRef dtData As Data.DataTable)
        Dim dateColumns = From col As Data.DataColumn In dtData.Columns.Cast(Of Object)() _
                  Where col.DataType.Equals(GetType(DateTime)) _
                  Select col
        For Each col In dateColumns
            col.DateTimeMode = DataSetDateTime.Unspecified
        Next
    End Sub

    Public Sub ChangeDateTimeFormat(ByRef dtDst As DataSet)
        For Each dt As DataTable In dtDst.Tables
            ChangeDateTimeFormat(dt)
        Next
    End Sub

End Class

#Region "ZipFileDetail"
''' <summary>
''' 01 Jun 2014 - Archive data of Zip File 
''' </summary>
<DataContract()> Public Class ZipFileDetail

    <DataMember()> Public Property ZipFileName As String = String.Empty
    <DataMember()> Public Property ZipFileStream As Byte() = Nothing

    Public Sub New(ByVal pcZipFileName As String)
        OnInitialise(pcZipFileName)
    End Sub

    Private Sub OnInitialise(ByVal pcZipFileName As String)
        ZipFileName = IIf(String.IsNullOrEmpty(pcZipFileName), Guid.NewGuid.ToString, pcZipFileName)
    End Sub

End Class
#End Region
