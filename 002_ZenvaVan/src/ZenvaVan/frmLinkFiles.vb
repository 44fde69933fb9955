' Lists the files whose container row links to a given file ID, showing each with a location path
' built from its own path. The constructor stores the ID and display name, and the Load handler
' reads them. Load then queries the container table, adds a computed path column and binds the
' result to the grid.
#Region "Namespace"
Imports System.Data.SqlClient
Imports GalbeRio
#End Region
Namespace ZenvaVan
Public Class frmLinkFiles

    Dim strFileID As String
    Dim strFileName As String

    ''' <summary>
    ''' The fields are set before InitializeComponent so they hold values before Load runs.
    ''' </summary>
    Public Sub New(ByVal strObjID As String, ByVal strObjName As String)
        strFileID = strObjID
        strFileName = strObjName
        InitializeComponent()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmLinkFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim ds As New DataSet
            LoadApplicationIcon(Me)
            Me.Text = GalbeRio.ModMain.strDVTitleClient & " - " & "Link To"
            lblFilename.Text = strFileName
            txtFileName.Text = strFileName
            ' Single quotes in the ID are doubled so the value stays inside the SQL string
            ' literal.
            objDB.cmdDataset("Select FileName,FileID from container where LinkTo ='" & Replace(strFileID, "'", "''") & "'", ds, Nothing)
            Dim dc As New DataColumn
            dc.DataType = System.Type.GetType("System.String")
            dc.ColumnName = "Location Path"
            ds.Tables(0).Columns.Add(dc)

            ' With no linked rows the loop never runs and the grid shows only headers.
            For cnt As Short = 0 To ds.Tables(0).Rows.Count - 1
                Dim newPathID As String = GetPath(CStr(ds.Tables(0).Rows(cnt).Item("FileID")), "N")
                Dim arrPath As String() = newPathID.Split(New [Char]() {">"c})
                ' Keeps the text between the first and second '>', e.g. "A>B>C" gives
                ' "Melranex\B".
                ds.Tables(0).Rows(cnt).Item("Location Path") = "Melranex\" & arrPath(1)
            Next

            gdLinkTo.DataSource = ds.Tables(0)
            ' Grid columns follow the query order plus the added column: 0 is FileName, 1 is
            ' FileID (hidden here), 2 is Location Path.
            gvLinkTo.Columns(0).Width = 50
            gvLinkTo.Columns(0).Caption = "File Name"
            gvLinkTo.Columns(1).VisibleIndex = -1

        Catch ex As Exception
            ' Any failure is logged and the form still opens; the message box appears only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
