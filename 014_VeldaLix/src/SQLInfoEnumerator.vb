Imports System.Data.Sql
Imports System.Data.SqlClient

Namespace SQLINSTANCES

    ' Lists the SQL Server instances on the network (frmSQLInstancesOnNetwork) and the databases of
    ' one instance (frmDBChange): a table with the name in its first column.
    Public Class SQLInfoEnumerator
        ''' <summary>
        ''' These are used only by EnumerateSQLServersDatabases, which logs in with SQL Server
        ''' authentication built from all three.
        ''' </summary>
        Public Property SQLServer As String = ""
        Public Property Username As String = ""
        Public Property Password As String = ""

        ''' <summary>
        ''' Builds one "Server\Instance" name per data source. For example, server "DB01" with
        ''' instance "SQLEXPRESS" gives "DB01\SQLEXPRESS". A default instance, whose InstanceName is
        ''' null or empty, gives just "DB01".
        ''' </summary>
        Public Function EnumerateSQLServers() As DataTable
            Dim result As New DataTable
            result.Columns.Add("Instance", GetType(String))
            For Each row As DataRow In SqlDataSourceEnumerator.Instance.GetDataSources().Rows
                Dim name As String = row("ServerName").ToString
                If Not IsDBNull(row("InstanceName")) AndAlso row("InstanceName").ToString <> "" Then
                    name &= "\" & row("InstanceName").ToString
                End If
                result.Rows.Add(name)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Opens the connection from SQLServer, Username and Password, and fills a one-column table
        ''' named "Database", sorted by name. A failed login or unreachable server throws to the
        ''' caller.
        ''' </summary>
        Public Function EnumerateSQLServersDatabases() As DataTable
            Dim result As New DataTable
            Dim csb As New SqlConnectionStringBuilder()
            csb.DataSource = SQLServer
            csb.UserID = Username
            csb.Password = Password
            Using conn As New SqlConnection(csb.ConnectionString)
                conn.Open()
                Using da As New SqlDataAdapter("SELECT name AS [Database] FROM sys.databases ORDER BY name", conn)
                    da.Fill(result)
                End Using
            End Using
            Return result
        End Function
    End Class

End Namespace
