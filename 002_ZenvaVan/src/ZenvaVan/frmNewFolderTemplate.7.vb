' Edits a folder template held as a tree (trvFolder) whose rows live in dsFolderTemplate's
' "FolderTemplate" table, plus per-node column settings built from its "CustomiseTable" table.
' When focus moves, the old node's data is saved under strFolderID and the new node's data is
' loaded, with blnFillTemplate stopping re-entry. SetColoumnChooser fills three grids: properties
' assigned to the node, other properties read from the database, and the built-in DC0001–DC0008
' columns the node lacks. Name validation guards the template name and tree cell edits. Added
' files become child rows whose IDs come from the shared counter intID.
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports System.IO
Imports DevExpress.XtraEditors
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Chooses between a customised and a default column layout for the focused node. If
    ''' CustomiseTable has rows for it, the assigned list comes from those rows, the available list
    ''' from every database property not among them, and the default list from the built-in columns
    ''' not assigned. Otherwise it unchecks the option and calls SetDefaultColoumnChooser. Errors
    ''' are logged and only shown when show_error is set.
    ''' </summary>
    Private Sub SetColoumnChooser()
        Try


            Dim strProperies As String
            ' A focused node is required; without one, the exception goes to the Catch block and
            ' is only logged.
            Dim rows() As DataRow = dsFolderTemplate.Tables("CustomiseTable").Select("FolTemplateID ='" & trvFolder.FocusedNode("FolTemplateID").ToString & "'")

            If rows.Count > 0 Then


                Me.ChkPropertyDisplay.Checked = True
                Coloumnchooser()


                ' Clearing dsDefProp means the DefCol table is rebuilt further down on every call,
                ' so no default rows carry over from the last node.
                dsDefProp.Tables.Clear()
                Me.gvAvailProp.Columns.Clear()

                For i As Integer = 0 To rows.Count - 1
                    ' The first row starts the quoted, comma-separated list for the SQL IN clause
                    ' below, with single quotes doubled; IDs P1 and O'K give 'P1','O''K'.
                    If i = 0 Then
                        strProperies = "'" & rows(i).Item("PROPERTYID").ToString.Replace("'", "''") & "'"


                        ' Because the dataset was just cleared, the count test below always
                        ' passes, so a new empty DefCol table is made for each node.
                        dsAssgProp.Tables.Clear()
                        If dsAssgProp.Tables.Count = 0 Then

                            Dim tblDefcol As New DataTable


                            tblDefcol.TableName = "DefCol"

                            tblDefcol.Columns.Add("propertyid")
                            tblDefcol.Columns.Add("File Attributes")
                            ' OrderID is typed Double so it sorts as a number. It takes the
                            ' CustomiseTable row index, so with rows P1, DC0000, P2 the assigned
                            ' rows get 0 and 2.
                            tblDefcol.Columns.Add("OrderID", System.Type.GetType("System.Double"))
                            dsAssgProp.Tables.Add(tblDefcol)
                        End If

                    Else
                        ' Every row's ID, DC0000 included, goes into the list, so DC0000 also
                        ' stays out of the available properties.
                        strProperies = strProperies & ",'" & rows(i).Item("propertyid").ToString.Replace("'", "''") & "'"

                    End If
                    ' DC0000 is kept out of the assigned grid even though it counts as assigned.
                    If Not rows(i).Item("PROPERTYID").ToString = "DC0000" Then

                        Dim drNew As DataRow = dsAssgProp.Tables(0).NewRow()
                        drNew(0) = rows(i).Item("propertyid")
                        drNew(1) = rows(i).Item("File Attributes")


                        drNew(2) = i
                        dsAssgProp.Tables(0).Rows.Add(drNew)
                    End If

                Next


                Me.gdAssgProp.DataSource = dsAssgProp.Tables(0)


                ' rows has at least one entry here, so the IN list is never empty. The alias
                ' becomes the visible column header.
                dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as ""Other File Indexes"" from properties where  propertyid not in(" & strProperies & ") order by propertyname")
                Me.gvAvailProp.Columns.Clear()
                Me.gdAvailProp.DataSource = dsAvailProp.Tables(0)
                ' Column 0 holds propertyid and is hidden; column 1 shows the name.
                Me.gvAvailProp.Columns(0).Visible = False
                Me.gvAvailProp.Columns(1).Width = 500
                ' Always true after the Clear above, so the defaults table is rebuilt from
                ' scratch.
                If dsDefProp.Tables.Count = 0 Then
                    Dim tblDefcol As New DataTable
                    tblDefcol = New DataTable

                    tblDefcol.TableName = "DefCol"

                    tblDefcol.Columns.Add("propertyid")
                    tblDefcol.Columns.Add("File Attributes")
                    tblDefcol.Columns.Add("OrderID", System.Type.GetType("System.Double"))
                    dsDefProp.Tables.Add(tblDefcol)

                End If


                ' Each pass checks whether built-in column DC000i is among the assigned rows; only
                ' missing ones go to the defaults grid, with OrderID left empty. If DC0002 and
                ' DC0005 are assigned, the grid gets six rows: Description, Version, Out By,
                ' Modified Date, Created Date and Accessed Date.
                For i As Short = 1 To 8
                    Dim blnfound As Boolean = False

                    Select Case i
                        Case 1
                            For a As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(a).Item("propertyid").ToString = "DC0001" Then
                                    blnfound = True
                                    Exit For
                                End If
                            Next
                        Case 2
                            For a As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(a).Item("propertyid").ToString = "DC0002" Then
                                    blnfound = True
                                    Exit For
                                End If
                            Next

                        Case 3
                            For a As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(a).Item("propertyid").ToString = "DC0003" Then
                                    blnfound = True
                                    Exit For
                                End If
                            Next

                        Case 4
                            For a As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(a).Item("propertyid").ToString = "DC0004" Then
                                    blnfound = True
                                    Exit For
                                End If
                            Next

                        Case 5
                            For a As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(a).Item("propertyid").ToString = "DC0005" Then
                                    blnfound = True
                                    Exit For
                                End If
                            Next

                        Case 6
                            For a As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(a).Item("propertyid").ToString = "DC0006" Then
                                    blnfound = True
                                    Exit For
                                End If
                            Next


                        Case 7
                            For a As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(a).Item("propertyid").ToString = "DC0007" Then
                                    blnfound = True
                                    Exit For
                                End If
                            Next

                        Case 8
                            For a As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                                If dsAssgProp.Tables(0).Rows(a).Item("propertyid").ToString = "DC0008" Then
                                    blnfound = True
                                    Exit For
                                End If
                            Next


                    End Select


                    ' Each Case adds a fixed ID and display name matching the same index in the
                    ' search above.
                    If Not blnfound = True Then

                        Select Case i
                            Case 1
                                Dim dr As DataRow
                                dr = dsDefProp.Tables("DefCol").NewRow
                                dr(0) = ("DC0001")
                                dr(1) = "Description"

                                dsDefProp.Tables("DefCol").Rows.Add(dr)
                            Case 2
                                Dim dr As DataRow

                                dr = dsDefProp.Tables("DefCol").NewRow
                                dr(0) = "DC0002"
                                dr(1) = "Size"

                                dsDefProp.Tables("DefCol").Rows.Add(dr)
                            Case 3
                                Dim dr As DataRow

                                dr = dsDefProp.Tables("DefCol").NewRow
                                dr(0) = "DC0003"
                                dr(1) = "Version"

                                dsDefProp.Tables("DefCol").Rows.Add(dr)

                            Case 4
                                Dim dr As DataRow

                                dr = dsDefProp.Tables("DefCol").NewRow
                                dr(0) = ("DC0004")
                                dr(1) = "Out By"

                                dsDefProp.Tables("DefCol").Rows.Add(dr)
                            Case 5
                                Dim dr As DataRow

                                dr = dsDefProp.Tables("DefCol").NewRow
                                dr(0) = "DC0005"
                                dr(1) = "Pages"

                                dsDefProp.Tables("DefCol").Rows.Add(dr)
                            Case 6
                                Dim dr As DataRow

                                dr = dsDefProp.Tables("DefCol").NewRow
                                dr(0) = "DC0006"
                                dr(1) = "Modified Date"

                                dsDefProp.Tables("DefCol").Rows.Add(dr)
                            Case 7
                                Dim dr As DataRow

                                dr = dsDefProp.Tables("DefCol").NewRow
                                dr(0) = "DC0007"
                                dr(1) = "Created Date"

                                dsDefProp.Tables("DefCol").Rows.Add(dr)
                            Case 8
                                Dim dr As DataRow

                                dr = dsDefProp.Tables("DefCol").NewRow
                                dr(0) = "DC0008"
                                dr(1) = "Accessed Date"

                                dsDefProp.Tables("DefCol").Rows.Add(dr)

                        End Select

                    End If

                Next

                Me.gvDefCol.Columns.Clear()
                Me.gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                ' The check keeps the two column indexes from failing when the grid has made no
                ' columns.
                If Me.gvDefCol.Columns.Count > 0 Then
                    Me.gvDefCol.Columns(0).Visible = False
                    Me.gvDefCol.Columns(1).Width = 500
                End If
            Else
                ' With no customisation rows, the default layout is used instead.
                Me.ChkPropertyDisplay.Checked = False
                SetDefaultColoumnChooser()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Blocks leaving the name box while it is empty or CheckData rejects it, cancelling the event
    ''' so focus stays. A failed CheckData shows its own message, and then A295 as well.
    ''' </summary>
    Private Sub txtTemplate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTemplate.Validating
        If txtTemplate.Text = "" Then
            XtraMessageBox.Show(Message("A295"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True

        Else
            If CheckData() Then

                ' Only the first FolderTemplate row is checked: once FolderName is set, later
                ' validations leave the root row alone.
                If dsFolderTemplate.Tables("FolderTemplate").Rows.Count > 0 Then
                    If dsFolderTemplate.Tables("FolderTemplate").Rows(0).Item("FolderName") = "" Then
                        ' A row with FolTemplateID TDN1 must exist, or rows(0) throws.
                        Dim rows() As DataRow = dsFolderTemplate.Tables("FolderTemplate").Select("FolTemplateID = 'TDN1'")
                        rows(0).Item("Icon") = 0
                        rows(0).Item("FolderName") = Me.txtTemplate.Text
                        ' The root has no parent. Its empty FilePath marks it as a folder, which
                        ' trvFolder_FocusedNodeChanged relies on to enable the tabs and the add
                        ' buttons.
                        rows(0).Item("FolParentID") = DBNull.Value
                        rows(0).Item("FilePath") = ""
                        rows(0).Item("SubFolder") = False
                        rows(0).Item("ApplyChange") = True
                        Me.trvFolder.OptionsBehavior.Editable = False
                        Me.trvFolder.BestFitVisibleOnly = True
                        Me.trvFolder.BestFitColumns()
                    End If
                End If
            Else
                XtraMessageBox.Show(Message("A295"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If

        End If
    End Sub
    ''' <summary>
    ''' Returns False, after showing a message, when the trimmed name is blank, when Checkstring
    ''' returns True for it with the character set given, or when it starts with a dot. If an
    ''' exception is caught, the function ends with no Return and so yields False.
    ''' </summary>
    Private Function CheckData() As Boolean
        Try
            If Me.txtTemplate.Text.Trim = "" Then
                ' Focus goes back to the box before the message so the user can retype at once.
                Me.txtTemplate.Focus()
                XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If Checkstring(Me.txtTemplate.Text.Trim, "/\:*?""<>|") OrElse Me.txtTemplate.Text.Trim.StartsWith(".") Then
                XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' While the tree is in edit mode, collapsing is refused so the node being edited stays
    ''' visible; column widths are refit either way.
    ''' </summary>
    Private Sub trvFolder_BeforeCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles trvFolder.BeforeCollapse
        If trvFolder.OptionsBehavior.Editable = True Then
            e.CanCollapse = False
        End If
        trvFolder.BestFitVisibleOnly = True
        trvFolder.BestFitColumns()

    End Sub
    ''' <summary>
    ''' After a cell edit, a blank name shows A246, turns editing back on and leaves the node
    ''' unmarked. A name over 100 characters only shows a warning and is still kept. Otherwise the
    ''' node is marked ApplyChange, and Extn is appended unless the name already ends with it,
    ''' ignoring case: if Extn were ".txt", "Notes" would become "Notes.txt" and "NOTES.TXT" would
    ''' stay as it is.
    ''' </summary>
    Private Sub trvFolder_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvFolder.CellValueChanged
        Try
            Dim strFolderName As String = trvFolder.FocusedNode.GetDisplayText("FolderName").ToString

            If strFolderName.Trim = "" Then
                XtraMessageBox.Show(Message("A246"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                trvFolder.SetFocusedNode(trvFolder.FocusedNode)
                trvFolder.OptionsBehavior.Editable = True
                Exit Sub
            End If
            If strFolderName.Length > 100 Then
                XtraMessageBox.Show(Message("A86"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            If Not trvFolder.FocusedNode Is Nothing Then


                trvFolder.FocusedNode.Item("ApplyChange") = True
                ' Writing FolderName here changes the cell value again, so this handler can run
                ' once more for the same node; the EndsWith test stops a second append.
                If Not strFolderName.ToLower.EndsWith(Extn.ToLower) Then
                    trvFolder.FocusedNode.Item("FolderName") = strFolderName & Extn
                End If


                ' Scrolls 16 pixels per tree level so the edited node's indent stays in view, then
                ' refits the name column.
                trvFolder.LeftCoord = 16 * e.Node.Level
                trvFolder.Columns.Item(0).BestFit()
            End If



        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when focus moves between two real nodes and not while blnFillTemplate is set. The
    ''' flag is set so that saving and loading, which can move focus, don't re-enter. strFolderID
    ''' must hold the old ID during SaveFocusNodeData and the new ID during setFocusNodeData, so the
    ''' order of these steps matters.
    ''' </summary>
    Private Sub trvFolder_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvFolder.FocusedNodeChanged
        Try
            If e.Node Is Nothing Then Exit Sub
            If e.OldNode Is Nothing Then Exit Sub
            If blnFillTemplate = True Then
                Exit Sub
            End If


            blnFillTemplate = True
            Me.trvFolder.OptionsBehavior.Editable = False

            ' Always true here, because a missing old node has already exited above.
            If Not e.OldNode Is Nothing Then
                strFolderID = e.OldNode("FolTemplateID").ToString
                SaveFocusNodeData("")
                strFolderID = e.Node.Item("FolTemplateID").ToString

                setFocusNodeData()
            End If
            ' A node with a file path, or an ID starting with TF, gets the profile option forced
            ' to the first choice and locked, and tabs 0 and 4 hidden. Or evaluates both sides, so
            ' every ID must be at least two characters long for Substring to work.
            If (e.Node("FilePath") <> "") Or (e.Node.Item("FolTemplateID").ToString.Substring(0, 2) = "TF") Then
                Me.rdoProfileOption.SelectedIndex = 0
                Me.rdoProfileOption.Enabled = False
                Me.ChkPropertyDisplay.Enabled = False
                Me.tabctrlNew.TabPages(0).PageVisible = False
                Me.tabctrlNew.TabPages(4).PageVisible = False
            Else

                Me.rdoProfileOption.Enabled = True
                Me.ChkPropertyDisplay.Enabled = True
                Me.tabctrlNew.TabPages(0).PageVisible = True

                Me.tabctrlNew.TabPages(4).PageVisible = True
            End If
            ' Cleared before the button logic, since that part doesn't load node data.
            blnFillTemplate = False


            ' In Add mode, any node without a file path can take children. In Edit mode, the ID
            ' must also start with TD, so a TF node with an empty path still gets both buttons
            ' disabled.
            If (strFormMode = "Add" And trvFolder.FocusedNode("FilePath").ToString = "") Or (strFormMode = "Edit" And trvFolder.FocusedNode("FilePath").ToString = "" And (trvFolder.FocusedNode.Item("FolTemplateID").ToString.StartsWith("TD"))) Then
                Me.btnRoot.Enabled = True
                Me.btnAddFile.Enabled = True
            Else
                Me.btnRoot.Enabled = False
                Me.btnAddFile.Enabled = False
            End If

        Catch ex As Exception
            ' Reset here as well, or one failure would make every later focus change exit early.
            blnFillTemplate = False
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles both the button and the popup menu item. Each chosen file becomes a child row of the
    ''' node focused when the dialog closes, with ID "TDN" plus the next intID. With intID at 7,
    ''' three files become TDN8, TDN9 and TDN10, all under the same parent.
    ''' </summary>
    Private Sub btnAddFile_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddFile.Click, popupAddFile.ItemClick
        Try

            Me.OpenFileDialog1.Multiselect = True
            OpenFileDialog1.FileName = ""
            If Me.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim strFiles() As String = OpenFileDialog1.FileNames
                Dim strParent As String

                ' The parent ID is read once before the loop, because the focus moves to each new
                ' child as it is added.
                strParent = trvFolder.FocusedNode("FolTemplateID").ToString
                For i As Integer = 0 To strFiles.Length - 1
                    Dim drNew As DataRow = dsFolderTemplate.Tables("FolderTemplate").NewRow()
                    intID = intID + 1
                    ' The icon index is chosen from the file extension. FilePath keeps the full
                    ' path, while FolderName gets only the file name.
                    drNew.Item("Icon") = GetIconIDX(Path.GetExtension(strFiles(i)))
                    drNew.Item("FolTemplateID") = "TDN" & intID
                    drNew.Item("FolderName") = (Path.GetFileName(strFiles(i)))
                    drNew.Item("FolParentID") = strParent
                    drNew.Item("FilePath") = strFiles(i)
                    drNew.Item("SubFolder") = False
                    drNew.Item("ApplyChange") = True
                    drNew.Item("ApplyParentProfile") = True
                    drNew.Item("ApplyParentSecurity") = True
                    drNew.Item("ApplyParentAudit") = True
                    dsFolderTemplate.Tables("FolderTemplate").Rows.Add(drNew)
                    ' The parent is expanded so the new child exists as a visible node that can
                    ' take focus.
                    Me.trvFolder.FocusedNode.Expanded = True
                    ' After the first file, focus sits on the new child, so later files reach the
                    ' original folder through ParentNode before picking the newest child.
                    If i = 0 Then
                        Me.trvFolder.SetFocusedNode(Me.trvFolder.FocusedNode.Nodes.LastNode)
                    Else
                        Me.trvFolder.SetFocusedNode(Me.trvFolder.FocusedNode.ParentNode.Nodes.LastNode)
                    End If

                Next
                ' Default settings are applied once, after all files are added and focus rests on
                ' the last new file.
                ApplyDefaultSeting()
                Me.trvFolder.BestFitVisibleOnly = True
                Me.trvFolder.BestFitColumns()


            Else
                ' A cancelled dialog leaves the tree and intID unchanged.
                Exit Sub
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Any exception raised while closing, including from close handlers, is logged here
            ' rather than passed on.
            Me.Close()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


End Class
End Namespace
