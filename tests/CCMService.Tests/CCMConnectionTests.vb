Imports CCMService.DAL

''' <summary>
''' Runs against the server named by the DataSource setting; the SQL below (generate_series, bytea,
''' plpgsql, DROP ROLE IF EXISTS) is PostgreSQL's.
''' </summary>
Public Class CCMConnectionTests

    ''' <summary>
    ''' Also read by EntityTests to check that LoginDetails picks up this same setting.
    ''' </summary>
    Friend Shared ReadOnly DataSource As String = ConfigurationManager.AppSettings("DataSource")

    ''' <summary>
    ''' Passing gcMessage as the assertion's text shows the connection's own reason when it fails to
    ''' open.
    ''' </summary>
    Friend Shared Function Connect(Optional user As String = "ccm", Optional password As String = "ccm") As CCMConnection
        Dim conn As New CCMConnection(user, password, DataSource)
        Assert.True(conn.gConnection.State = ConnectionState.Open, conn.gcMessage)
        Return conn
    End Function

    ''' <summary>
    ''' gcMessage keeps the last text written to it, so it is cleared before each statement; an
    ''' empty message afterwards is taken as success.
    ''' </summary>
    Friend Shared Sub Run(conn As CCMConnection, ParamArray sql() As String)
        For Each statement In sql
            conn.gcMessage = ""
            conn.LD_ExecuteQuery(statement)
            Assert.Equal("", conn.gcMessage)
        Next
    End Sub

    <Fact>
    Public Sub ConnectsBothWaysAndDisconnects()
        Using conn As New CCMConnection()
            ' LD_Connect accepts user, password and data source separately, and below a whole
            ' connection string; the same connection object is reused after LD_Disconnect.
            Assert.True(conn.LD_Connect("ccm", "ccm", DataSource))
            Assert.True(conn.LD_Disconnect())
            Assert.True(conn.LD_Connect("Data Source=" & DataSource & ";User Id=ccm;Password=ccm;"))
            Assert.Equal(ConnectionState.Open, conn.gConnection.State)
        End Using
    End Sub

    <Fact>
    Public Sub RefusedLoginsLeaveReadableText()
        Using admin = Connect()
            ' NOLOGIN makes the role exist with a known password but unable to sign in, which is
            ' what produces the "locked" text.
            Run(admin, "DROP ROLE IF EXISTS ccm_locked", "CREATE ROLE ccm_locked NOLOGIN PASSWORD 'locked'")
        End Using
        Dim wrong As New CCMConnection("ccm", "wrong", DataSource)
        Assert.Equal("Invalid Username/Password", wrong.gcMessage)
        Dim locked As New CCMConnection("ccm_locked", "locked", DataSource)
        Assert.Equal("Account has Been Locked by ORACLE", locked.gcMessage)
        ' Port 1 refuses the connection; the text is set in the constructor, and a later query
        ' reports failure through Item2 instead of throwing.
        Dim noServer As New CCMConnection("ccm", "ccm", "127.0.0.1:1/ccm")
        Assert.Equal("Oracle Database has not been Started on the Server", noServer.gcMessage)
        Assert.False(noServer.LD_DataTable("SELECT 1").Item2)
    End Sub

    <Fact>
    Public Sub QueriesIntoTablesAndDataSets()
        Using conn = Connect()
            ' LD_DataTable returns a (table, ok) tuple and sets gcMessage to "99~" plus the row
            ' count, so three rows give "99~3".
            Dim table = conn.LD_DataTable("SELECT n FROM generate_series(1, 3) AS n")
            Assert.True(table.Item2)
            Assert.Equal("99~3", conn.gcMessage)
            Assert.Equal(3, table.Item1.Rows.Count)

            ' Each entry is "query¥TableName"; the part after ¥ becomes the DataTable's name in
            ' the returned DataSet.
            Dim named = conn.LD_DataSet(New ArrayList From {"SELECT 1 AS a¥First", "SELECT 'x' AS b UNION ALL SELECT 'y'¥Second"})
            Assert.True(named.Item2)
            Assert.Equal(1, named.Item1.Tables("First").Rows.Count)
            Assert.Equal("y", named.Item1.Tables("Second").Rows(1)("b"))

            ' A single string with several statements yields one table per result set, in
            ' statement order.
            Dim cursors = conn.LD_DataSet("SELECT 1 AS a; SELECT 2 AS b, 3 AS c;")
            Assert.True(cursors.Item2)
            Assert.Equal(2, cursors.Item1.Tables.Count)
            Assert.Equal(3, cursors.Item1.Tables(1).Rows(0)("c"))
        End Using
    End Sub

    <Fact>
    Public Sub ExecutesStatementsBlobsAndScalars()
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllBytes(file, New Byte() {1, 2, 3, 250})
        Using conn = Connect()
            Run(conn, "DROP TABLE IF EXISTS ccm_dal_blob", "CREATE TABLE ccm_dal_blob (id int, data bytea)")
            ' LD_ExecuteQuery returns the affected row count, here 2 for the two inserted rows.
            Assert.Equal(2, conn.LD_ExecuteQuery("INSERT INTO ccm_dal_blob (id) VALUES (1), (2)"))
            Assert.Equal(1, conn.LD_ExecuteQueryBlob("UPDATE ccm_dal_blob SET data = :pBlob WHERE id = 1", "pBlob", file))
            ' With a missing file the update still touches one row, but stores NULL, which the
            ' DBNull check for id 2 confirms.
            Assert.Equal(1, conn.LD_ExecuteQueryBlob("UPDATE ccm_dal_blob SET data = :pBlob WHERE id = 2", "pBlob", file & ".missing"))
            Assert.Equal(New Byte() {1, 2, 3, 250}, CType(conn.LD_ExecuteScalar("SELECT data FROM ccm_dal_blob WHERE id = 1"), Byte()))
            Assert.Equal(DBNull.Value, conn.LD_ExecuteScalar("SELECT data FROM ccm_dal_blob WHERE id = 2"))
            ' A failing statement returns -1 and leaves the database error, naming the table, in
            ' gcMessage instead of throwing.
            Assert.Equal(-1, conn.LD_ExecuteQuery("SELECT * FROM no_such_table"))
            Assert.Contains("no_such_table", conn.gcMessage)
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ChangedPasswordWorksAtNextLogin()
        Using admin = Connect()
            Run(admin, "DROP ROLE IF EXISTS ccm_pw_user", "CREATE ROLE ccm_pw_user LOGIN PASSWORD 'first'")
        End Using
        Using conn = Connect("ccm_pw_user", "first")
            ' The quote inside the new password checks that it is passed through intact;
            ' afterwards only the new password logs in and the old one is refused.
            Assert.True(conn.LD_ChangePassword("sec'ond"))
        End Using
        Assert.True(New CCMConnection().LD_Connect("ccm_pw_user", "sec'ond", DataSource))
        Assert.False(New CCMConnection().LD_Connect("ccm_pw_user", "first", DataSource))
    End Sub

    Private Shared Function ProcedureConnection() As CCMConnection
        Dim conn = Connect()
        ' Each procedure reports a status whose first two characters are a code ('99', '98',
        ' '01'), which LD_ExecProcedure uses to decide commit or rollback.
        Run(conn, "CREATE TABLE IF NOT EXISTS ccm_dal_saved (name text, amount numeric, at timestamp)",
            "CREATE OR REPLACE PROCEDURE ccm_dal_save(p_name text, p_amount numeric, p_at timestamp, OUT p_status text, OUT p_note text) LANGUAGE plpgsql AS $$ " &
            "BEGIN INSERT INTO ccm_dal_saved VALUES (p_name, p_amount, p_at); " &
            "p_status := CASE WHEN p_amount >= 0 THEN '99Saved' WHEN p_amount = -98 THEN '98Error' ELSE '01Bad' END; p_note := 'note ' || p_name; END $$",
            "CREATE OR REPLACE PROCEDURE ccm_dal_check(OUT p_result text, p_name text) LANGUAGE plpgsql AS $$ " &
            "BEGIN INSERT INTO ccm_dal_saved (name) VALUES (p_name); p_result := CASE WHEN p_name LIKE 'ok%' THEN 'Ok done' ELSE 'No' END; END $$",
            "CREATE OR REPLACE PROCEDURE ccm_dal_stage(OUT p_status text, p_name text, p_amount numeric) LANGUAGE plpgsql AS $$ " &
            "BEGIN INSERT INTO ccm_dal_saved (name, amount) VALUES (p_name, p_amount); p_status := CASE WHEN p_amount >= 0 THEN '99Staged' ELSE '01Bad' END; END $$",
            "CREATE OR REPLACE PROCEDURE ccm_dal_pair(OUT p_first text, OUT p_second text) LANGUAGE plpgsql AS $$ BEGIN p_first := '99First'; p_second := '97Queued'; END $$",
            "CREATE OR REPLACE PROCEDURE ccm_dal_note(p_name text) LANGUAGE plpgsql AS $$ BEGIN INSERT INTO ccm_dal_saved (name) VALUES (p_name); END $$")
        Return conn
    End Function

    Private Shared Function Saved(conn As CCMConnection, name As String) As Long
        ' Counts rows by name to tell committed work from rolled-back work; the name is pasted
        ' into the SQL, and callers pass only generated tags.
        Return conn.LD_ExecuteScalar("SELECT count(*) FROM ccm_dal_saved WHERE name = '" & name & "'")
    End Function

    Private Shared Function SaveArgs(name As String, amount As String) As ArrayList
        Return New ArrayList From {"p_name¥I¥C¥" & name, "p_amount¥I¥N¥" & amount, "p_at¥I¥D¥2024-01-31 10:15:00", "p_status¥O¥C¥", "p_note¥O¥C¥"}
    End Function

    Private Shared Function CheckArgs(name As String) As ArrayList
        Return New ArrayList From {"p_result¥O¥C¥", "p_name¥I¥C¥" & name}
    End Function

    Private Shared Function StageArgs(name As String, amount As String) As ArrayList
        Return New ArrayList From {"p_status¥O¥C¥", "p_name¥I¥C¥" & name, "p_amount¥I¥N¥" & amount}
    End Function

    <Fact>
    Public Sub ProcedureModesCommitOrRollBackByStatus()
        Dim tag = Guid.NewGuid.ToString("N")
        Using conn = ProcedureConnection()
            ' Mode 0 commits and returns the output values run together, so the note appears at
            ' the end once trailing padding is trimmed.
            Dim mode0 = conn.LD_ExecProcedure("ccm_dal_save", SaveArgs("m0" & tag, "12.5"), 0)
            Assert.StartsWith("99Saved", mode0)
            Assert.EndsWith("note m0" & tag, mode0.TrimEnd())
            Assert.Equal(1, Saved(conn, "m0" & tag))

            Assert.StartsWith("99Saved", conn.LD_ExecProcedure("ccm_dal_save", SaveArgs("m1" & tag, "1"), 1))
            Assert.Equal(1, Saved(conn, "m1" & tag))
            ' In mode 1 a status not starting "99" rolls back, and the outputs come back trimmed
            ' and joined by ¥, e.g. "01Bad¥note bad…".
            Assert.Equal("01Bad¥note bad" & tag, conn.LD_ExecProcedure("ccm_dal_save", SaveArgs("bad" & tag, "-1"), 1))
            Assert.Equal(0, Saved(conn, "bad" & tag))
            Assert.StartsWith("98Error", conn.LD_ExecProcedure("ccm_dal_save", SaveArgs("err" & tag, "-98"), 1))
            Assert.Equal(0, Saved(conn, "err" & tag))
            ' With a "99" status the outputs come back unjoined, each padded to 5000 characters,
            ' so two outputs give a 10000-character string.
            Assert.Equal("99First".PadRight(5000) & "97Queued".PadRight(5000), conn.LD_ExecProcedure("ccm_dal_pair", New ArrayList From {"p_first¥O¥C¥", "p_second¥O¥C¥"}, 1))

            ' Mode 2 commits when the single output begins "Ok" and rolls back otherwise, so "No"
            ' leaves no row.
            Assert.Equal("Ok done", conn.LD_ExecProcedure("ccm_dal_check", CheckArgs("ok" & tag), 2).TrimEnd())
            Assert.Equal(1, Saved(conn, "ok" & tag))
            Assert.Equal("No", conn.LD_ExecProcedure("ccm_dal_check", CheckArgs("no" & tag), 2).TrimEnd())
            Assert.Equal(0, Saved(conn, "no" & tag))
        End Using
    End Sub

    <Fact>
    Public Sub ProcedureThenTempTables()
        Dim tag = Guid.NewGuid.ToString("N")
        Using conn = ProcedureConnection()
            Dim temp As New ArrayList From {"SELECT name, amount FROM ccm_dal_saved WHERE name LIKE '%" & tag & "'¥Saved"}
            ' LD_ExecProcedureTemp runs the procedure and then the listed queries on the same
            ' connection; the status lands in gcMessage and each ¥ suffix names a result table.
            Dim good = conn.LD_ExecProcedureTemp("ccm_dal_stage", StageArgs("t" & tag, "7"), 1, temp)
            Assert.True(good.Item2)
            Assert.StartsWith("99Staged", conn.gcMessage)
            ' A numeric column comes back as Decimal, hence 7D.
            Assert.Equal(7D, good.Item1.Tables("Saved").Rows(0)("amount"))

            ' A refusing status returns no DataSet, False, and the staged insert rolled back.
            Dim rolledBack = conn.LD_ExecProcedureTemp("ccm_dal_stage", StageArgs("r" & tag, "-1"), 1, temp)
            Assert.Null(rolledBack.Item1)
            Assert.False(rolledBack.Item2)
            Assert.Equal(0, Saved(conn, "r" & tag))
        End Using
    End Sub

    <Fact>
    Public Sub EveryWayOutEndsItsTransaction()
        Dim tag = Guid.NewGuid.ToString("N")
        Using conn = ProcedureConnection()
            ' Run after each failure case, a committed mode-2 call proves that failure left no
            ' transaction open that would swallow later work.
            Dim commits = Sub(name As String)
                              Assert.Equal("Ok done", conn.LD_ExecProcedure("ccm_dal_check", CheckArgs(name & tag), 2).TrimEnd())
                              Assert.Equal(1, Saved(conn, name & tag))
                          End Sub
            ' An unknown mode is refused with a fixed text before the procedure runs, which the
            ' final count of zero for "ok0" confirms.
            Assert.Equal("01Invalid Parameter Passed", conn.LD_ExecProcedure("ccm_dal_check", CheckArgs("ok0" & tag), 7))
            commits("ok1")
            ' A procedure with no output parameter is refused in mode 1 with the same text.
            Assert.Equal("01Invalid Parameter Passed", conn.LD_ExecProcedure("ccm_dal_note", New ArrayList From {"p_name¥I¥C¥ok0" & tag}, 1))
            Assert.False(conn.LD_ExecProcedureTemp("ccm_dal_check", CheckArgs("ok0" & tag), 7, New ArrayList).Item2)
            Assert.Equal("01Invalid Parameter Passed", conn.gcMessage)
            commits("ok2")
            ' A missing procedure returns the database's error, which names it, as the result
            ' string.
            Assert.Contains("ccm_dal_missing", conn.LD_ExecProcedure("ccm_dal_missing", New ArrayList From {"p¥I¥C¥x"}, 0))
            commits("ok3")
            ' In mode 2 the procedure's work is committed before the temp query runs, so the
            ' failing query returns Nothing and False with "01~Error Description : …" while the
            ' "ok4" row stays saved.
            Dim failed = conn.LD_ExecProcedureTemp("ccm_dal_check", CheckArgs("ok4" & tag), 2, New ArrayList From {"SELECT * FROM nowhere¥X"})
            Assert.Null(failed.Item1)
            Assert.False(failed.Item2)
            Assert.StartsWith("01~Error Description : ", conn.gcMessage)
            Assert.Equal(1, Saved(conn, "ok4" & tag))
            commits("ok5")
            Assert.Equal(0, Saved(conn, "ok0" & tag))
        End Using
    End Sub

End Class
