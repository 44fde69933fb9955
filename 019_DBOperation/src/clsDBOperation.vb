' Wraps one Firebird connection and runs SQL text or stored procedures on it, returning scalars,
' open readers, DataSets or DataTables. The constructor opens the connection, and each query
' method builds a new command on it, attaching fbtran whenever blnTran is set. BeginTran sets that
' flag and CommitTran or RollbackTran clears it, so every call made between them runs inside one
' transaction. Query and transaction methods rethrow their errors, while opening and closing the
' connection only record or swallow them. Dispose commits any pending transaction, closes the
' connection and clears its pool.
Option Explicit On
Imports FirebirdSql.Data
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data
Public Class clsDBOperation
	' Firebird object
	Public fbCmd As FirebirdClient.FbCommand
	Private fbDataAdp As FirebirdClient.FbDataAdapter
	Public fbcon As FirebirdClient.FbConnection
	Private fbtran As FirebirdClient.FbTransaction
	''' <summary>
	''' Every query method reads blnTran directly to decide whether to attach fbtran; blnConOpen
	''' becomes True only after a successful open, and blnDBpwd is set when the server rejects the
	''' login.
	''' </summary>
	Public blnTran, blnConOpen, blnDBpwd As Boolean
	''' <summary>
	''' Starts False and no member here sets it, so every MsgBox branch stays silent.
	''' </summary>
	Private show_error As Boolean = False
	''' <summary>
	''' Holds the last error from OpenConnection, which does not rethrow it.
	''' </summary>
	Public firebirdException As Exception


	''' <summary>
	''' Opening failures do not escape the constructor; they are recorded in firebirdException,
	''' blnConOpen and blnDBpwd, so callers check those flags after construction.
	''' </summary>
	Sub New(ByVal conStr As String)
		Try
			fbcon = New FbConnection(conStr)
			OpenConnection()
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub

	''' <summary>
	''' Transaction value, if open is true, close is false
	''' </summary>
	''' <value>True/False</value>
	Private Property tranValue() As Boolean
		Get
			Return blnTran
		End Get
		Set(ByVal value As Boolean)
			blnTran = value
		End Set
	End Property
	''' <summary>
	''' 取得第一筆的值
	''' </summary>
	''' <param name="cmdText">欲下的SQL語法</param>
	''' <param name="blnNOTNULL">是否count值為-1表示沒有資料</param>
	Function cmdExecuteScalar(ByVal cmdText As String, Optional ByVal blnNOTNULL As Boolean = False) As Object
		Dim cmdScalar As FirebirdClient.FbCommand
		Try
			cmdScalar = New FbCommand
			With cmdScalar
				.CommandText = cmdText
				.Connection = fbcon
				If blnTran Then
					.Transaction = fbtran
				End If
			End With
			' With blnNOTNULL the raw result is returned, DBNull included; otherwise an empty
			' result becomes -1, so a MAX query over an empty table, which yields DBNull, reaches
			' the caller as -1.
			If blnNOTNULL = True Then
				cmdExecuteScalar = cmdScalar.ExecuteScalar
			Else
				If cmdScalar.ExecuteScalar Is DBNull.Value OrElse cmdScalar.ExecuteScalar Is Nothing Then
					cmdExecuteScalar = -1
				Else
					cmdExecuteScalar = cmdScalar.ExecuteScalar
				End If
			End If
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			cmdScalar.Dispose()
		End Try
	End Function
	''' <summary>
	''' 取得dataReader物件,有些地方會用到，例如：填到報表中
	''' </summary>
	Function cmdExecuteReader(ByVal cmdText As String) As FirebirdClient.FbDataReader
		Try
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = cmdText
				.Connection = fbcon
				If blnTran Then .Transaction = fbtran
			End With
			' The reader is handed back open and the command is not disposed, so the caller must
			' close the reader when done.
			cmdExecuteReader = fbCmd.ExecuteReader
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString())
			End If
			Throw ex
		Finally
		End Try
	End Function
	''' <summary>
	''' 取得dataset物件
	''' </summary>
	''' <param name="cmdText">語法</param>
	Function cmdDataset(ByVal cmdText As String) As DataSet
		Dim ds As New DataSet
		Try
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = cmdText
				.Connection = fbcon
				If blnTran Then .Transaction = fbtran
			End With
			fbDataAdp = New FbDataAdapter(fbCmd)
			' Fill with no table name gives the ADO.NET default table name, so callers index the
			' result by position.
			fbDataAdp.Fill(ds)
			cmdDataset = ds
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbDataAdp.Dispose()
			fbCmd.Dispose()
			ds.Dispose()
		End Try
	End Function

	''' <summary>
	''' Used for editable results: the caller sets CommandText on fbCmd first, and gets back through
	''' the ByRef parameters the filled DataSet and an adapter that is deliberately not disposed, so
	''' it can later call Update on it.
	''' </summary>
	Public Function cmdDataset(ByRef fbCmd As FbCommand, ByRef dsTemp As DataSet, ByRef fbDataAdp As FbDataAdapter, ByVal tablename As String) As DataSet
		Dim fbCmdBder As FbCommandBuilder
		Try
			With fbCmd
				.Connection = fbcon
				If blnTran Then .Transaction = fbtran
			End With
			fbDataAdp = New FbDataAdapter(fbCmd)
			' The command builder attaches itself to the adapter and derives insert, update and
			' delete statements from the select text when Update is called.
			fbCmdBder = New FbCommandBuilder(fbDataAdp)
			' AddWithKey also loads the primary key, which the builder needs to target rows and
			' which lets a later Fill merge rows instead of duplicating them.
			fbDataAdp.MissingSchemaAction = MissingSchemaAction.AddWithKey
			fbDataAdp.Fill(dsTemp, tablename)
			Return dsTemp
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
		End Try

	End Function

	Sub cmdSchema(ByVal cmdText As String, ByRef dsTemp As DataSet, ByVal tablename As String)
		Try
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = cmdText
				.Connection = fbcon
				If blnTran Then .Transaction = fbtran
			End With
			fbDataAdp = New FbDataAdapter(fbCmd)
			' Adds only the table's columns and constraints under tablename; no rows are read.
			fbDataAdp.FillSchema(dsTemp, SchemaType.Source, tablename)
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbDataAdp.Dispose()
			fbCmd.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Fills the caller's DataSet in place; rows are added to what it already holds, and a Nothing
	''' Tablename uses the default table name.
	''' </summary>
	Sub cmdDataset(ByVal cmdText As String, ByRef dsTemp As DataSet, Optional ByVal Tablename As String = Nothing)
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
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbDataAdp.Dispose()
			fbCmd.Dispose()
		End Try
	End Sub

	Sub cmdExecuteNonQuery(ByVal cmdTExt As String, Optional ByVal arrayParam As ArrayList = Nothing, Optional ByVal arrayValue As ArrayList = Nothing)
		Try
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = cmdTExt
				.Connection = fbcon
				If blnTran Then .Transaction = fbtran
			End With
			' Names and values are paired by index and each name gets an "@" prefix, so names
			' {"ID"} with values {5} bind @ID = 5; arrayValue needs at least as many entries as
			' arrayParam.
			If arrayParam IsNot Nothing Then  '為線上系統重要功能
				Dim x As Integer
				For x = 0 To arrayParam.Count - 1
					fbCmd.Parameters.Add("@" & arrayParam(x), arrayValue(x))
				Next
			End If
			fbCmd.ExecuteNonQuery()
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbCmd.Dispose()
		End Try
	End Sub

	Function storeProcedureReader(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList) As FirebirdClient.FbDataReader
		Try
			Dim x As Integer
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = proName
				.Connection = fbcon
				' Unlike cmdExecuteNonQuery, the parameter lists here are required, because the
				' loop reads parameter.Count without a Nothing check.
				.CommandType = CommandType.StoredProcedure
				For x = 0 To parameter.Count - 1
					.Parameters.Add("@" & parameter(x), paraValue(x))
				Next
				If blnTran Then
					.Transaction = fbtran
				End If
			End With
			storeProcedureReader = fbCmd.ExecuteReader()
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
		End Try
	End Function

	Sub storeProcedureNonQuery(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList)
		Try
			Dim x As Integer
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = proName
				.Connection = fbcon
				.CommandType = CommandType.StoredProcedure
				For x = 0 To parameter.Count - 1
					.Parameters.Add("@" & parameter(x), paraValue(x))
				Next
				If blnTran Then
					.Transaction = fbtran
				End If
			End With
			fbCmd.ExecuteNonQuery()
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbCmd.Dispose()
		End Try
	End Sub

	Function storeProcedureDataset(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, Optional ByVal Tablename As String = Nothing) As DataSet
		Dim ds As New DataSet
		Try
			Dim x As Integer
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = proName
				.Connection = fbcon
				.CommandType = CommandType.StoredProcedure
				For x = 0 To parameter.Count - 1
					.Parameters.Add("@" & parameter(x), paraValue(x))
				Next
				If blnTran Then
					.Transaction = fbtran
				End If
			End With
			fbDataAdp = New FbDataAdapter(fbCmd)
			If Tablename Is Nothing Then
				fbDataAdp.Fill(ds)
			Else
				fbDataAdp.Fill(ds, Tablename)
			End If
			storeProcedureDataset = ds
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbDataAdp.Dispose()
			fbCmd.Dispose()
		End Try
	End Function

	''' <summary>
	''' Fills the caller's DataSet and returns that same instance, so both references point to one
	''' object.
	''' </summary>
	Function storeProcedureDataset(ByVal proName As String, ByRef dataset As DataSet, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, Optional ByVal Tablename As String = Nothing) As DataSet
		Try
			Dim x As Integer
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = proName
				.Connection = fbcon
				.CommandType = CommandType.StoredProcedure
				For x = 0 To parameter.Count - 1
					.Parameters.Add("@" & parameter(x), paraValue(x))
				Next
				If blnTran Then
					.Transaction = fbtran
				End If
			End With
			fbDataAdp = New FbDataAdapter(fbCmd)
			If Tablename Is Nothing Then
				fbDataAdp.Fill(dataset)
			Else
				fbDataAdp.Fill(dataset, Tablename)
			End If
			storeProcedureDataset = dataset
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbDataAdp.Dispose()
			fbCmd.Dispose()
		End Try
	End Function
	''' <summary>
	''' 開始控制交易
	''' </summary>
	Sub BeginTran()
		Try
			' If this fails, the error is rethrown and blnTran keeps its previous value.
			fbtran = fbcon.BeginTransaction()
			' Commands created after this point see blnTran and join fbtran.
			tranValue = True
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' 結束控制交易
	''' </summary>
	Sub CommitTran()
		Try
			fbtran.Commit()
		Catch ex As Exception
			' A failed commit is rolled back here and rethrown, so the caller learns that
			' the commit failed.
			fbtran.Rollback()
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			' Runs whether or not the commit succeeded, so after CommitTran later commands always
			' run outside a transaction.
			tranValue = False
			fbtran.Dispose()
		End Try
	End Sub
	''' <summary>
	''' 回復交易，交易結束
	''' </summary>
	Sub RollbackTran()
		Try
			fbtran.Rollback()
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			tranValue = False
			' As in CommitTran, the flag is cleared and the transaction released even when
			' Rollback throws.
			fbtran.Dispose()
		End Try
	End Sub
	''' <summary>
	''' 開啟連線
	''' </summary>
	Sub OpenConnection()
		Try
			' An already open connection is left alone, so repeated calls do not reopen it.
			If fbcon.State = ConnectionState.Closed OrElse fbcon.State = ConnectionState.Connecting Then
				fbcon.Open()
				blnConOpen = True
			End If
		Catch ex As Exception
			firebirdException = ex
			' The login error is recognized only by this exact message text; any other error
			' clears blnConOpen, while this one leaves blnConOpen as it was and sets blnDBpwd.
			If ex.Message = "Your user name and password are not defined. Ask your database administrator to set up a Firebird login." Then
				blnDBpwd = True
			Else
				blnConOpen = False
			End If
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub
	''' <summary>
	''' 關閉連線
	''' </summary>
	Sub closeConnection()
		Try
			' Only an open connection is closed, and errors are swallowed, so this can be called
			' at any time.
			If fbcon.State = ConnectionState.Open Then fbcon.Close()

		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub

	''' <summary>
	''' 清空連線
	''' </summary>
	Sub MemoryRefresh()
		Try
			closeConnection()
			' Only the flag is cleared; fbtran is neither committed, rolled back nor disposed
			' here.
			tranValue = False
			OpenConnection()
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub
	''' <summary>
	''' 資源回收
	''' </summary>
	Sub Dispose()
		Try

			' A transaction still pending at this point is committed, not rolled back.
			If tranValue Then
				Try
					CommitTran()
				Catch
					' CommitTran has shown the error; the connection is still closed below.
				End Try
				tranValue = False
			End If
			' After closing, ClearPool drops the pooled physical connections for this connection,
			' so the next open starts a fresh one.
			closeConnection()
			'Firebird
			FbConnection.ClearPool(fbcon)
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub
	''' <summary>
	''' 取得dataTable物件
	''' </summary>
	Function storeProcedureDataTable(ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList) As DataTable
		Dim dt As New DataTable
		Try
			Dim x As Integer
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = proName
				.Connection = fbcon
				.CommandType = CommandType.StoredProcedure
				For x = 0 To parameter.Count - 1
					.Parameters.Add("@" & parameter(x), paraValue(x))
				Next
				If blnTran Then
					.Transaction = fbtran
				End If
			End With
			fbDataAdp = New FbDataAdapter(fbCmd)
			' Stored procedure rows go into a new DataTable, using the same "@"-prefixed parameter
			' pairing as the other procedure methods.
			fbDataAdp.Fill(dt)
			storeProcedureDataTable = dt
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbDataAdp.Dispose()
			fbCmd.Dispose()
		End Try
	End Function
	''' <summary>
	''' 程序傳入預存程序名字及datatalbe
	''' </summary>
	Sub storeProcedureDataTable(ByVal proName As String, ByRef datatable As DataTable, ByVal parameter As ArrayList, ByVal paraValue As ArrayList)
		Try
			Dim x As Integer
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = proName
				.Connection = fbcon
				.CommandType = CommandType.StoredProcedure
				For x = 0 To parameter.Count - 1
					.Parameters.Add("@" & parameter(x), paraValue(x))
				Next
				If blnTran Then
					.Transaction = fbtran
				End If
			End With
			fbDataAdp = New FbDataAdapter(fbCmd)
			' Rows are added to whatever the caller's table already holds.
			fbDataAdp.Fill(datatable)
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbDataAdp.Dispose()
			fbCmd.Dispose()
		End Try
	End Sub
	''' <summary>
	''' 取得dataTable物件
	''' </summary>
	Function cmdDataTable(ByVal cmdText As String) As DataTable
		' Same flow as cmdDataset, but the result rows go into a single DataTable instead of a
		' DataSet.
		Dim dt As New DataTable
		Try
			fbCmd = New FbCommand
			With fbCmd
				.CommandText = cmdText
				.Connection = fbcon
				If blnTran Then .Transaction = fbtran
			End With
			fbDataAdp = New FbDataAdapter(fbCmd)
			fbDataAdp.Fill(dt)
			cmdDataTable = dt
		Catch ex As Exception
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Throw ex
		Finally
			fbDataAdp.Dispose()
			fbCmd.Dispose()
			dt.Dispose()
		End Try
	End Function
End Class
