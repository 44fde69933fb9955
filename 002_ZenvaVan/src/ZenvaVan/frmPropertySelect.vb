' Shows the rows of the PROPERTIES table in a tree list, optionally narrowed by a clause the
' caller puts in strQuery before the form loads. On OK, every unchecked row is removed from the
' shared dsProp, so callers that see DialogResult.OK can read the chosen properties from it.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports GalbeRio


Namespace ZenvaVan
Public Class frmPropertySelect : Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shared so callers can read the selection after the form closes; each load replaces it.
    ''' </summary>
    Public Shared dsProp As DataSet
    ''' <summary>
    ''' Inserted verbatim between the table name and ORDER BY, so it must be a whole clause such as
    ''' a WHERE.
    ''' </summary>
    Public strQuery As String

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmPropertySelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            dsProp = New DataSet
            If strQuery = "" Then
                dsProp = objDB.cmdDataset("select PROPERTYID,PROPERTYNAME ,DATATYPE from PROPERTIES ORDER BY PROPERTYNAME")
            Else
                dsProp = objDB.cmdDataset("select PROPERTYID,PROPERTYNAME ,DATATYPE from PROPERTIES " & strQuery & " ORDER BY PROPERTYNAME")
            End If
            trvProperty.ParentFieldName = dsProp.Tables(0).Columns(0).ColumnName
            trvProperty.DataSource = dsProp.Tables(0)
            Dim relPrimarykey(1) As DataColumn

            relPrimarykey(0) = dsProp.Tables(0).Columns(0)

            ' The key on PROPERTYID lets btnOk_Click find rows with Rows.Find.
            dsProp.Tables(0).PrimaryKey = relPrimarykey
            trvProperty.Columns.Item("PROPERTYNAME").Caption = "Index Name"
            trvProperty.Columns.Item("DATATYPE").Visible = False

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Dim arr As New ArrayList
            Dim i As Integer
            ' Only top-level nodes are scanned.
            For i = 0 To trvProperty.Nodes.Count - 1
                If trvProperty.Nodes(i).Checked = False Then
                    arr.Add(trvProperty.Nodes(i).Item("PROPERTYID"))
                End If
            Next

            Dim row As DataRow
            Dim j As Integer
            ' IDs are gathered first and deleted afterwards, so the tree is not changed while it
            ' is being walked.
            For j = 0 To arr.Count - 1
                row = dsProp.Tables(0).NewRow
                row = dsProp.Tables(0).Rows.Find(arr.Item(j))
                row.Delete()

            Next
            ' This drops the deleted rows for good; for example, 5 rows with 2 checked leaves 2.
            dsProp.Tables(0).AcceptChanges()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
