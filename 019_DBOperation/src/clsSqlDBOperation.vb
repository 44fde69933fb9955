' Wraps one SqlConnection, opened when the object is built, and runs SQL text or stored procedures
' on it, returning scalars, readers, DataSets or DataTables. Each command method points a
' SqlCommand at sqlcon and attaches sqltran whenever blnTran is set, so a unit of work is
' BeginTran, then any number of commands, then CommitTran or RollbackTran. Command failures are
' shown in a message box when Show_Error is True and then rethrown; opening, closing and Dispose
' swallow theirs instead. Parameters arrive as parallel ArrayLists matched by index: names without
' the @ prefix, values, and optionally directions, SqlDbType values and sizes.
Imports System.Data.SqlClient
Imports System.Data

Public Class clsSQLDBOperation

    ''' <summary>
    ''' Each command method overwrites this field with a new command, so it only ever refers to the
    ''' last command built.
    ''' </summary>
    Public sqlcmd As SqlCommand
    ''' <summary>
    ''' Shared by the fill methods and replaced on each call.
    ''' </summary>
    Dim sqldataadp As SqlDataAdapter
    Public sqlcon As SqlConnection
    Public sqltran As SqlTransaction
    ''' <summary>
    ''' True while a transaction from BeginTran is pending; every command method reads it to decide
    ''' whether to attach sqltran. It is written through tranValue.
    ''' </summary>
    Public blnTran As Boolean
    ''' <summary>
    ''' Set True after a successful Open and False when Open fails. The constructor does not throw
    ''' on a failed open, so callers learn of the failure from this flag and sqlException.
    ''' </summary>
    Public blnConOpen As Boolean
    Public blnDBpwd As Boolean
    ''' <summary>
    ''' Only OpenConnection stores an exception here.
    ''' </summary>
    Public sqlException As Exception
    Public blnDBused As Boolean = True

    ''' <summary>
    ''' Opens the connection at once, so the object is ready for commands without an explicit
    ''' OpenConnection call.
    ''' </summary>
    Sub New(ByVal conStr As String)
        sqlcon = New SqlConnection(conStr)
        Call OpenConnection()
    End Sub

    Public Sub OpenConnection()
        Try
            ' Open is attempted only from Closed or Connecting, so calling this again on an open
            ' connection does nothing.
            If sqlcon.State = ConnectionState.Closed OrElse sqlcon.State = ConnectionState.Connecting Then
                sqlcon.Open()
                blnConOpen = True
            End If
        Catch ex As Exception
            ' The failure is recorded rather than thrown; the caller must check blnConOpen.
            sqlException = ex
            blnConOpen = False
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub closeConnection()
        Try
            ' Only an open connection is closed; any other state returns without action.
            If Not sqlcon.State = ConnectionState.Open Then Exit Sub
            sqlcon.Close()
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Requires an open connection. The new transaction is kept in sqltran and later picked up by
    ''' every command while tranValue is True.
    ''' </summary>
    Public Sub BeginTran()
        Try
            ' ReadCommitted on the shared connection. If BeginTransaction throws, tranValue stays
            ' False and the exception is passed on to the caller.
            sqltran = sqlcon.BeginTransaction(IsolationLevel.ReadCommitted)
            tranValue = True
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Precondition: BeginTran succeeded. sqltran is disposed in all paths, so a further unit of
    ''' work needs a new BeginTran.
    ''' </summary>
    Public Sub CommitTran()
        Try
            sqltran.Commit()
            tranValue = False
        Catch ex As Exception
            ' If the commit fails, the flag is cleared and a rollback is attempted before
            ' rethrowing. If Rollback itself throws, that exception is the one passed on.
            tranValue = False
            sqltran.Rollback()
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw
        Finally
            ' Runs after success or failure, so sqltran is never reused after this call.
            sqltran.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the pending flag in Finally, so commands issued afterwards no longer attach sqltran
    ''' even if Rollback throws.
    ''' </summary>
    Public Sub RollbackTran()
        Try
            sqltran.Rollback()
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw
        Finally
            tranValue = False
            sqltran.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Closes and reopens the connection. Closing an open SqlConnection rolls back any pending
    ''' transaction, which is why the flag is cleared between the two calls.
    ''' </summary>
    Public Sub MemoryRefresh()
        closeConnection()
        tranValue = False
        OpenConnection()
    End Sub

    ''' <summary>
    ''' Commits rather than rolls back a transaction still pending at this point, then closes the
    ''' connection. Nothing thrown here reaches the caller.
    ''' </summary>
    Public Sub Dispose()
        Try
            If tranValue = True Then
                Try
                    CommitTran()
                Catch
                    ' CommitTran has shown the error; the connection is still closed below.
                End Try
                tranValue = False
            End If
            closeConnection()
            ' Empties every SqlClient connection pool in the process, not only the pool used by
            ' sqlcon.
            SqlConnection.ClearAllPools()
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Private wrapper over the public blnTran field, used by the transaction methods; the command
    ''' methods read blnTran directly.
    ''' </summary>
    Private Property tranValue() As Boolean
        Get
            Return blnTran
        End Get
        Set(ByVal value As Boolean)
            blnTran = value
        End Set
    End Property


    ''' <summary>
    ''' Runs the text and returns the first column of the first row. With blnNOTNULL False, a NULL
    ''' value or an empty result set is mapped to -1.
    ''' </summary>
    Public Function cmdExecuteScalar(ByVal cmdText As String, Optional ByVal blnNOTNULL As Boolean = False) As Object
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = cmdText
                .Connection = sqlcon
                ' A timeout of 0 makes the command wait with no limit; every command here uses it.
                .CommandTimeout = 0
                ' SqlClient rejects a command on a connection with a pending local transaction
                ' unless the command carries that transaction, hence this check in every method.
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            ' Example: a SELECT MAX(Id) over an empty table yields DBNull. That becomes -1 when
            ' blnNOTNULL is False, and is returned as DBNull when it is True.
            If blnNOTNULL Then
                cmdExecuteScalar = sqlcmd.ExecuteScalar
            Else
                Dim objScalar As Object = sqlcmd.ExecuteScalar
                If objScalar Is DBNull.Value OrElse objScalar Is Nothing Then
                    cmdExecuteScalar = -1
                Else
                    cmdExecuteScalar = objScalar
                End If
            End If

        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader on the shared connection. The caller must close it before running
    ''' another command on sqlcon, unless the connection string enables multiple active result sets.
    ''' </summary>
    Public Function cmdExecuteReader(ByVal cmdText As String) As SqlDataReader
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = cmdText
                .Connection = sqlcon
                .CommandTimeout = 0
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            cmdExecuteReader = sqlcmd.ExecuteReader
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Fills a new DataSet from the text. A query returning several result sets yields tables named
    ''' Table, Table1 and so on.
    ''' </summary>
    Public Function cmdDataset(ByVal cmdText As String) As DataSet

        Dim dsTemp As DataSet = New DataSet
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = cmdText
                .Connection = sqlcon
                .CommandTimeout = 0
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqldataadp = New SqlDataAdapter(sqlcmd)
            sqldataadp.Fill(dsTemp)
            cmdDataset = dsTemp
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqldataadp.Dispose()
            sqlcmd.Dispose()
            dsTemp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The caller sets CommandText on sqlCmd before the call. The adapter is handed back through
    ''' sqlDataAdp so the caller can later call Update on dsTemp.
    ''' </summary>
    Public Function cmdDataset(ByRef sqlCmd As SqlCommand, ByRef dsTemp As DataSet, ByRef sqlDataAdp As SqlDataAdapter, ByVal tablename As String) As DataSet
        Try
            With sqlCmd
                .Connection = sqlcon
                .CommandTimeout = 0
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqlDataAdp = New SqlDataAdapter(sqlCmd)
            ' Attaching the builder lets the adapter produce INSERT, UPDATE and DELETE commands
            ' from the SELECT when Update is called. This needs the query to return a key column.
            Dim cb As New SqlCommandBuilder(sqlDataAdp)
            ' Loads the primary key into the table schema, which the generated update and delete
            ' commands and later merges depend on.
            sqlDataAdp.MissingSchemaAction = MissingSchemaAction.AddWithKey
            sqlDataAdp.Fill(dsTemp, tablename)
            cmdDataset = dsTemp
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Adds the table's columns and constraints, as defined in the source, to dsTemp under
    ''' tablename without loading any rows.
    ''' </summary>
    Public Sub cmdSchema(ByVal cmdText As String, ByRef dsTemp As DataSet, ByVal tablename As String)
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = cmdText
                .CommandTimeout = 0
                .Connection = sqlcon
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqldataadp = New SqlDataAdapter(sqlcmd)
            sqldataadp.FillSchema(dsTemp, SchemaType.Source, tablename)
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqldataadp.Dispose()
            sqlcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's DataSet in place. Tables already present with the same name receive the
    ''' rows rather than new tables being created.
    ''' </summary>
    Public Sub cmdDataset(ByVal cmdText As String, ByRef dsTemp As DataSet, Optional ByVal Tablename As String = Nothing)
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = cmdText
                .CommandTimeout = 0
                .Connection = sqlcon
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqldataadp = New SqlDataAdapter(sqlcmd)
            ' With no name given, Fill uses the default name Table, so repeated calls target the
            ' same table.
            If Tablename Is Nothing Then
                sqldataadp.Fill(dsTemp)
            Else
                sqldataadp.Fill(dsTemp, Tablename)
            End If

        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqldataadp.Dispose()
            sqlcmd.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' If arrayParam is given, arrayValue, paramDbType and paramSize must each have at least as
    ''' many entries, matched by index.
    ''' </summary>
    Public Sub cmdExecuteNonQuery(ByVal cmdTExt As String, Optional ByVal arrayParam As ArrayList = Nothing, Optional ByVal arrayValue As ArrayList = Nothing, _
                                  Optional ByVal paramDbType As ArrayList = Nothing, Optional ByVal paramSize As ArrayList = Nothing)
        Dim q As Integer
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = cmdTExt
                .CommandTimeout = 0
                .Connection = sqlcon
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            If arrayParam Is Nothing = False Then
                For q = 0 To arrayParam.Count - 1
                    ' Example: names {"Id","Name"}, types {Int, NVarChar}, sizes {4, 50} and
                    ' values {7, "A"} give @Id Int(4)=7 and @Name NVarChar(50)="A". Parameters(q)
                    ' works by position because the collection starts empty.
                    sqlcmd.Parameters.Add("@" & arrayParam(q), paramDbType(q), paramSize(q))
                    sqlcmd.Parameters(q).Value = arrayValue(q)
                Next
            End If
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Passes inputs with types inferred by AddWithValue and returns the procedure's RETURN value
    ''' as an Object.
    ''' </summary>
    Public Function storeProcedureNonQuery(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList)
        Dim p As Integer
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = proName
                .Connection = sqlcon
                .CommandTimeout = 0
                .CommandType = CommandType.StoredProcedure
                For p = 0 To parameter.Count - 1
                    sqlcmd.Parameters.AddWithValue("@" & parameter(p), paraValue(p))
                Next
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            ' The return-value parameter is added after the inputs, so its name must not clash
            ' with a procedure parameter.
            sqlcmd.Parameters.AddWithValue("@ReturnParam", "")
            sqlcmd.Parameters("@ReturnParam").Direction = ParameterDirection.ReturnValue
            sqlcmd.ExecuteNonQuery()
            If sqlcmd.Parameters.Contains("@ReturnParam") Then
                storeProcedureNonQuery = sqlcmd.Parameters("@ReturnParam").Value
            End If

        Catch ex As Exception
            ' An exception whose text contains this constraint name is rethrown without the
            ' message box, so the caller alone handles it.
            If ex.ToString.ToUpper.Contains("UNIQUE_EMAILALERTFREQUENCY_EMAILALERTNAME") Then
                Throw ex
            End If
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Every list is indexed in step with parameter. Output and InputOutput values are appended to
    ''' OutPutValue, which must not be Nothing, in parameter order.
    ''' </summary>
    Public Function storeProcedureNonQuery(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, ByVal paramType As ArrayList, _
                                            ByRef OutPutValue As ArrayList, ByVal paramDbType As ArrayList, ByVal paramSize As ArrayList)

        Dim p As Integer
        Dim q As Integer

        Try

            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = proName
                .Connection = sqlcon
                .CommandTimeout = 0
                .CommandType = CommandType.StoredProcedure
            End With
            ' Each parameter gets its explicit SqlDbType, size, value and direction. Output
            ' parameters still need an entry in paraValue.
            For p = 0 To parameter.Count - 1
                sqlcmd.Parameters.Add("@" & parameter(p), paramDbType(p), paramSize(p))
                sqlcmd.Parameters(p).Value = paraValue(p)
                sqlcmd.Parameters("@" & parameter(p)).Direction = paramType(p)
            Next
            sqlcmd.Parameters.AddWithValue("@ReturnParam", "")
            sqlcmd.Parameters("@ReturnParam").Direction = ParameterDirection.ReturnValue
            With sqlcmd
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqlcmd.ExecuteNonQuery()
            ' Example: directions {Input, Output, InputOutput} for names {A, B, C} append the
            ' values of @B then @C to OutPutValue.
            If paramType Is Nothing = False Then
                For q = 0 To parameter.Count - 1
                    If paramType(q) = ParameterDirection.Output OrElse paramType(q) = ParameterDirection.InputOutput Then
                        OutPutValue.Add(sqlcmd.Parameters("@" & parameter(q)).Value)
                    End If
                Next
            End If
            storeProcedureNonQuery = sqlcmd.Parameters("@ReturnParam").Value

        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs the procedure with ExecuteNonQuery and returns its RETURN value, not a value from a
    ''' result set.
    ''' </summary>
    Public Function storeProcedureScalar(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, _
                                            Optional ByVal paramType As ArrayList = Nothing, Optional ByRef OutPutValue As ArrayList = Nothing, _
                                            Optional ByVal paramDbType As ArrayList = Nothing, Optional ByVal paramSize As ArrayList = Nothing)

        Dim p As Integer
        Dim x As Integer
        Dim q As Integer
        Try

            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = proName
                .Connection = sqlcon
                .CommandTimeout = 0
                .CommandType = CommandType.StoredProcedure
            End With
            ' Giving paramType selects typed parameters, which then also needs paramDbType and
            ' paramSize. Without it, inputs are added with inferred types.
            If paramType Is Nothing = False Then
                For p = 0 To parameter.Count - 1
                    sqlcmd.Parameters.Add("@" & parameter(p), paramDbType(p), paramSize(p))
                    sqlcmd.Parameters(p).Value = paraValue(p)
                    sqlcmd.Parameters("@" & parameter(p)).Direction = paramType(p)
                Next
            Else
                For x = 0 To parameter.Count - 1
                    sqlcmd.Parameters.AddWithValue("@" & parameter(x), paraValue(x))
                    sqlcmd.Parameters("@" & parameter(x)).Direction = ParameterDirection.Input
                Next
            End If
            sqlcmd.Parameters.AddWithValue("@ReturnParam", "")
            sqlcmd.Parameters("@ReturnParam").Direction = ParameterDirection.ReturnValue
            With sqlcmd
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqlcmd.ExecuteNonQuery()
            If paramType Is Nothing = False Then
                For q = 0 To parameter.Count - 1
                    ' Only Output parameters are collected here; InputOutput values are not added
                    ' to OutPutValue.
                    If paramType(q) = ParameterDirection.Output Then
                        OutPutValue.Add(sqlcmd.Parameters("@" & parameter(q)).Value)
                    End If
                Next
            End If
            storeProcedureScalar = sqlcmd.Parameters("@ReturnParam").Value

        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Every parameter is input-only. The returned reader keeps the shared connection busy until
    ''' the caller closes it.
    ''' </summary>
    Public Function storeProcedureReader(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, Optional ByVal paramType As ArrayList = Nothing, _
                                            Optional ByRef OutPutValue As ArrayList = Nothing) As SqlDataReader
        Dim p As Integer
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = proName
                .Connection = sqlcon
                .CommandTimeout = 0
                .CommandType = CommandType.StoredProcedure
                For p = 0 To parameter.Count - 1
                    sqlcmd.Parameters.AddWithValue("@" & parameter(p), paraValue(p))
                    sqlcmd.Parameters("@" & parameter(p)).Direction = ParameterDirection.Input
                Next
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            storeProcedureReader = sqlcmd.ExecuteReader
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns a new DataSet. A Nothing parameter list runs the procedure with no arguments, and
    ''' paraValue is then not read.
    ''' </summary>
    Public Function storeProcedureDataset(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, Optional ByVal Tablename As String = Nothing, _
                                          Optional ByVal paramType As ArrayList = Nothing, Optional ByVal paramDbType As ArrayList = Nothing, _
                                          Optional ByVal paramSize As ArrayList = Nothing) As DataSet

        Dim p As Integer
        Dim dataset As DataSet = New DataSet
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = proName
                .Connection = sqlcon
                .CommandTimeout = 0
                .CommandType = CommandType.StoredProcedure
            End With
            If parameter Is Nothing = False Then
                For p = 0 To parameter.Count - 1
                    sqlcmd.Parameters.AddWithValue("@" & parameter(p), paraValue(p))
                    sqlcmd.Parameters("@" & parameter(p)).Direction = ParameterDirection.Input
                Next
            End If
            If blnTran Then
                sqlcmd.Transaction = sqltran
            End If
            sqldataadp = New SqlDataAdapter(sqlcmd)
            ' Without a table name, each result set gets a default name: Table, Table1 and so on.
            If Tablename Is Nothing Then
                sqldataadp.Fill(dataset)
            Else
                sqldataadp.Fill(dataset, Tablename)
            End If
            storeProcedureDataset = dataset
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqldataadp.Dispose()
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills the caller's DataSet in place with the procedure's results; every parameter is
    ''' input-only, and parameter must not be Nothing here.
    ''' </summary>
    Public Function storeProcedureDataset(ByVal proName As String, ByRef dataset As DataSet, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, _
                                          Optional ByVal Tablename As String = Nothing, Optional ByVal paramType As ArrayList = Nothing) As DataSet

        Dim p As Integer

        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = proName
                .Connection = sqlcon
                .CommandTimeout = 0
                .CommandType = CommandType.StoredProcedure
                For p = 0 To parameter.Count - 1
                    sqlcmd.Parameters.AddWithValue("@" & parameter(p), paraValue(p))
                    sqlcmd.Parameters("@" & parameter(p)).Direction = ParameterDirection.Input
                Next
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With

            sqldataadp = New SqlDataAdapter(sqlcmd)
            If Tablename Is Nothing Then
                sqldataadp.Fill(dataset)
            Else
                sqldataadp.Fill(dataset, Tablename)
            End If
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqldataadp.Dispose()
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the procedure's result set into a new DataTable; inputs only.
    ''' </summary>
    Public Function storeProcedureDataTable(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, Optional ByVal paramType As ArrayList = Nothing) As DataTable
        Dim p As Integer
        Dim dt As DataTable = New DataTable
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = proName
                .Connection = sqlcon
                .CommandTimeout = 0
                .CommandType = CommandType.StoredProcedure
                For p = 0 To parameter.Count - 1
                    sqlcmd.Parameters.AddWithValue("@" & parameter(p), paraValue(p))
                    sqlcmd.Parameters("@" & parameter(p)).Direction = ParameterDirection.Input
                Next
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqldataadp = New SqlDataAdapter(sqlcmd)
            sqldataadp.Fill(dt)
            storeProcedureDataTable = dt
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqldataadp.Dispose()
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same as the function form, but rows are added to the caller's DataTable, so existing rows
    ''' and columns are kept.
    ''' </summary>
    Public Sub storeProcedureDataTable(ByVal proName As String, ByRef datatable As DataTable, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, _
                                       Optional ByVal paramType As ArrayList = Nothing)
        Dim p As Integer
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = proName
                .Connection = sqlcon
                .CommandTimeout = 0
                .CommandType = CommandType.StoredProcedure
                For p = 0 To parameter.Count - 1
                    sqlcmd.Parameters.AddWithValue("@" & parameter(p), paraValue(p))
                    sqlcmd.Parameters("@" & parameter(p)).Direction = ParameterDirection.Input
                Next
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqldataadp = New SqlDataAdapter(sqlcmd)
            sqldataadp.Fill(datatable)
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqldataadp.Dispose()
            sqlcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a new DataTable from SQL text. Only the first result set is loaded into it.
    ''' </summary>
    Public Function cmdDataTable(ByVal cmdText As String) As DataTable

        Dim dt As DataTable = New DataTable
        Try
            sqlcmd = New SqlCommand()
            With sqlcmd
                .CommandText = cmdText
                .Connection = sqlcon
                .CommandTimeout = 0
                If blnTran Then
                    .Transaction = sqltran
                End If
            End With
            sqldataadp = New SqlDataAdapter(sqlcmd)
            sqldataadp.Fill(dt)
            cmdDataTable = dt
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            sqldataadp.Dispose()
            sqlcmd.Dispose()
            dt.Dispose()
        End Try
    End Function

End Class
