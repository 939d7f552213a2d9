''' <summary>
''' Zips a file into the archive folder and unzips an archive into a folder.
''' </summary>
Public Class Archive

    Public Enum OverWrite As Integer
        IfNewer = 0
    End Enum

    ''' <summary>
    ''' Zips the file into pcZipFileName in ArchiveDirectory and returns the zip's name and bytes,
    ''' deleting the file and then the zip when asked.
    ''' </summary>
    Public Function GetArchiveFile(ByVal pcFileName As String, ByVal pcZipFileName As String, ByVal pbDeleteFile As Boolean, ByVal pbDeleteZip As Boolean) As ZipFileDetail
        Dim lcZipPath As String = Path.Combine(ArchiveDirectory, pcZipFileName)
        If File.Exists(lcZipPath) Then File.Delete(lcZipPath)
        Using loZip As ZipArchive = ZipFile.Open(lcZipPath, ZipArchiveMode.Create)
            loZip.CreateEntryFromFile(pcFileName, Path.GetFileName(pcFileName))
        End Using
        Dim poDetail As New ZipFileDetail(pcZipFileName)
        poDetail.ZipFileStream = File.ReadAllBytes(lcZipPath)
        If pbDeleteFile Then File.Delete(pcFileName)
        If pbDeleteZip Then File.Delete(lcZipPath)
        Return poDetail
    End Function

    ''' <summary>
    ''' Extracts each entry into pcDirectory. An existing file is replaced only when the entry is
    ''' newer.
    ''' </summary>
    Public Sub UnZipToDirectory(ByVal pcZipFile As String, ByVal pcDirectory As String, ByVal pOverWrite As OverWrite)
        Using loZip As ZipArchive = ZipFile.OpenRead(pcZipFile)
            For Each loEntry As ZipArchiveEntry In loZip.Entries
                Dim lcTarget As String = Path.Combine(pcDirectory, loEntry.FullName)
                If loEntry.Name = String.Empty Then
                    Directory.CreateDirectory(lcTarget)
                ElseIf Not File.Exists(lcTarget) OrElse loEntry.LastWriteTime.UtcDateTime > File.GetLastWriteTimeUtc(lcTarget) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(lcTarget))
                    loEntry.ExtractToFile(lcTarget, True)
                End If
            Next
        End Using
    End Sub

    Public Shared Function FileNameWithoutExten(ByVal pcFileName As String) As String
        Return Path.GetFileNameWithoutExtension(pcFileName)
    End Function

End Class
