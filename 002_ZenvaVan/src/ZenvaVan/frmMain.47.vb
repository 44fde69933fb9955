' Drives the filing panel of the main form whenever the user focuses a node in the filing-location
' tree. The root node disables filing and resets the profile, section, name and description
' inputs. Any other node enables filing, checks the user's new-file right, then loads sections and
' profile data for the node's path. Sections are loaded by GetSection_Batch, which binds them to
' lkpBatSection behind a blank first entry. Before filing, checkparameters matches the grid's
' selected rows against the FileDetails and Properties tables of ProfPropWF.dsFl_Prof, so that
' data set must already be built by createDSFl_prof.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Imports System.IO
Imports GalbeRio.ModMain
Imports System.Linq
Imports GdPicture
Imports DevExpress.XtraGrid
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region


#Region "Declarations & Functions "


#Region "Treeview Events "

    Private Sub trvFillingLoc_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvFillingLoc.FocusedNodeChanged

        Dim row As System.Data.DataRow
        Dim rowarr() As System.Data.DataRow
        Dim strpath As String = ""
        Dim arrFiles As New System.Collections.ArrayList
        Try
            ' When focus moves to no node, there is nothing to load or reset.
            If e.Node Is Nothing Then Exit Sub

            If e.Node.Item("Path") <> "" Then
                ' A path of "DV" or a first column of "Docsvault" marks the root. Filing is
                ' disabled there and every filing input is cleared so no stale section or name
                ' stays behind.
                If e.Node.Item("Path") = "DV" Or e.Node.Item(0) = "Docsvault" Then
                    btnFilling.Enabled = False




                    ProfPropWF.clear_lkpProfile()
                    ProfPropWF.clear_PropGrid()
                    lkpBatSection.Properties.DataSource = Nothing
                    lkpBatSection.Properties.Columns.Clear()
                    lkpBatSection.EditValue = ""
                    txtflnmwf.Text = ""
                    txtBatDesc.Text = ""
                    Exit Sub

                Else
                    btnFilling.Enabled = True


                    ' Example: a path of "A\B" gives strpath "A", while a path with no backslash
                    ' is kept whole. Below, strpath only serves as a non-empty test, and
                    ' GetSection_Batch still receives the full node path.
                    If e.Node.Item("Path").ToString.Contains("\") Then
                        strpath = System.IO.Path.GetDirectoryName(e.Node.Item("Path"))
                    Else
                        strpath = e.Node.Item("Path")
                    End If


                End If


            End If


            ' While blntrvfilling is set, only the enable and reset logic above runs and no
            ' profile data is loaded.
            If blntrvfilling Then Exit Sub
            If e.Node.Tag <> "DV" Then
                ' A node whose Tag is Nothing skips the rights check. Otherwise a missing NEWFILE
                ' right for its SEID and OWNERID shows message A49 and stops before any profile
                ' data is loaded.
                If Not e.Node.Tag Is Nothing Then


                    If Not FileFolderRight(e.Node.Item("SEID"), e.Node.Item("OWNERID"), RIGHT.NEWFILE, Nothing, Nothing) Then
                        Dim msg As String = Message("A49")
                        XtraMessageBox.Show(msg, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                End If
                ' The profile data set is built here, before the lookup and before the FileDetails
                ' query below reads it.
                ProfPropWF.createDSFl_prof()
                If strpath <> "" Then GetSection_Batch(e.Node.Item("Path"))
                If e.Node.Item(0) <> "Docsvault" Then
                    If Not e.Node.Item("Path") Is Nothing Then
                        ' The profile lookup is keyed by the last path segment without its
                        ' extension.
                        ProfPropWF.GetLookupData(System.IO.Path.GetFileNameWithoutExtension(e.Node.Item("Path")), False)
                        ProfPropWF.AllowEdit = True
                    End If
                    Dim rows As EnumerableRowCollection(Of DataRow) = From r In ProfPropWF.dsFl_Prof.Tables("FileDetails") Where r("FolderPath").ToString = e.Node.Item("Path") Select r

                    ' If several FileDetails rows share this folder path, the loop leaves the name
                    ' and description of the last one. With no match, the name falls back to the
                    ' file name in the focused grid row's Path, and the description is left blank.
                    If rows.Count > 0 Then
                        For Each r1 As DataRow In rows
                            txtflnmwf.Text = r1.Item("NAME").ToString
                            txtBatDesc.Text = r1.Item("DESC").ToString
                        Next

                    ElseIf gvActiveView.FocusedRowHandle >= 0 Then

                        txtflnmwf.Text = System.IO.Path.GetFileName((gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path")).ToString)
                        txtBatDesc.Text = ""

                    End If

                End If

            End If
        Catch ex As Exception
            ' Errors are always logged but shown only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' sectionid is either a bare folder id or a path whose segments start with 10-character folder
    ''' ids.
    ''' </summary>
    Sub GetSection_Batch(ByVal sectionid As String)
        Try
            lkpBatSection.Properties.Columns.Clear()
            Dim dschild As DataSet
            If sectionid.Contains("\") Then
                ' Example: "X\0000000001 Reports" gives folder id "0000000001". A last segment
                ' shorter than 10 characters makes Substring throw, which ends up in the Catch
                ' below.
                Dim FolderID As String = System.IO.Path.GetFileName(sectionid).ToString.Substring(0, 10)
                dschild = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & Replace(FolderID, "'", "''") & "' and SecType = 0 order by s.orderid")
                ' When the last segment has no SecType 0 sections, the parent segment's first 10
                ' characters are tried with SecType 1 instead.
                If dschild.Tables(0).Rows.Count = 0 Then
                    FolderID = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(sectionid)).ToString.Substring(0, 10)
                    dschild = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & Replace(FolderID, "'", "''") & "' and SecType = 1 order by s.orderid")
                End If

            Else
                dschild = objDB.cmdDataset("select s.sectionname,s.sectionid From  Section s where s.folderid='" & Replace(sectionid, "'", "''") & "' and SecType = 0 order by s.orderid")
            End If

            ' With no sections, the lookup is disabled and unbound. Its columns were already
            ' cleared at the start of the method.
            if dschild.Tables(0).Rows.Count =0
            	lkpBatSection.Enabled = false
                lkpBatSection.Properties.DataSource = Nothing
                Exit Sub
            Else
                lkpBatSection.Enabled = true
            End If
            ' A blank row at index 0 lets the user pick no section. The EditValue set at the end
            ' selects this blank row by default.
            Dim dr As DataRow = dschild.Tables(0).NewRow()
            dr(0) = ""
            dr(1) = ""
            dschild.Tables(0).Rows.InsertAt(dr, 0)


            lkpBatSection.Properties.DataSource = dschild.Tables(0)
            ' Columns are used by position: column 0 (sectionname) is displayed, and column 1
            ' (sectionid) is the hidden value.
            lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(dschild.Tables(0).Columns(0).ToString))
            lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(dschild.Tables(0).Columns(1).ToString))
            lkpBatSection.Properties.DisplayMember = dschild.Tables(0).Columns(0).ToString
            lkpBatSection.Properties.ValueMember = dschild.Tables(0).Columns(1).ToString
            lkpBatSection.Properties.Columns(0).Caption = "Section Name"
            lkpBatSection.Properties.Columns(1).Caption = "Section ID"
            lkpBatSection.Properties.Columns(dschild.Tables(0).Columns(1).ToString).Visible = False
            lkpBatSection.Properties.DropDownRows = 5


            lkpBatSection.EditValue = dschild.Tables(0).Rows(0).Item(1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every selected file passes all checks. Files are matched by comparing
    ''' each FileDetails and Properties DocId against the grid's Path values.
    ''' </summary>
    Private Function checkparameters() As Boolean
        Dim arrFiles As New System.Collections.ArrayList
        Try
            Dim i As Integer
            Dim rowHands As Integer() = gvActiveView.GetSelectedRows
            For Each rowHand As Integer In rowHands
                arrFiles.Add(gvActiveView.GetRowCellValue(rowHand, "Path"))
            Next
            Dim drr As DataRow
            For Each drr In ProfPropWF.dsFl_Prof.Tables("FileDetails").Rows
                If arrFiles.Contains(drr("DocId")) Then
                    ' A FolderPath of "DV" means no filing location was chosen for that file.
                    If drr("FolderPath").ToString = "DV" Then
                        Dim msg As String = Message("A38")
                        XtraMessageBox.Show(msg, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    Else
                        If drr("Name") = "" Then
                            Dim msg As String = Message("A71")
                            XtraMessageBox.Show(msg, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                        ' Names holding any of the listed characters, or starting with a dot, are
                        ' rejected.
                        If Checkstring(drr("Name"), "/\:*?<>|""") OrElse drr("Name").StartsWith(".") Then
                            Dim msg As String = Message("A62") & vbNewLine & "\/:*?<>| "
                            XtraMessageBox.Show(msg, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                        ' Trimmed names of 100 characters or more are rejected, so at most 99 are
                        ' allowed.
                        If drr("Name").ToString.Trim.Length >= 100 Then
                            XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK)
                            Return False
                        End If
                    End If
                End If
            Next
            For Each drr In ProfPropWF.dsFl_Prof.Tables("Properties").Rows
                If arrFiles.Contains(drr("DocId")) Then
                    ' A required property with an empty value blocks filing.
                    If drr("REQUIREDFIELD").ToString = "True" And drr("PROPERTYVALUE").ToString = "" Then
                        Dim msg As String = Message("A73")
                        XtraMessageBox.Show(msg, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            ' After an exception the function falls through without a Return, so it yields False,
            ' the default value of a Boolean function.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function

    Private Function GetParentNode_TrvExpl(ByVal nd As String) As Object
        Dim ls_return_value As String
        Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

#End Region


#End Region

End Class
End Namespace
