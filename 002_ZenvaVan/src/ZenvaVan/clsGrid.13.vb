' Keeps the workflow explorer grid and the profile property panel in step as the user moves
' between rows. When the focused row changes in either explorer view, the handler first resets
' view state on the main form's thread. Then, for nodes under a "WF" root only, it saves the
' profile fields of the row being left and loads those of the new row. Loading refocuses the
' filing-location tree to the row's folder path and overlays server-held property values. Each
' handler logs exceptions and shows them only when show_error is set.
Imports System.Resources
Imports System.IO
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports GalbeRio
Imports DVBarButtonClickEventHandler = DevExpress.XtraBars.BarButtonItemClickEventHandler


Namespace ZenvaVan
Partial Public Class clsGrid


    ''' <summary>
    ''' Fires for both gvExplorer and lvexplorer, but reads e.PrevFocusedRowHandle and
    ''' e.FocusedRowHandle through objMain.gvActiveView, so the active view is expected to be the
    ''' one raising the event.
    ''' </summary>
    Private Sub gvExplorer_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvExplorer.FocusedRowChanged, lvexplorer.FocusedRowChanged
        Dim propertyId As String = ""
        Try
            objMain.intNoOfPages = 1
            ' SetFocusCode runs through objMain.Invoke, so its view and status bar resets happen
            ' on the form's thread before the profile save and load below.
            Dim d As New Display(AddressOf SetFocusCode)
            objMain.Invoke(d)

            ' Only nodes beneath a "WF" root qualify; the nodes tagged "WF", "SW" and "DW"
            ' themselves are excluded.
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" AndAlso objMain.trvExplorer.FocusedNode.Tag <> "WF" AndAlso objMain.trvExplorer.FocusedNode.Tag <> "SW" AndAlso objMain.trvExplorer.FocusedNode.Tag <> "DW" Then
                ' A multi-row selection skips both saving and loading, so the profile fields are
                ' only ever bound to a single file.
                If objMain.gvActiveView.SelectedRowsCount = 1 Then
                    ' Save step for the row being left; the ".." parent entry and rows without a
                    ' Name have no profile to save.
                    If objMain.gvActiveView.GetRowCellValue(e.PrevFocusedRowHandle, "Name") IsNot Nothing AndAlso objMain.gvActiveView.GetRowCellValue(e.PrevFocusedRowHandle, "Name") <> ".." Then
                        Dim strPath As String = objMain.gvActiveView.GetRowCellValue(e.PrevFocusedRowHandle, "Path")
                        Dim strSection As String = CType(objMain.trvFillingLoc.FocusedNode("Path"), String)
                        Dim strFIleName As String
                        ' A typed name in txtflnmwf wins over the grid's Name cell; with a blank
                        ' text box and Name "scan1.pdf", "scan1.pdf" is saved.
                        If objMain.txtflnmwf.Text.Trim = "" Then
                            strFIleName = objMain.gvActiveView.GetRowCellValue(e.PrevFocusedRowHandle, "Name")
                        Else
                            strFIleName = objMain.txtflnmwf.Text
                        End If

                        ' Rows whose filing location section is "DV" are not saved.
                        If strSection <> "DV" Then
                            objMain.ProfPropWF.setFiledetailsprofiledata(strPath, strFIleName, strSection, objMain.lkpBatSection.EditValue, objMain.txtBatDesc.Text, "", ProfileProperties.OCRProf.NotdoOCRImport)
                        End If

                    End If

                    If objMain.gvActiveView.GetRowCellValue(e.FocusedRowHandle, "Name") IsNot Nothing Then
                        Dim strID As String = objMain.gvActiveView.GetRowCellValue(e.FocusedRowHandle, "Path")

                        ' Load step: getFileDetailsprofiledata fills ProfPropWF's Desc, FileName,
                        ' FolderPath and Sectionid from the row's Path, and the following lines
                        ' copy them onto the form.
                        objMain.ProfPropWF.getFileDetailsprofiledata(strID)
                        objMain.txtBatDesc.Text = objMain.ProfPropWF.Desc
                        objMain.txtflnmwf.Text = objMain.ProfPropWF.FileName
                        If objMain.ProfPropWF.FolderPath <> "" Then
                            setTreeFocusNode(objMain.ProfPropWF.FolderPath)
                            ' The folder code is the last path segment without its extension, so
                            ' "ROOT\ACC\F12.x" gives "F12"; it selects which lookup properties
                            ' fill dtProp.
                            Dim folcode As String = Path.GetFileNameWithoutExtension(objMain.ProfPropWF.FolderPath)
                            objMain.ProfPropWF.GetLookupData(folcode, False)
                            objMain.ProfPropWF.AllowEdit = True

                            objMain.ProfPropWF.gdProfile.DataSource = objMain.ProfPropWF.dtProp
                        Else
                            ' An empty FolderPath falls back to the "DV" tree node and an empty
                            ' property grid.
                            setTreeFocusNode("DV")
                            objMain.ProfPropWF.clear_PropGrid()
                        End If
                        ' GetSection_Batch runs only for real folder paths, refreshing the section
                        ' lookup before Sectionid is assigned to it.
                        If Not (objMain.ProfPropWF.FolderPath = "DV") AndAlso Not (objMain.ProfPropWF.FolderPath = "") Then
                            objMain.GetSection_Batch(objMain.ProfPropWF.FolderPath)
                        End If


                        objMain.lkpBatSection.EditValue = objMain.ProfPropWF.Sectionid

                        ' For rows whose FFID starts with "WF", values held in dtProp_WFServer
                        ' override the lookup defaults.
                        If objMain.gvActiveView.GetRowCellValue(e.FocusedRowHandle, "FFID") IsNot Nothing AndAlso objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "FFID").ToString.StartsWith("WF") Then
                            Dim selectedPropertyId As String = ""
                            Dim selectedPropertyValue As String = ""
                            If dtProp_WFServer.Rows.Count > 0 Then
                                For iTemp As Integer = 0 To dtProp_WFServer.Rows.Count - 1
                                    selectedPropertyId = dtProp_WFServer.Rows(iTemp)("PROPERTYID")
                                    selectedPropertyValue = dtProp_WFServer.Rows(iTemp)("PROPERTYVALUE")
                                    ' An empty server value leaves the default in place.
                                    If selectedPropertyValue <> "" Then
                                        For proptemp As Integer = 0 To objMain.ProfPropWF.dtProp.Rows.Count - 1
                                            If objMain.ProfPropWF.dtProp.Rows(proptemp)("PROPERTYID") = selectedPropertyId Then
                                                objMain.ProfPropWF.dtProp.Rows(proptemp)("PROPERTYVALUE") = selectedPropertyValue
                                                ' AcceptChanges after each overwrite leaves the rows
                                                ' marked unchanged, so these values do not appear as
                                                ' pending edits in dtProp.
                                                objMain.ProfPropWF.dtProp.AcceptChanges()
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Focuses the trvFillingLoc node whose "Path" field equals Strnode; blntrvfilling stays True
    ''' for the whole walk and is reset in Finally, even after an Exit Sub.
    ''' </summary>
    Private Sub setTreeFocusNode(ByVal Strnode As String)
        Dim path As String
        Try
            If Strnode = "" Then Exit Sub
            objMain.blntrvfilling = True
            ' Nested paths are walked by cumulative prefix: "A\B\C" looks up "A", then "A\B", then
            ' "A\B\C", focusing each level that is found.
            If Strnode.Contains("\") Then
                Dim arr() As String = Strnode.Split("\")
                For i As Integer = 0 To arr.Count - 1
                    If i = 0 Then
                        path = arr(i)
                    Else
                        path += "\" + arr(i).ToString
                    End If
                    Dim NodeTemp As TreeListNode = objMain.trvFillingLoc.FindNodeByFieldValue("Path", path)
                    If NodeTemp Is Nothing Then

                        ' When a prefix has no node, the tree steps to the next node; at the last
                        ' segment the full path is searched once more and focused if focus is
                        ' elsewhere.
                        objMain.trvFillingLoc.MoveNext()
                        If i = arr.Count - 1 Then
                            If objMain.trvFillingLoc.FocusedNode("Path") <> path Then
                                Dim NodeTemp1 As TreeListNode = objMain.trvFillingLoc.FindNodeByFieldValue("Path", path)
                                objMain.trvFillingLoc.FocusedNode = NodeTemp1
                            End If
                        End If
                    Else
                        objMain.trvFillingLoc.FocusedNode = NodeTemp
                    End If

                Next

                Exit Sub
            End If

            ' A path without a backslash, such as "DV", is looked up and focused in one step.
            objMain.trvFillingLoc.FocusedNode = objMain.trvFillingLoc.FindNodeByFieldValue("Path", Strnode)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            objMain.blntrvfilling = False
        End Try
    End Sub

    ''' <summary>
    ''' Puts the active view back into a read-only state with normal selection and clears blnRename;
    ''' without an active view nothing changes.
    ''' </summary>
    Private Sub SetFocusCode()
        Try
            If objMain.gvActiveView Is Nothing Then
                Exit Sub
            End If

            blnRename = False
            objMain.gvActiveView.OptionsBehavior.Editable = False
            ' InvertSelection belongs to GridView, so other view types skip that reset.
            If TypeOf objMain.gvActiveView Is GridView Then
                CType(objMain.gvActiveView, GridView).OptionsSelection.InvertSelection = False
            End If
            StatusbarDisplay()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only raises the shared blnClickOnGrid flag for either explorer view; nothing in this file
    ''' clears it.
    ''' </summary>
    Private Sub gvExplorer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvExplorer.MouseDown, lvexplorer.MouseDown
        Try
            blnClickOnGrid = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
