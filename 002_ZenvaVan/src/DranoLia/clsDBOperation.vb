' Runs SQL text and Firebird stored procedures over a single FbConnection that the constructor
' opens, and hands results back as scalars, readers, DataSets or DataTables. Each command method
' builds an FbCommand on that connection and, while blnTran is True, enlists it in the transaction
' started by BeginTran. The expected order is therefore BeginTran, any number of commands, then
' CommitTran or RollbackTran. Most methods keep their command and adapter in the shared fbCmd and
' fbDataAdp fields, so overlapping calls on one instance replace each other's objects. Dispose
' commits a pending transaction before it closes the connection.
Imports FirebirdSql.Data.FirebirdClient
Namespace DranoLia
''' <summary>
''' Wraps one Firebird connection per instance. Query methods, BeginTran and CommitTran log an error,
''' show it when Show_Error is set, and rethrow it, while RollbackTran and the connection methods log
''' and show without rethrowing.
''' </summary>
Public Class clsDBOperation
    ''' <summary>
    ''' Holds the command of the most recent call and is replaced by most methods; cmdExecuteScalar
    ''' declares its own local of the same name and leaves this field alone.
    ''' </summary>
    Public fbCmd As FbCommand
    Private fbDataAdp As FbDataAdapter
    ''' <summary>
    ''' Created once per instance and used only for the check_new_task_and_notes procedure, so its
    ''' parameter list is cleared before each reuse.
    ''' </summary>
    Dim fbcmd1 As New FbCommand
    Public fbcon As FbConnection
    Private fbtran As FbTransaction
    ''' <summary>
    ''' Every command method reads this flag to decide whether to attach fbtran. Because it is
    ''' public, outside code can change it without a matching BeginTran or CommitTran.
    ''' </summary>
    Public blnTran As Boolean
    ''' <summary>
    ''' Set to True by a successful open and set to False by a failed one, except when the failure
    ''' is the missing-login error.
    ''' </summary>
    Public blnConOpen As Boolean
    ''' <summary>
    ''' Set to True only when the open fails with the missing-login message. Nothing in this class
    ''' resets it.
    ''' </summary>
    Public blnDBpwd As Boolean
    ''' <summary>
    ''' Keeps the last exception from OpenConnection, because that method does not rethrow.
    ''' </summary>
    Public firebirdException As Exception
    ''' <summary>
    ''' Private wrapper over blnTran, used by the transaction and connection methods.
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
    ''' The constructor never throws on a failed open, so callers learn of a failure through
    ''' blnConOpen, blnDBpwd or firebirdException.
    ''' </summary>
    Sub New(ByVal conStr As String)
        fbcon = New FbConnection(conStr)
        OpenConnection()
    End Sub
    ''' <summary>
    ''' When blnNOTNULL is False, a NULL or missing result becomes -1. For example, MAX over an
    ''' empty table yields DBNull and the method returns -1, which a caller cannot tell apart from a
    ''' real -1. When blnNOTNULL is True, the raw value comes back, which may be DBNull.Value or
    ''' Nothing.
    ''' </summary>
    Public Function cmdExecuteScalar(ByVal cmdText As String, Optional ByVal blnNOTNULL As Boolean = False) As Object
        Dim fbCmd As FbCommand
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = cmdText
                .Connection = fbcon
                If blnTran Then .Transaction = fbtran
            End With
            If blnNOTNULL Then
                Return fbCmd.ExecuteScalar
            Else
                If fbCmd.ExecuteScalar Is DBNull.Value OrElse fbCmd.ExecuteScalar Is Nothing Then
                    Return -1
                Else
                    Return fbCmd.ExecuteScalar
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbCmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The command is not disposed here because the returned reader still depends on it. The caller
    ''' owns the reader and closes it.
    ''' </summary>
    Public Function cmdExecuteReader(ByVal cmdText As String) As FbDataReader
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = cmdText
                .Connection = fbcon
                If blnTran Then .Transaction = fbtran
            End With
            Return fbCmd.ExecuteReader
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Runs a query and returns its rows in a new DataSet. With no table name given, the adapter
    ''' names the filled table "Table".
    ''' </summary>
    Public Function cmdDataset(ByVal cmdText As String) As DataSet
        Dim dsTemp As New DataSet
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = cmdText
                .Connection = fbcon
                If blnTran Then .Transaction = fbtran
            End With
            fbDataAdp = New FbDataAdapter(fbCmd)
            fbDataAdp.Fill(dsTemp)
            Return dsTemp
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbDataAdp.Dispose()
            fbCmd.Dispose()
            dsTemp.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The caller supplies a command that already holds its CommandText; only the connection and
    ''' transaction are set here. The adapter goes back through the ByRef argument and is not
    ''' disposed, so the caller can later call Update on the same DataSet.
    ''' </summary>
    Public Function cmdDataset(ByRef fbCmd As FbCommand, ByRef dsTemp As DataSet, ByRef fbDataAdp As FbDataAdapter, ByVal tablename As String) As DataSet
        Try
            With fbCmd
                .Connection = fbcon
                If blnTran Then .Transaction = fbtran
            End With
            fbDataAdp = New FbDataAdapter(fbCmd)
            ' The builder attaches to the adapter so the adapter can generate INSERT, UPDATE and
            ' DELETE commands from the SELECT when Update is called.
            Dim builder As New FbCommandBuilder(fbDataAdp)
            ' AddWithKey loads primary key information along with the rows. Generated updates need
            ' that key to locate changed rows.
            fbDataAdp.MissingSchemaAction = MissingSchemaAction.AddWithKey
            fbDataAdp.Fill(dsTemp, tablename)
            Return dsTemp
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally

        End Try
    End Function
    ''' <summary>
    ''' FillSchema with SchemaType.Source adds the table's columns and constraints to dsTemp under
    ''' tablename, without any rows.
    ''' </summary>
    Public Sub cmdSchema(ByVal cmdText As String, ByRef dsTemp As DataSet, ByVal tablename As String)
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = cmdText
                .Connection = fbcon
                If blnTran Then .Transaction = fbtran
            End With
            fbDataAdp = New FbDataAdapter(fbCmd)
            fbDataAdp.FillSchema(dsTemp, SchemaType.Source, tablename)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbDataAdp.Dispose()
            fbCmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's DataSet in place. Existing tables are kept, and rows from repeated fills
    ''' are merged into the named table.
    ''' </summary>
    Public Sub cmdDataset(ByVal cmdText As String, ByRef dsTemp As DataSet, Optional ByVal Tablename As String = Nothing)
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = cmdText
                .Connection = fbcon
                If blnTran Then .Transaction = fbtran
            End With
            fbDataAdp = New FbDataAdapter(fbCmd)
            If Tablename Is Nothing Then
                fbDataAdp.Fill(dsTemp)
            Else
                fbDataAdp.Fill(dsTemp, Tablename)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbDataAdp.Dispose()
            fbCmd.Dispose()
        End Try
    End Sub
    Public Sub cmdExecuteNonQuery(ByVal cmdTExt As String, Optional ByVal arrayParam As ArrayList = Nothing, Optional ByVal arrayValue As ArrayList = Nothing)
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = cmdTExt
                .Connection = fbcon
                If blnTran Then .Transaction = fbtran
            End With
            ' When no names are passed, arrayValue is ignored and the SQL runs without parameters.
            If arrayParam IsNot Nothing Then
                For i As Integer = 0 To arrayParam.Count - 1
                    fbCmd.Parameters.Add("@" & arrayParam(i), arrayValue(i))
                Next
            End If
            fbCmd.ExecuteNonQuery()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            ' The Nothing check avoids a second exception inside Finally when the command was
            ' never created.
            If fbCmd IsNot Nothing Then fbCmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Parameters pair by index exactly as in cmdExecuteNonQuery. The returned reader keeps its
    ''' command undisposed, so the caller must close the reader.
    ''' </summary>
    Public Function storeProcedureReader(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList) As FbDataReader
        Try
            ' Only this procedure name goes through the reused fbcmd1. Every other name gets a
            ' fresh command stored in fbCmd.
            If proName <> "check_new_task_and_notes" Then
                fbCmd = New FbCommand
                With fbCmd
                    .CommandText = proName
                    .Connection = fbcon
                    .CommandType = CommandType.StoredProcedure
                    For i As Integer = 0 To parameter.Count - 1
                        .Parameters.Add("@" & parameter(i), paraValue.Item(i))
                    Next
                    If blnTran Then .Transaction = fbtran
                End With
                Return fbCmd.ExecuteReader
            Else
                With fbcmd1
                    .CommandText = proName
                    .Connection = fbcon
                    .CommandType = CommandType.StoredProcedure
                    ' Without the clear, parameters from the previous call to this procedure would
                    ' stay on fbcmd1 and be sent again.
                    .Parameters.Clear()
                    For i As Integer = 0 To parameter.Count - 1
                        .Parameters.Add("@" & parameter(i), paraValue.Item(i))
                    Next
                    If blnTran Then .Transaction = fbtran
                End With
                Return fbcmd1.ExecuteReader
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Runs a procedure for its side effects and disposes the command afterwards. Inside a
    ''' transaction, the changes only become permanent at CommitTran.
    ''' </summary>
    Public Sub storeProcedureNonQuery(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList)
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = proName
                .Connection = fbcon
                .CommandType = CommandType.StoredProcedure
                For i As Integer = 0 To parameter.Count - 1
                    .Parameters.Add("@" & parameter(i), paraValue.Item(i))
                Next
                If blnTran Then .Transaction = fbtran
            End With

            fbCmd.ExecuteNonQuery()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbCmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns a new DataSet filled from the procedure's result set, named "Table" unless Tablename
    ''' is given.
    ''' </summary>
    Public Function storeProcedureDataset(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, Optional ByVal Tablename As String = Nothing) As DataSet
        Dim dsTemp As New DataSet
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = proName
                .Connection = fbcon
                .CommandType = CommandType.StoredProcedure
                For i As Integer = 0 To parameter.Count - 1
                    .Parameters.Add("@" & parameter(i), paraValue.Item(i))
                Next
                If blnTran Then .Transaction = fbtran
            End With

            fbDataAdp = New FbDataAdapter(fbCmd)
            If Tablename Is Nothing Then
                fbDataAdp.Fill(dsTemp)
            Else
                fbDataAdp.Fill(dsTemp, Tablename)
            End If
            Return dsTemp
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbDataAdp.Dispose()
            fbCmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The rows arrive through the caller's dataset argument, which may already hold other tables.
    ''' </summary>
    Public Function storeProcedureDataset(ByVal proName As String, ByRef dataset As DataSet, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, Optional ByVal Tablename As String = Nothing) As DataSet
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = proName
                .Connection = fbcon
                .CommandType = CommandType.StoredProcedure
                For i As Integer = 0 To parameter.Count - 1
                    .Parameters.Add("@" & parameter(i), paraValue.Item(i))
                Next
                If blnTran Then .Transaction = fbtran
            End With
            fbDataAdp = New FbDataAdapter(fbCmd)
            If Tablename Is Nothing Then
                fbDataAdp.Fill(dataset)
            Else
                fbDataAdp.Fill(dataset, Tablename)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbDataAdp.Dispose()
            fbCmd.Dispose()
        End Try
    End Function
    Public Sub BeginTran()
        Try
            ' If this fails, blnTran stays as it was and the error is rethrown to the caller.
            fbtran = fbcon.BeginTransaction()
            tranValue = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        End Try
    End Sub
    Public Sub CommitTran()
        Try
            ' A failed commit is rolled back, logged and rethrown to the caller.
            fbtran.Commit()
            tranValue = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            tranValue = False
            fbtran.Rollback()
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            ' The transaction object is disposed whether the commit succeeds or fails, so a new
            ' BeginTran is needed before further transactional work.
            fbtran.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike CommitTran, this method does not rethrow a rollback failure. The flag is cleared in
    ''' Finally so later commands stop enlisting in the old transaction.
    ''' </summary>
    Public Sub RollbackTran()
        Try
            fbtran.Rollback()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            tranValue = False
            fbtran.Dispose()
        End Try
    End Sub
    Public Sub OpenConnection()
        Try
            ' A connection that is already open is left alone, so repeated calls are harmless.
            If fbcon.State = ConnectionState.Closed OrElse fbcon.State = ConnectionState.Connecting Then
                fbcon.Open()
                blnConOpen = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            firebirdException = ex
            ' The failure is recognised by comparing the exact message text. Any other wording,
            ' including other languages, falls to the Else branch.
            If ex.Message = "Your user name and password are not defined. Ask your database administrator to set up a Firebird login." Then
                blnDBpwd = True
            Else
                blnConOpen = False
            End If
            If Show_Error Then MsgBox(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Closes only an open connection; errors are logged and shown but not rethrown.
    ''' </summary>
    Public Sub closeConnection()
        Try
            If fbcon.State = ConnectionState.Open Then fbcon.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Closes and reopens the connection. The flag is cleared without a rollback or dispose of
    ''' fbtran, so commands that follow run outside any transaction.
    ''' </summary>
    Public Sub MemoryRefresh()
        Try

            closeConnection()
            tranValue = False
            OpenConnection()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Commits any pending transaction rather than rolling it back, then closes the connection. If
    ''' the commit throws, the Catch still closes the connection and the error is not passed on. The
    ''' class does not implement IDisposable, so a Using block cannot call this method.
    ''' </summary>
    Public Sub Dispose()
        Try
            If tranValue = True Then
                CommitTran()
                tranValue = False
            End If
            closeConnection()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            closeConnection()
        End Try

    End Sub
    ''' <summary>
    ''' Fills a new DataTable directly from the procedure's first result set, with the same
    ''' index-paired parameters as the other procedure methods.
    ''' </summary>
    Public Function storeProcedureDataTable(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList) As DataTable
        Dim dtTemp As New DataTable
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = proName
                .Connection = fbcon
                .CommandType = CommandType.StoredProcedure
                For i As Integer = 0 To parameter.Count - 1
                    .Parameters.Add("@" & parameter(i), paraValue.Item(i))
                Next
                If blnTran Then .Transaction = fbtran
            End With

            fbDataAdp = New FbDataAdapter(fbCmd)
            fbDataAdp.Fill(dtTemp)

            Return dtTemp
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbDataAdp.Dispose()
            fbCmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Fills the caller's DataTable in place, adding the result rows to any rows it already holds.
    ''' </summary>
    Public Sub storeProcedureDataTable(ByVal proName As String, ByRef datatable As DataTable, ByVal parameter As ArrayList, ByVal paraValue As ArrayList)
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = proName
                .Connection = fbcon
                .CommandType = CommandType.StoredProcedure
                For i As Integer = 0 To parameter.Count - 1
                    .Parameters.Add("@" & parameter(i), paraValue.Item(i))
                Next
                If blnTran Then .Transaction = fbtran
            End With
            fbDataAdp = New FbDataAdapter(fbCmd)
            fbDataAdp.Fill(datatable)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbDataAdp.Dispose()
            fbCmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same path as the string overload of cmdDataset, but fills one DataTable. Errors here are
    ''' only shown and rethrown; this method does not write them to the log.
    ''' </summary>
    Public Function cmdDataTable(ByVal cmdText As String) As DataTable
        Dim dsTemp As New DataTable
        Try
            fbCmd = New FbCommand
            With fbCmd
                .CommandText = cmdText
                .Connection = fbcon
                If blnTran Then .Transaction = fbtran
            End With
            fbDataAdp = New FbDataAdapter(fbCmd)
            fbDataAdp.Fill(dsTemp)
            Return dsTemp
        Catch ex As Exception
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            fbDataAdp.Dispose()
            fbCmd.Dispose()
            dsTemp.Dispose()
        End Try
    End Function
End Class
End Namespace
