Imports CCMService.Common
Imports CCMService.Entity

''' <summary>
''' xunit's AppDomain under Mono gives the base directory without the closing separator that .NET
''' Framework always gives it, and the program's folders are named from it.
''' </summary>
Public Class BaseDirectoryFixture
    ''' <summary>
    ''' One instance is built per collection run; when the base directory already ends with the
    ''' separator nothing is changed.
    ''' </summary>
    Public Sub New()
        Dim lcBase = AppDomain.CurrentDomain.BaseDirectory
        If lcBase.EndsWith(Path.DirectorySeparatorChar) Then Return
        ' The AppDomain's setup is reached through its non-public property and its ApplicationBase
        ' rewritten with the separator appended.
        Dim setup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        CType(setup.GetValue(AppDomain.CurrentDomain), AppDomainSetup).ApplicationBase = lcBase & Path.DirectorySeparatorChar
    End Sub
End Class

''' <summary>
''' ICollectionFixture makes xunit build one BaseDirectoryFixture before any test of the "Entity"
''' collection runs; tests in one collection do not run in parallel.
''' </summary>
<CollectionDefinition("Entity")>
Public Class EntityCollection
    Implements ICollectionFixture(Of BaseDirectoryFixture)
End Class

<Collection("Entity")>
Public Class EntityTests

    ''' <summary>
    ''' The caller written into every log line that the export tests search for.
    ''' </summary>
    Private ReadOnly Caller As New RequestIdentity("127.0.0.9", "test-machine", "tester")

    ''' <summary>
    ''' CCMConnect is called on a LoginDetails and also handed that same object; the returned
    ''' message is "99" on success, and later LoginDetails and ZipFileOperation instances in these
    ''' tests work through the login made here.
    ''' </summary>
    Friend Shared Function Login(Optional password As String = "ccm") As String
        Dim poLogin As New LoginDetails("ccm", password)
        Dim lcMessage As String = ""
        poLogin.CCMConnect(poLogin, lcMessage)
        Return lcMessage
    End Function

    ''' <summary>
    ''' The export's XML is the zip's first entry and carries its schema, so column types survive
    ''' the read.
    ''' </summary>
    Private Shared Function ReadZip(detail As ZipFileDetail) As DataSet
        Using zip As New ZipArchive(New MemoryStream(detail.ZipFileStream))
            Dim ds As New DataSet
            ds.ReadXml(zip.Entries(0).Open())
            Return ds
        End Using
    End Function

    ''' <summary>
    ''' Download under the base directory holds the temporary xml and zip files; the export tests
    ''' expect them removed afterwards.
    ''' </summary>
    Private Shared Function Downloaded(name As String) As Boolean
        Return File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Download", name))
    End Function

    <Fact>
    Public Sub LoginConnectsFromSettingAndChecksCredentials()
        Dim poLogin As New LoginDetails("ccm", "ccm")
        Dim lcMessage As String = ""
        Assert.True(poLogin.CCMConnect(poLogin, lcMessage))
        Assert.Equal("99", lcMessage)
        ' Created with no data source, the login takes it from the same setting the connection
        ' tests read.
        Assert.Equal(CCMConnectionTests.DataSource, poLogin.DataString)
        Assert.Equal(ConnectionState.Open, poLogin.LoginConnection.gConnection.State)
        Assert.True(poLogin.DPConnect(poLogin, lcMessage))
        Dim wrong As New LoginDetails("ccm", "bad") With {.DataString = poLogin.DataString}
        ' A refused second login reports its reason but leaves the first login's connection open.
        Assert.False(poLogin.DPConnect(wrong, lcMessage))
        Assert.Equal("Invalid Username/Password", lcMessage)
        Assert.Equal(ConnectionState.Open, poLogin.LoginConnection.gConnection.State)
        Assert.True(poLogin.CCMDisConnect())
        Assert.Equal("Invalid Username/Password", Login("bad"))
    End Sub

    <Fact>
    Public Sub WritesQueryResultsAsXmlWithSchema()
        Assert.Equal("99", Login())
        Dim loXml As New XMLOperation()
        Dim lcError As String = ""
        ' The table is named after the file without its extension, "e2table.xml" giving "e2table",
        ' and the written schema makes n read back as Integer rather than text.
        Dim table = loXml.WriteDataTableAsXml("SELECT n, now() AS at FROM generate_series(1, 2) AS n", lcError, "e2table.xml")
        Assert.True(table.Item2)
        Dim ds As New DataSet
        ds.ReadXml(table.Item1)
        Assert.Equal(GetType(Integer), ds.Tables("e2table").Columns("n").DataType)
        Assert.Equal(2, ds.Tables("e2table").Rows.Count)

        ' Dataset mode writes one table per statement of a multi-statement query.
        Dim cursors = loXml.WriteDataTableAsXml("SELECT 1 AS a; SELECT 'b' AS b;", lcError, pDataType:=XMLOperation.DataType.Dataset)
        Assert.True(cursors.Item2)
        ds = New DataSet
        ds.ReadXml(cursors.Item1)
        Assert.Equal(2, ds.Tables.Count)
        Assert.Equal("b", ds.Tables(1).Rows(0)("b"))
    End Sub

    <Fact>
    Public Sub ExportsQueriesAsZipAndLogsThem()
        Assert.Equal("99", Login())
        Dim lcError As String = ""
        Using loZip As New ZipFileOperation()
            ' The returned name is the zip name as given, the table takes the xml name's stem, and
            ' neither temporary file is left in Download.
            Dim one = loZip.DataTableToZipFile("SELECT 'e3' AS tag", lcError, "e3.xml", "e3.zip", Caller)
            Assert.Equal("e3.zip", one.ZipFileName)
            Assert.Equal("e3", ReadZip(one).Tables("e3").Rows(0)("tag"))
            Assert.False(Downloaded("e3.xml") OrElse Downloaded("e3.zip"))

            Dim many = loZip.DataSetToZip(New ArrayList From {"SELECT 1 AS a¥One", "SELECT 2 AS b¥Two"}, lcError, "e3set.xml", "e3set.zip", Caller)
            Assert.Equal(2, ReadZip(many).Tables("Two").Rows(0)("b"))
            ' A failed query returns a detail whose stream is Nothing, with the database's text in
            ' lcError.
            Dim failed = loZip.DataSetToZip(New ArrayList From {"SELECT * FROM no_table¥T"}, lcError, "e3bad.xml", "e3bad.zip", Caller)
            Assert.Null(failed.ZipFileStream)
            Assert.Contains("relation ""no_table"" does not exist", lcError)

            Dim log = File.ReadAllText(Logger.LogFile)
            Assert.Contains("[Query] UserName:tester MachineIp:127.0.0.9 MachineName:test-machine Query:SELECT 'e3' AS tag", log)
            Assert.Contains("[Info] UserName:tester MachineIp:127.0.0.9 MachineName:test-machine CreatingArchive e3.zip from xmlFile", log)
            ' The error line follows ServiceError's "Class.Method line N: message" form; 42P01 is
            ' PostgreSQL's code for an undefined table.
            Assert.Contains("ZipFileOperation.DataSetToZip line 51: 42P01", log)
        End Using
    End Sub

    <Fact>
    Public Sub ExportsProcedureTempTablesOrReportsItsFailure()
        Assert.Equal("99", Login())
        Dim lcError As String = ""
        Dim tag = Guid.NewGuid.ToString("N")
        ' Created without credentials, it still has a working connection left by the Login call
        ' above.
        Dim poLogin As New LoginDetails()
        poLogin.LoginConnection.LD_ExecuteQuery("CREATE TABLE IF NOT EXISTS ccm_entity_staged (tag text)")
        poLogin.LoginConnection.LD_ExecuteQuery("CREATE OR REPLACE PROCEDURE ccm_entity_stage(OUT p_status text, p_tag text) LANGUAGE plpgsql AS $$ " &
            "BEGIN INSERT INTO ccm_entity_staged VALUES (p_tag); p_status := CASE WHEN p_tag LIKE 'ok%' THEN '99Done' ELSE '01Refused' END; END $$")
        Dim temp As New ArrayList From {"SELECT tag FROM ccm_entity_staged WHERE tag LIKE '%" & tag & "'¥Staged"}
        Using loZip As New ZipFileOperation()
            ' Mode 1 commits on the "99" status and zips the staged rows; the status text is
            ' returned through lcError.
            Dim good = loZip.ProcedureTempToZip("ccm_entity_stage", New ArrayList From {"p_status¥O¥C¥", "p_tag¥I¥C¥ok" & tag}, 1, temp, "e3proc.xml", "e3proc.zip", lcError, Caller)
            Assert.Equal("ok" & tag, ReadZip(good).Tables("Staged").Rows(0)("tag"))
            Assert.StartsWith("99Done", lcError)

            ' A refused status yields Nothing rather than a detail, and the status is logged as an
            ' error.
            Assert.Null(loZip.ProcedureTempToZip("ccm_entity_stage", New ArrayList From {"p_status¥O¥C¥", "p_tag¥I¥C¥no" & tag}, 1, temp, "e3no.xml", "e3no.zip", lcError, Caller))
            Assert.StartsWith("01Refused", lcError)
            Assert.Contains("ZipFileOperation.ProcedureTempToZip line 70: 01Refused", File.ReadAllText(Logger.LogFile))
        End Using
    End Sub

    <Fact>
    Public Sub RefusedLoginGivesAnEmptyZipAndItsText()
        Assert.Equal("Invalid Username/Password", Login("bad"))
        Dim lcError As String = ""
        Using loZip As New ZipFileOperation()
            ' An empty zip name is replaced by a generated GUID, and a refused login leaves the
            ' stream Nothing with the login's text.
            Dim detail = loZip.DataTableToZipFile("SELECT 1", lcError, "refused.xml", "", Caller)
            Assert.True(Guid.TryParse(detail.ZipFileName, Nothing))
            Assert.Null(detail.ZipFileStream)
            Assert.Equal("Invalid Username/Password", lcError)
        End Using
    End Sub

    <Fact>
    Public Sub UnzipsIntoFolderKeepingNewerFilesAndDeletesZip()
        Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Using zip = ZipFile.Open(Path.Combine(folder, "in.zip"), ZipArchiveMode.Create)
            For Each name In {"new.txt", "kept.txt"}
                Using writer As New StreamWriter(zip.CreateEntry(name).Open())
                    writer.Write("from zip")
                End Using
            Next
        End Using
        File.WriteAllText(Path.Combine(folder, "kept.txt"), "local")
        ' Dating the local kept.txt a day ahead makes it newer than its zip entry, so it must
        ' survive while new.txt is extracted.
        File.SetLastWriteTimeUtc(Path.Combine(folder, "kept.txt"), DateTime.UtcNow.AddDays(1))
        Using loZip As New ZipFileOperation()
            ' The zip is named relative to the target folder, and after extracting it is deleted,
            ' as the final check shows.
            Assert.True(loZip.ZiptoUnzip("in.zip", folder))
        End Using
        Assert.Equal("from zip", File.ReadAllText(Path.Combine(folder, "new.txt")))
        Assert.Equal("local", File.ReadAllText(Path.Combine(folder, "kept.txt")))
        Assert.False(File.Exists(Path.Combine(folder, "in.zip")))
        Directory.Delete(folder, True)
    End Sub

End Class
