' Lists the files whose LinkTo field equals the ID passed to the constructor, adds a computed
' location path to each, and binds them to a grid. The constructor stores the ID and name before
' designer setup, so that Load can read them.
Imports DevExpress.XtraEditors
Namespace DranoLia
Public Class frmLinkFiles
    Dim strFileID, strFileName As String
    Public Sub New(ByVal strObjID As String, ByVal strObjName As String)
        MyBase.New()

        strFileID = strObjID
        strFileName = strObjName

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmLinkFiles_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dtsFiles As New DataSet
            Dim colPath As DataColumn
            Dim arrPath() As String
            Dim sh As Short
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Link To"
            lblFilename.Text = strFileName
            txtFileName.Text = strFileName
            ' Single quotes in the ID are doubled so that it stays inside the SQL string literal.
            objDB.cmdDataset("Select FileName,FileID from container where LinkTo ='" & Replace(strFileID, "'", "''") & "'", dtsFiles, Nothing)
            colPath = New DataColumn
            colPath.DataType = System.Type.GetType("System.String")
            colPath.ColumnName = "Location Path"
            dtsFiles.Tables(0).Columns.Add(colPath)
            For sh = 0 To dtsFiles.Tables(0).Rows.Count - 1
                arrPath = GetPath(dtsFiles.Tables(0).Rows(sh).Item("FileID"), "N").Split(">"c)
                ' Only the second '>'-separated segment is kept. A path without '>' makes
                ' arrPath(1) throw, and the Catch block logs that exception.
                dtsFiles.Tables(0).Rows(sh).Item("Location Path") = "Docsvault\" & arrPath(1)
            Next
            gdLinkTo.DataSource = dtsFiles.Tables(0)
            gvLinkTo.Columns(0).Width = 50
            gvLinkTo.Columns(0).Caption = "File Name"
            ' Columns follow the query order, so column 0 is FileName and column 1, FileID, is
            ' hidden.
            gvLinkTo.Columns(1).VisibleIndex = -1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
