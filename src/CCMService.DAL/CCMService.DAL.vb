' Wraps one Oracle connection, held in gConnection, and offers query, command, blob, scalar and
' stored-procedure helpers that all run on it. A caller connects first, through a constructor or
' LD_Connect, then calls the LD_ methods, and finally disconnects or disposes. The data methods
' check that the connection is open and report failure otherwise. Errors are generally caught
' rather than thrown: the text goes into the shared gcMessage field, and the return value (False,
' -1, Nothing or a status string) signals the failure. The stored-procedure helpers build
' parameters from "name¥direction¥type¥value" strings, run inside one transaction, and commit or
' roll back according to two-character status codes read from output parameters.
Imports Oracle.ManagedDataAccess.Client
Imports Oracle.ManagedDataAccess.Types
Imports System.IO
Imports Oracle.ManagedDataAccess

''' <summary>
''' Every method works through the shared gConnection and gcMessage fields, so the result of one
''' call is only meaningful until the next call on the same instance overwrites gcMessage.
''' </summary>
Public Class CCMConnection
    Implements IDisposable

    ''''''''''''''''''''''''''''''''''''' Properties ''''''''''''''''''''''''''''''''''''''''''
    Private moOracleCommand As OracleCommand = Nothing
    Private moOracleDataAdapter As OracleDataAdapter = Nothing
    ''' <summary>
    ''' Created on first use and reused afterwards, so connecting again changes only the connection
    ''' string of the same object, not the instance. A disconnect disposes it, and the next connect
    ''' creates a new one.
    ''' </summary>
    Private ReadOnly Property OraConnection() As OracleConnection
        Get
            If gConnection Is Nothing Then
                gConnection = New OracleConnection
                Return gConnection
            Else
                Return gConnection
            End If
        End Get
    End Property

    ''' <summary>
    ''' Public, so callers can read its State or replace it. It is Nothing before the first connect
    ''' and after LD_Disconnect. In that state the data methods fail through a caught null reference
    ''' and put its text into gcMessage.
    ''' </summary>
    Public gConnection As OracleConnection = Nothing
    ''' <summary>
    ''' Oracle logon errors are appended to this text, while other errors replace it. A successful
    ''' connect does not clear it, so two failed logons in a row leave two messages joined with no
    ''' separator.
    ''' </summary>
    Public gcMessage As String = String.Empty

    ''''''''''''''''''''''''''''''''''''' Constructors ''''''''''''''''''''''''''''''''''''''''''
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Connects at once but discards the Boolean result, so callers must check gcMessage or
    ''' gConnection.State to learn whether the logon worked.
    ''' </summary>
    Public Sub New(ByVal pcUsername As String, ByVal pcPassword As String, ByVal pcDataString As String)
        LD_Connect(pcUsername, pcPassword, pcDataString)
    End Sub

    ''' <summary>
    ''' Same as the three-argument constructor, but the caller supplies the whole connection string,
    ''' including any pooling options.
    ''' </summary>
    Public Sub New(ByVal pcConnectionString As String)
        LD_Connect(pcConnectionString)
    End Sub

    Private Sub SetOracleMessage(ByVal pOraException As OracleException)
        ' A few Oracle error numbers map to fixed texts, which are appended to gcMessage. 28002
        ' and any number not listed fall back to the exception's own message.
        Select Case pOraException.Number
            Case 19
                gcMessage = gcMessage + "Maximum Number of Session Licenses Exceeded"
            Case 1005
                gcMessage = gcMessage + "Password has not been entered"
            Case 1014, 1090
                gcMessage = gcMessage + "Oracle Shutdown is in Progress. Try after Some time"
            Case 1017
                gcMessage = gcMessage + "Invalid Username/Password"
            Case 1033
                gcMessage = gcMessage + "Oracle is being Started. Try after some time"
            Case 1045
                gcMessage = gcMessage + "Session Privilages not Granted"
            Case 1925
                gcMessage = gcMessage + "Total # of roles have Exceeded. Remove some roles from this user"
            Case 12154
                gcMessage = gcMessage + "Sql Net Easy Configuration not setup"
            Case 12203
                gcMessage = gcMessage + "Oracle Database has not been Started on the Server"
            Case 28000
                gcMessage = gcMessage + "Account has Been Locked by ORACLE"
            Case 28001
                gcMessage = gcMessage + "Password has Expired. User Cannot Logon"
            Case 28002
                gcMessage = gcMessage + pOraException.Message
            Case Else
                gcMessage = gcMessage + pOraException.Message
        End Select
    End Sub

    ''' <summary>
    ''' Adds one binary parameter to OracleCmd, filled either from a file or from a memory stream.
    ''' When neither source yields data, the parameter is sent as DBNull.
    ''' </summary>
    Private Sub AssignBlobData(ByVal OracleType As Object, ByVal ParameterName As String, ByRef OracleCmd As OracleCommand, Optional ByRef mStream As MemoryStream = Nothing, Optional ByVal fileFullName As String = Nothing)
        Dim Bytes() As Byte = Nothing
        Dim fStream As FileStream
        Dim OParam As OracleParameter

        ' A file name takes precedence: when one is given, mStream is ignored even if the file
        ' does not exist.
        If fileFullName IsNot Nothing Then
            If File.Exists(fileFullName) = True Then
                fStream = New FileStream(fileFullName, FileMode.Open, FileAccess.Read)
                Try
                    ' ReDim takes an upper bound, hence Length - 1. An empty file gives a
                    ' zero-length array rather than Nothing, so it is sent as an empty value, not
                    ' as DBNull.
                    ReDim Bytes(fStream.Length - 1)
                    fStream.Read(Bytes, 0, fStream.Length)
                Finally
                    If fStream IsNot Nothing Then fStream.Dispose()
                End Try
            End If
        Else
            If mStream IsNot Nothing Then
                ' The buffer is sized to the whole stream, but reading starts at the stream's
                ' current position. Seek then rewinds the stream to the start so the caller can
                ' reuse it.
                ReDim Bytes(mStream.Length - 1)
                mStream.Read(Bytes, 0, mStream.Length)
                mStream.Seek(0, SeekOrigin.Begin)
            End If
        End If

        OParam = New OracleParameter
        OParam.OracleDbType = OracleType
        OParam.ParameterName = ParameterName
        OParam.Value = IIf(Bytes Is Nothing, DBNull.Value, Bytes)

        ' ODP.NET binds by position unless BindByName is set, which this code does not do. The
        ' parameter therefore fills the command's first placeholder, whatever its name.
        OracleCmd.Parameters.Add(OParam)

    End Sub

    Public Function LD_Connect(ByVal pcUserName As String, ByVal pcPassword As String, ByVal pcDataString As String) As Boolean
        Dim lcConnString As String
        Try
            ' With Pooling=FALSE, each Open creates its own database session and Close ends it,
            ' instead of returning it to a pool.
            lcConnString = "Data Source=" & pcDataString & ";User Id=" & pcUserName & ";Password=" & pcPassword & ";Pooling=FALSE;"
            ' OraConnection reuses the existing object, or creates a new one after a disconnect,
            ' so this assignment only matters in the second case.
            gConnection = OraConnection
            gConnection.ConnectionString = lcConnString
            ' A connection that is already open is not opened again.
            If gConnection.State = ConnectionState.Closed Then
                gConnection.Open()
            End If
            LD_Connect = True
        Catch pOraException As OracleException
            SetOracleMessage(pOraException)
            LD_Connect = False
        Catch pException As Exception
            gcMessage = pException.Message
            LD_Connect = False
        End Try
    End Function

    ''' <summary>
    ''' Takes a ready-made connection string. Unlike the other overload, it does not force
    ''' Pooling=FALSE.
    ''' </summary>
    Public Function LD_Connect(ByVal pcConnectionString As String) As Boolean
        Try
            gConnection = OraConnection
            gConnection.ConnectionString = pcConnectionString
            If gConnection.State = ConnectionState.Closed Then gConnection.Open()
            LD_Connect = True
        Catch pOraException As OracleException
            SetOracleMessage(pOraException)
            LD_Connect = False
        Catch pException As Exception
            gcMessage = pException.Message
            LD_Connect = False
        End Try
    End Function

    ''' <summary>
    ''' Called before any connect or after a disconnect, gConnection is Nothing; the resulting
    ''' error is caught and reported as False with text in gcMessage.
    ''' </summary>
    Public Function LD_Disconnect() As Boolean
        Try
            ' Closes before disposing. Setting the field to Nothing afterwards lets the next
            ' connect build a fresh object through OraConnection.
            If gConnection.State <> ConnectionState.Closed Then gConnection.Close()
            gConnection.Dispose()
            gConnection = Nothing
            LD_Disconnect = True
        Catch pException As Exception
            gcMessage = pException.Message
            LD_Disconnect = False
        End Try
    End Function

    ''' <summary>
    ''' Returns the table with a success flag. A closed connection reports False with an empty
    ''' table. On success gcMessage becomes "99~" plus the row count, e.g. "99~42".
    ''' </summary>
    Public Function LD_DataTable(p_SQL As String) As Tuple(Of Data.DataTable, Boolean)
        Dim dTable As New DataTable
        Dim dAdapter As OracleDataAdapter = Nothing

        Try
            ' When the connection is not open, the method returns False without touching
            ' gcMessage, so the text there still belongs to an earlier call.
            If gConnection.State = ConnectionState.Open Then
                dAdapter = New OracleDataAdapter(p_SQL, gConnection)
                dAdapter.Fill(dTable)
                gcMessage = "99~" & dTable.Rows.Count.ToString
                Return New Tuple(Of Data.DataTable, Boolean)(dTable, True)
            Else
                Return New Tuple(Of Data.DataTable, Boolean)(dTable, False)
            End If

        Catch ex As Exception
            gcMessage = ex.Message
            Return New Tuple(Of Data.DataTable, Boolean)(dTable, False)
        Finally
            dTable.Dispose()
            If dAdapter IsNot Nothing Then dAdapter.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Each list entry is "query¥tableName". Each query fills the DataSet table of that name, one
    ''' adapter at a time.
    ''' </summary>
    Public Function LD_DataSet(ByVal pMultipleQuery As ArrayList) As Tuple(Of DataSet, Boolean)
        Dim DS As New DataSet
        Dim DA As OracleDataAdapter = Nothing
        Dim sp() As String

        Try
            If gConnection.State = ConnectionState.Open Then
                DS = New DataSet
                For LP = 0 To pMultipleQuery.Count - 1
                    ' An entry without "¥" has no sp(1), so Fill raises an index error. The catch
                    ' then returns False and puts the error text in gcMessage.
                    sp = Split(pMultipleQuery(LP), "¥")
                    DA = New OracleDataAdapter(sp(0), gConnection)
                    ' When two entries name the same table, Fill adds the second query's rows to
                    ' the existing table instead of creating a new one.
                    DA.Fill(DS, sp(1))
                    DA.Dispose()
                Next
                ' On success gcMessage becomes "99", with no row count, unlike LD_DataTable.
                gcMessage = "99"
                Return New Tuple(Of DataSet, Boolean)(DS, True)
            Else
                Return New Tuple(Of DataSet, Boolean)(DS, False)
            End If
        Catch ex As Exception
            gcMessage = ex.Message
            Return New Tuple(Of DataSet, Boolean)(DS, False)
        Finally
            If DA IsNot Nothing Then DA.Dispose()
            sp = Nothing
            DA = Nothing
        End Try
    End Function

    Public Function LD_DataSet(ByVal Query As String) As Tuple(Of DataSet, Boolean)
        Dim DBCmd As New OracleCommand
        Dim DA As New OracleDataAdapter
        Dim DS As New DataSet
        ' One ref cursor is expected per semicolon, minus the block's final one. For example,
        ' "BEGIN OPEN :1 FOR ...; OPEN :2 FOR ...; END;" has three semicolons and gets two
        ' cursors. A query with no semicolon gives -1, and the loop adds nothing.
        Dim CursorCount As Integer = Query.Count(Function(c As Char) c = ";") - 1
        Try
            If gConnection.State = ConnectionState.Open Then
                With DBCmd
                    .CommandText = Query
                    .Connection = gConnection
                    .CommandType = CommandType.Text
                    For i As Integer = 1 To CursorCount
                        ' Every cursor parameter has the same name. That works only because
                        ' binding is by position, so the placeholders must appear in the order the
                        ' cursors are added.
                        .Parameters.Add("RefCur", OracleDbType.RefCursor, ParameterDirection.Output)
                    Next

                End With
                With DA
                    .SelectCommand = DBCmd
                    ' When several cursors come back, Fill names the tables Table, Table1, Table2
                    ' and so on.
                    .Fill(DS)
                End With

                ' gcMessage is not updated on success.
                Return New Tuple(Of DataSet, Boolean)(DS, True)
            Else
                Return New Tuple(Of DataSet, Boolean)(DS, False)
            End If
        Catch ex As Exception
            gcMessage = ex.Message
            Return New Tuple(Of DataSet, Boolean)(DS, False)
        Finally
            If DBCmd IsNot Nothing Then DBCmd.Dispose()
            If DA IsNot Nothing Then DA.Dispose()
            If DS IsNot Nothing Then DS.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Returns the row count from ExecuteNonQuery, or -1 when the connection is not open or the
    ''' command fails. Only the failure case writes gcMessage.
    ''' </summary>
    Public Function LD_ExecuteQuery(ByVal pSQL As String) As Integer
        Try
            If gConnection.State = ConnectionState.Open Then
                Using cmd As New OracleCommand(pSQL, gConnection)
                    Return cmd.ExecuteNonQuery
                End Using
            Else
                Return -1
            End If
        Catch ex As Exception
            gcMessage = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Sends one Blob parameter read from FileFullname. A missing file still runs the statement,
    ''' with DBNull in place of the data.
    ''' </summary>
    Public Function LD_ExecuteQueryBlob(ByVal p_SQL As String, ByVal parameterName As String, ByVal FileFullname As String) As Integer
        Try
            If gConnection.State = ConnectionState.Open Then
                Using cmd As New OracleCommand(p_SQL, gConnection)
                    AssignBlobData(OracleDbType.Blob, parameterName, cmd, fileFullName:=FileFullname)
                    Return cmd.ExecuteNonQuery
                End Using
            Else
                Return -1
            End If
        Catch ex As Exception
            gcMessage = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of the first row. Callers must check for both Nothing (closed
    ''' connection, an error, or no rows) and DBNull.Value (a database null).
    ''' </summary>
    Public Function LD_ExecuteScalar(ByVal pSQL As String) As Object
        Try
            If gConnection.State = ConnectionState.Open Then
                Using cmd As New OracleCommand(pSQL, gConnection)
                    Return cmd.ExecuteScalar
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            gcMessage = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Closes first because OpenWithNewPassword opens the connection itself. If that call fails,
    ''' the connection is left closed and the method returns False.
    ''' </summary>
    Public Function LD_ChangePassword(ByVal NewPassword As String) As Boolean
        Try
            If gConnection.State <> ConnectionState.Closed Then gConnection.Close()
            gConnection.OpenWithNewPassword(NewPassword)
            Return True
        Catch ex As Exception
            gcMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs a stored procedure inside a transaction. p_CalledFrom chooses how the string outputs
    ''' decide between commit and rollback, and which text is returned.
    ''' </summary>
    Public Function LD_ExecProcedure(ByVal p_SPName As String, ByVal p_Parameter As ArrayList, ByVal p_CalledFrom As Long) As String
        ''''''' p_CalledFrom
        ''''''' 0 -- For Exec Proc without Cursor
        ''''''' 1 -- For Exec Proc with Cursor
        ''''''' 2 -- For Exec Proc with Single Line Parameter
        Dim lcEmpData() As String
        Dim loTran As OracleTransaction = Nothing
        Dim loCommand As New OracleCommand
        ' Holds the index in p_Parameter of each output entry, in order, so the outputs can be
        ' read back after execution.
        Dim CursorPosition() As Integer = Nothing

        Try
            ' With no Else branch, a connection that is not open leaves the method without a
            ' Return, so the caller gets Nothing and gcMessage is unchanged.
            If gConnection.State = ConnectionState.Open Then
                loTran = gConnection.BeginTransaction
                With loCommand
                    .Connection = gConnection
                    .Transaction = loTran
                    .CommandText = p_SPName
                    .CommandType = CommandType.StoredProcedure

                    For LP As Long = 0 To p_Parameter.Count - 1
                        ' Entry fields are name, direction ("O" for output), type ("N" decimal,
                        ' "D" date, anything else char) and value. Parameters bind by position, so
                        ' entries must follow the procedure's parameter order.
                        lcEmpData = Split(p_Parameter(LP).ToString, "¥")
                        ' Every entry, outputs included, needs at least four fields, because all
                        ' four are read here. A shorter entry raises an index error, and the catch
                        ' rolls back.
                        Debug.Print(lcEmpData(0) & "-" & lcEmpData(1) & "-" & lcEmpData(2) & "-" & lcEmpData(3))
                        If lcEmpData(1) = "O" Then
                            If CursorPosition Is Nothing Then
                                ' The array grows by one slot per output. The first ReDim gives
                                ' length 1, and each later one gives Length + 1.
                                ReDim Preserve CursorPosition(0)
                            Else
                                ReDim Preserve CursorPosition(CursorPosition.Length)
                            End If
                            CursorPosition(CursorPosition.Length - 1) = LP
                            ' Each output is a Char parameter of size 5000.
                            .Parameters.Add(lcEmpData(0), OracleDbType.Char, 5000).Direction = ParameterDirection.Output
                        Else
                            If lcEmpData(2) = "N" Then
                                ' The value is passed as a string, and the provider converts it to
                                ' the declared Oracle type when the command runs.
                                .Parameters.Add(lcEmpData(0), OracleDbType.Decimal).Value = lcEmpData(3)
                            ElseIf lcEmpData(2) = "D" Then
                                .Parameters.Add(lcEmpData(0), OracleDbType.Date).Value = lcEmpData(3)
                            Else
                                .Parameters.Add(lcEmpData(0), OracleDbType.Char).Value = lcEmpData(3)
                            End If
                        End If
                    Next

                    .ExecuteNonQuery()
                    If p_CalledFrom = 0 Then
                        ' Mode 0 always commits. It returns "99" when there are no outputs,
                        ' otherwise all outputs joined with no separator, e.g. "99Saved" and "OK"
                        ' give "99SavedOK".
                        If CursorPosition Is Nothing Then
                            loTran.Commit()
                            Return "99"
                        Else
                            Dim lcRetString As String = String.Empty
                            loTran.Commit()
                            For LP = 0 To CursorPosition.Length - 1
                                lcRetString += .Parameters(CursorPosition(LP)).Value.ToString
                            Next
                            Return lcRetString
                        End If
                    ElseIf p_CalledFrom = 1 AndAlso CursorPosition IsNot Nothing Then
                        ' Mode 1 with no output entries fails the test above and ends in the
                        ' invalid-mode branch, which rolls back.
                        If CursorPosition.Length = 1 Then
                            ' Statuses 99, 97, 96 and 95 commit. A value shorter than two
                            ' characters makes Substring throw, and the catch rolls back.
                            If .Parameters(CursorPosition(0)).Value.ToString.Substring(0, 2) = "99" Or .Parameters(CursorPosition(0)).Value.ToString.Substring(0, 2) = "97" Or .Parameters(CursorPosition(0)).Value.ToString.Substring(0, 2) = "96" Or .Parameters(CursorPosition(0)).Value.ToString.Substring(0, 2) = "95" Then
                                loTran.Commit()
                                Return .Parameters(CursorPosition(0)).Value.ToString
                            ElseIf .Parameters(CursorPosition(0)).Value.ToString.Substring(0, 2) = "98" Then
                                ' Characters 3 to 7 decide the "98" case. For example, "98Error in
                                ' row" rolls back and "98Saved" commits. A "98" value shorter than
                                ' seven characters throws and is rolled back by the catch.
                                If .Parameters(CursorPosition(0)).Value.ToString.Substring(2, 5) <> "Error" Then
                                    loTran.Commit()
                                    Return .Parameters(CursorPosition(0)).Value.ToString
                                Else
                                    loTran.Rollback()
                                    Return .Parameters(CursorPosition(0)).Value.ToString
                                End If
                            Else
                                loTran.Rollback()
                                Return .Parameters(CursorPosition(0)).Value.ToString
                            End If
                        Else
                            ' With several outputs, only the first one decides commit or rollback.
                            ' Later outputs are only appended. For example, "01Bad" then "99Ok"
                            ' rolls back everything.
                            Dim lcRetString As String = String.Empty
                            Dim lcBoolCommit As Boolean = False
                            For LP = 0 To CursorPosition.Length - 1
                                If .Parameters(CursorPosition(LP)).Value.ToString.Substring(0, 2) = "99" Or .Parameters(CursorPosition(LP)).Value.ToString.Substring(0, 2) = "97" Or .Parameters(CursorPosition(LP)).Value.ToString.Substring(0, 2) = "96" Or .Parameters(CursorPosition(LP)).Value.ToString.Substring(0, 2) = "95" Then
                                    If lcBoolCommit = False Then
                                        loTran.Commit()
                                        lcBoolCommit = True
                                    End If
                                    lcRetString += .Parameters(CursorPosition(LP)).Value.ToString
                                ElseIf .Parameters(CursorPosition(LP)).Value.ToString.Substring(0, 2) = "98" Then
                                    If .Parameters(CursorPosition(LP)).Value.ToString.Substring(2, 5) <> "Error" Then
                                        If lcBoolCommit = False Then
                                            loTran.Commit()
                                            lcBoolCommit = True
                                        End If
                                        lcRetString += .Parameters(CursorPosition(LP)).Value.ToString
                                    Else
                                        If lcBoolCommit = False Then
                                            loTran.Rollback()
                                            lcBoolCommit = True
                                        End If
                                        lcRetString += .Parameters(CursorPosition(LP)).Value.ToString
                                    End If
                                Else
                                    If lcBoolCommit = False Then
                                        lcBoolCommit = True
                                        loTran.Rollback()
                                    End If
                                    ' Failed outputs are trimmed and followed by "¥". A "¥" that
                                    ' ends the joined string is dropped afterwards, e.g.
                                    ' "99Saved" then "01Bad" gives "99Saved01Bad¥", which becomes
                                    ' "99Saved01Bad".
                                    lcRetString += .Parameters(CursorPosition(LP)).Value.ToString.Trim + "¥"
                                End If
                            Next
                            ' Only the final "¥" is dropped. A failed output that is not last
                            ' keeps its marker, e.g. "01Bad" then "99Ok" gives "01Bad¥99Ok".
                            ' Successful outputs are never trimmed.
                            If lcRetString.EndsWith("¥") Then lcRetString = lcRetString.Substring(0, lcRetString.Length - 1)
                            Return lcRetString
                        End If
                    ElseIf p_CalledFrom = 2 Then
                        ' Mode 2 reads the first entry of p_Parameter, whether it is an input or
                        ' an output. "OK" in any letter case commits.
                        If .Parameters(0).Value.ToString.Substring(0, 2).ToUpper = "OK" Then
                            loTran.Commit()
                            Return .Parameters(0).Value.ToString
                        Else
                            loTran.Rollback()
                            Return .Parameters(0).Value.ToString
                        End If
                    Else
                        ' Reached for any mode other than 0, 1 and 2, and for mode 1 with no
                        ' outputs.
                        loTran.Rollback()
                        Return "01Invalid Parameter Passed"
                    End If
                End With
            End If
        Catch ex As Exception
            ' Errors roll back and return the exception text in place of a status string, so
            ' callers can tell them apart only by content.
            If loTran IsNot Nothing AndAlso loTran.Connection IsNot Nothing Then loTran.Rollback()
            gcMessage = ex.Message
            ' The message is returned as it stands, with no status prefix.
            Return gcMessage
        Finally
            If loCommand IsNot Nothing Then loCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs the procedure and then, on success, fills the DataSet from each "query¥tableName" entry
    ''' of p_TempTables on the same connection. Status goes into gcMessage. A rollback, an invalid
    ''' mode and an exception return a tuple holding Nothing and False.
    ''' </summary>
    Public Function LD_ExecProcedureTemp(ByVal p_SPName As String, ByVal p_Parameter As ArrayList, ByVal p_CalledFrom As Long, ByVal p_TempTables As ArrayList) As Tuple(Of DataSet, Boolean)
        Dim Sp() As String
        Dim lcEmpData() As String
        Dim loTran As OracleTransaction = Nothing
        Dim loCommand As New OracleCommand
        Dim DA As OracleDataAdapter = Nothing
        Dim DS As New DataSet

        Try
            ' With no Else branch, a connection that is not open makes the method return Nothing
            ' rather than a tuple, so callers must check for Nothing before reading Item2.
            If gConnection.State = ConnectionState.Open Then
                loTran = gConnection.BeginTransaction
                With loCommand
                    .Connection = gConnection
                    .Transaction = loTran
                    .CommandText = p_SPName
                    .CommandType = CommandType.StoredProcedure

                    ' Parameters are parsed exactly as in LD_ExecProcedure, but output positions
                    ' are not tracked. In modes 1 and 2 the status is always taken from the first
                    ' entry.
                    For LP As Long = 0 To p_Parameter.Count - 1
                        lcEmpData = Split(p_Parameter(LP).ToString, "¥")
                        Debug.Print(lcEmpData(0) & "-" & lcEmpData(1) & "-" & lcEmpData(2) & "-" & lcEmpData(3))
                        If lcEmpData(1) = "O" Then
                            .Parameters.Add(lcEmpData(0), OracleDbType.Char, 5000).Direction = ParameterDirection.Output
                        Else
                            If lcEmpData(2) = "N" Then
                                .Parameters.Add(lcEmpData(0), OracleDbType.Decimal).Value = lcEmpData(3)
                            ElseIf lcEmpData(2) = "D" Then
                                .Parameters.Add(lcEmpData(0), OracleDbType.Date).Value = lcEmpData(3)
                            Else
                                .Parameters.Add(lcEmpData(0), OracleDbType.Char).Value = lcEmpData(3)
                            End If
                        End If
                    Next

                    .ExecuteNonQuery()
                    ' Mode 0 fills the temp tables before committing. The queries run on the same
                    ' session, so they see the procedure's uncommitted changes, and a failing
                    ' query rolls the procedure back as well.
                    If p_CalledFrom = 0 Then
                        ' Set before the tables are filled. If a fill fails, the catch replaces it
                        ' with the error text.
                        gcMessage = "99"
                        For LP = 0 To p_TempTables.Count - 1
                            Sp = Split(CStr(p_TempTables(LP)), "¥")
                            DA = New OracleDataAdapter(Sp(0), gConnection)
                            DA.Fill(DS, Sp(1))
                            DA.Dispose()
                        Next
                        loTran.Commit()
                        Return New Tuple(Of DataSet, Boolean)(DS, True)
                    ElseIf p_CalledFrom = 1 Then
                        ' Here the commit comes before the fills. A query that fails afterwards
                        ' leaves the procedure's work committed, and the catch finds no open
                        ' transaction to roll back.
                        If .Parameters(0).Value.ToString.Substring(0, 2) = "99" Or .Parameters(0).Value.ToString.Substring(0, 2) = "97" Or .Parameters(0).Value.ToString.Substring(0, 2) = "96" Or .Parameters(0).Value.ToString.Substring(0, 2) = "95" Then
                            loTran.Commit()
                            gcMessage = .Parameters(0).Value.ToString
                            For LP = 0 To p_TempTables.Count - 1
                                Sp = Split(CStr(p_TempTables(LP)), "¥")
                                DA = New OracleDataAdapter(Sp(0), gConnection)
                                DA.Fill(DS, Sp(1))
                                DA.Dispose()
                            Next
                            Return New Tuple(Of DataSet, Boolean)(DS, True)
                        ElseIf .Parameters(0).Value.ToString.Substring(0, 2) = "98" Then
                            ' As in LD_ExecProcedure, "98" followed by "Error" at characters 3 to
                            ' 7 rolls back. Any other "98" text commits and fills the tables.
                            If .Parameters(0).Value.ToString.Substring(2, 5) <> "Error" Then
                                loTran.Commit()
                                gcMessage = .Parameters(0).Value.ToString
                                For LP = 0 To p_TempTables.Count - 1
                                    Sp = Split(CStr(p_TempTables(LP)), "¥")
                                    DA = New OracleDataAdapter(Sp(0), gConnection)
                                    DA.Fill(DS, Sp(1))
                                    DA.Dispose()
                                Next
                                Return New Tuple(Of DataSet, Boolean)(DS, True)
                            Else
                                ' A rollback still leaves the procedure's status text in gcMessage
                                ' for the caller.
                                loTran.Rollback()
                                gcMessage = .Parameters(0).Value.ToString
                                Return New Tuple(Of DataSet, Boolean)(Nothing, False)
                            End If
                        Else
                            loTran.Rollback()
                            gcMessage = .Parameters(0).Value.ToString
                            Return New Tuple(Of DataSet, Boolean)(Nothing, False)
                        End If
                    ElseIf p_CalledFrom = 2 Then
                        If .Parameters(0).Value.ToString.Substring(0, 2).ToUpper = "OK" Then
                            loTran.Commit()
                            gcMessage = .Parameters(0).Value.ToString
                            For LP = 0 To p_TempTables.Count - 1
                                Sp = Split(CStr(p_TempTables(LP)), "¥")
                                DA = New OracleDataAdapter(Sp(0), gConnection)
                                DA.Fill(DS, Sp(1))
                                DA.Dispose()
                            Next
                            Return New Tuple(Of DataSet, Boolean)(DS, True)
                        Else
                            loTran.Rollback()
                            gcMessage = .Parameters(0).Value.ToString
                            Return New Tuple(Of DataSet, Boolean)(Nothing, False)
                        End If
                    Else
                        loTran.Rollback()
                        gcMessage = "01Invalid Parameter Passed"
                        Return New Tuple(Of DataSet, Boolean)(Nothing, False)
                    End If
                End With
            End If
        Catch ex As Exception
            If loTran IsNot Nothing AndAlso loTran.Connection IsNot Nothing Then loTran.Rollback()
            ' Prefixes "01~" so callers can tell failure from the "99" success status. The text
            ' ends with the method's name, e.g. "01~Error Description : <text>", a line break,
            ' then "Method : LD_ExecProcedureTemp".
            gcMessage = "01~Error Description : " & ex.Message & vbCrLf & "Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Return New Tuple(Of DataSet, Boolean)(Nothing, False)
        Finally
            ' Disposed on every path, including the early returns inside the With block.
            loCommand.Dispose()
        End Try

    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Closes and disposes the connection but leaves gConnection pointing at the disposed object,
    ''' so later LD_ calls fail inside their own catch blocks.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If gConnection IsNot Nothing Then
                    If gConnection.State = ConnectionState.Open Then
                        gConnection.Close()
                    End If
                    gConnection.Dispose()
                End If

                If moOracleCommand IsNot Nothing Then
                    moOracleCommand.Dispose()
                End If

                If moOracleDataAdapter IsNot Nothing Then
                    moOracleDataAdapter.Dispose()
                End If
            End If
        End If
        ' Set even when disposing is False, so a second call does nothing.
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
