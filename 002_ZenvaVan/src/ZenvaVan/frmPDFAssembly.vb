' Shows a document-assembly dialog in which the DvAssembly control works over an in-memory DataSet
' of documents (Master) and their pages (Child). On load, Setdvscan first tells the control which
' tables and columns to use, and LoadDocuments then creates the two empty tables and binds them.
' Setup errors are logged and shown only when show_error is set.
Imports DevExpress.XtraGrid
Imports GalbeRio
Namespace ZenvaVan
Public Class frmPDFAssembly
    Dim ds As New DataSet

    Dim dtMaster As New DataTable
    Dim dtChild As New DataTable
    ''' <summary>
    ''' Working folder under the user's temp path, passed to the control as its ScanDocFolderName.
    ''' </summary>
    Dim strAssemblyFolderName As String = System.IO.Path.GetTempPath() & "\Docsvault\Assembly\"

    Private Sub frmPDFAssembly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        ' Runs before LoadDocuments so the control knows its table and field names before Databind
        ' is called.
        Setdvscan()
        LoadDocuments()
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    ''' <summary>
    ''' Can run only once per form, because adding the same DataTable to a DataSet a second time
    ''' throws.
    ''' </summary>
    Private Sub LoadDocuments()

        createMasterTable()
        createChildTable()

        ds.Tables.Add(dtMaster)
        ds.Tables.Add(dtChild)

        DvAssembly.Databind(ds, True)
    End Sub
    Private Sub createMasterTable()
        Try
            dtMaster.Columns.Add("DocId", Type.GetType("System.Int32"))
            dtMaster.Columns.Add("DocName", Type.GetType("System.String"))
            dtMaster.Columns.Add("OrderId", Type.GetType("System.Double"))
            dtMaster.TableName = "Master"

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString())

            End If
        End Try

    End Sub
    Private Sub createChildTable()
        Try
            dtChild.Columns.Add("PageId", Type.GetType("System.Int32"))
            dtChild.Columns.Add("DocId", Type.GetType("System.Int32"))
            dtChild.Columns.Add("OrderId", Type.GetType("System.Double"))

            dtChild.Columns.Add("FileName", Type.GetType("System.String"))
            dtChild.Columns.Add("img", GetType(Byte()))
            dtChild.TableName = "Child"

            ' PageId is the Child key that Setdvscan names as ChildTablePKName.
            Dim pk(1) As DataColumn
            pk(0) = dtChild.Columns(0)
            dtChild.PrimaryKey = pk

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString())

            End If
        End Try

    End Sub

    Private Sub Setdvscan()
        Try
            DvAssembly.MasterTableName = "Master"
            DvAssembly.ChildTableName = "Child"
            DvAssembly.MasterTablePKName = "DocId"
            DvAssembly.ChildTablePKName = "PageId"
            DvAssembly.PageOrderFieldName = "OrderId"
            ' Both order settings can use OrderId because each table has its own OrderId column.
            DvAssembly.DocOrderFieldName = "OrderId"
            DvAssembly.DocFieldName = "DocName"
            DvAssembly.ImageFieldName = "img"
            DvAssembly.ScanDocFolderName = strAssemblyFolderName
            dvAssembly.MaxThumbnailSize = 200


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString())

            End If
        End Try
    End Sub
End Class
End Namespace
