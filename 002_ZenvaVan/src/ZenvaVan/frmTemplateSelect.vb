' Lets the user pick a row from a grid that lists either group templates or folder templates,
' depending on the flag passed to the constructor. Load queries the matching table into ds and
' binds it to the grid. OK looks up the focused row in ds and fills the public myRow array, which
' the caller reads after an OK result. Cancel closes without filling myRow, so it stays Nothing.
Imports System.Windows.Forms
Imports ZenvaVan.MainModule
Imports GalbeRio.ModMain
Namespace ZenvaVan
Public Class frmTemplateSelect
    ''' <summary>
    ''' The grid's data source is kept here so btnOk_Click can filter the same rows the user saw.
    ''' </summary>
    Dim ds As New DataSet
    Public myRow() As DataRow
    ''' <summary>
    ''' This is set only in the constructor, so it is fixed before Load runs.
    ''' </summary>
    Dim blnFolTemplate As Boolean
    Private Sub frmTemplateSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            If blnFolTemplate = False Then
                ' The column aliases become the grid captions, and btnOk_Click filters on the
                ' "[Group Name]" alias, so renaming it breaks that lookup.
                ds = objDB.cmdDataset("select GROUPNAME as [Group Name],GROUPDESC as [Group Description], CREATED as [Created Date],SETEMPID,PFTEMPID,ATTEMPID,USERID,TEMPGROUPID from grouptemplate")
                grdGroupTemplate.DataSource = ds.Tables(0)
                ' The ID columns stay in the table for callers reading myRow and are only hidden
                ' in the grid.
                gvGroupTemplate.Columns.Item("SETEMPID").Visible = False
                gvGroupTemplate.Columns.Item("PFTEMPID").Visible = False
                gvGroupTemplate.Columns.Item("ATTEMPID").Visible = False
                gvGroupTemplate.Columns.Item("USERID").Visible = False
            Else
                lblInfo.Text = "Select folder template"
                ds = objDB.cmdDataset("Select TEMPLATEID,TEMPLATENAME AS [Template Name],TEMPDESCRIPTION [Description] from FOLDERTEMPLATEMASTER order by TEMPLATENAME")
                grdGroupTemplate.DataSource = ds.Tables(0)
                gvGroupTemplate.Columns.Item("TEMPLATEID").Visible = False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If blnFolTemplate = False Then
                ' Single quotes are doubled so that a name such as O'Neil is still valid in the
                ' DataTable.Select expression. Every row with that group name is returned.
                myRow = ds.Tables(0).Select("[Group Name] = '" & gvGroupTemplate.GetRowCellValue(gvGroupTemplate.FocusedRowHandle, "Group Name").ToString.Replace("'", "''") & "'")
            Else
                myRow = ds.Tables(0).Select("TEMPLATEID = '" & gvGroupTemplate.GetRowCellValue(gvGroupTemplate.FocusedRowHandle, "TEMPLATEID").ToString.Replace("'", "''") & "'")

            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the argument is left out, the form lists group templates.
    ''' </summary>
    Sub New(Optional ByVal blnFolderTemplate As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        blnFolTemplate = blnFolderTemplate
    End Sub
End Class
End Namespace
