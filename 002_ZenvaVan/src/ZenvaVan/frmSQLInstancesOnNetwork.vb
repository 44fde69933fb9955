' Lists the SQL Server instances found by an enumerator in a grid while a wait dialog is shown,
' then closes with an OK result when the user presses OK or double-clicks a data row.
Imports GalbeRio.ModMain
Imports DevExpress.Utils
Namespace ZenvaVan
Public Class frmSQLInstancesOnNetwork
    Dim objsqlInstance As SQLINSTANCES.SQLInfoEnumerator
    Dim connWait As WaitDialogForm
    Private Sub frmSQLInstancesOnNetwork_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' The wait dialog is shown before the enumeration, which can take a while, and the
            ' Finally block disposes it whether or not enumeration succeeds.
            connWait = New WaitDialogForm("", "collecting instances...", New Size(200, 50), Me)
            connWait.Show()
            objsqlInstance = New SQLINSTANCES.SQLInfoEnumerator()
            gdinstances.DataSource = objsqlInstance.EnumerateSQLServers()
            ' This assumes the enumerator's result gives the grid at least one column.
            gvinstances.Columns(0).Caption = "SQL Instances"
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            connWait.Dispose()
        End Try
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub gvinstances_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gvinstances.DoubleClick
        ' A negative handle means no data row is focused, so a double-click with no row selected
        ' leaves the dialog open.
        If gvinstances.FocusedRowHandle >= 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
End Namespace
