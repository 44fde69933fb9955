' Builds the trvFillingLoc tree and fills it only when a node is first expanded.
' InitMainNodeDV_Batch clears the tree, sets its columns and look, and adds one root node flagged
' as having children. BeforeExpand then loads children for any node that has none yet: the root
' goes to Filldrawer_Batch and deeper nodes go to FillFolder_Batch. Filldrawer_Batch runs a stored
' procedure, refreshes the shared MainModule.dsSecurityRight set and appends only rows that pass
' the LIST right check. Every handler logs errors and shows them only when show_error is set.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports ZenvaVan.MainModule
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Adds one child under parNode for each FolderST row the user may list. It reads row j from
    ''' Tables(0) and from Tables("FolderST") as the same record, so the code relies on both names
    ''' giving the same table.
    ''' </summary>
    Private Sub Filldrawer_Batch(ByVal parNode As TreeListNode)
        Dim arrParam As ArrayList
        Dim arrValues As ArrayList
        Dim dsFileCabinet As Object = New DataSet
        Dim arr As New ArrayList
        Dim drlist() As DataRow
        Dim i As Integer
        Dim dtSecurity1 As DataTable
        Try

            arrParam = New ArrayList
            arrParam.Add("INTID")
            arrParam.Add("FLID")
            arrParam.Add("UID")

            arrValues = New ArrayList
            ' Values pair with the names in arrParam by position: INTID=1, FLID=0, UID=current
            ' user.
            arrValues.Add(1)
            arrValues.Add(0)
            arrValues.Add(MainModule.strUserId)
            dsFileCabinet = objDB.storeProcedureDataset("SELECTDRFL", arrParam, arrValues, "FolderST")
            dtSecurity1 = New DataTable
            ' The second result table holds the security rows. It is renamed so it can be read by
            ' name here and merged by that name below.
            dsFileCabinet.Tables(1).TableName = "Security"
            dtSecurity1 = dsFileCabinet.Tables("Security")

            ' The first call seeds the shared set. Its rows are then found and deleted by the loop
            ' and merged back, so the end result is the same as on later calls.
            If MainModule.dsSecurityRight Is Nothing Then
                MainModule.dsSecurityRight = New DataSet
                MainModule.dsSecurityRight.Merge(dtSecurity1)
            End If

            For i = 0 To dtSecurity1.Rows.Count - 1
                ' Drops the old shared row for the same SecurityID and Userid, so the fresh copy
                ' from this result replaces it. Only the first match is deleted.
                drlist = MainModule.dsSecurityRight.Tables(0).Select("SecurityID='" & dtSecurity1.Rows(i)("SecurityID") & " ' and Userid='" & dtSecurity1.Rows(i)("Userid") & "'")
                If drlist.Length > 0 Then
                    drlist(0).Delete()
                End If
            Next

            ' Commits the deletions so the old rows are gone before the fresh ones are merged in.
            MainModule.dsSecurityRight.Tables(0).AcceptChanges()
            MainModule.dsSecurityRight.Merge(dtSecurity1)
            Dim dn As TreeListNode
            ' Unbound loading batches the appends. The inner Finally always ends it, even when an
            ' append throws.
            trvFillingLoc.BeginUnboundLoad()
            Try

            For j As Integer = 0 To dsFileCabinet.Tables("FolderST").rows.count - 1
                Dim drsfilF() As DataRow

                ' arr holds SEIDs that already passed within this call, so each one is checked
                ' only once. A SEID that fails is not stored, so every row carrying it is checked
                ' again and skipped.
                If arr.Contains(dsFileCabinet.Tables(0).Rows(j)("SEID")) = False Then
                        drsfilF = dtSecurity1.Select("securityid='" & dsFileCabinet.Tables(0).Rows(j)("SEID") & "'")
                    ' The right check gets only the security rows for this row's SEID.
                    If MainModule.FileFolderRight(dsFileCabinet.Tables(0).Rows(j)("SEID"), dsFileCabinet.Tables(0).Rows(j)("OWNERID"), MainModule.RIGHT.LIST, , drsfilF) = True Then
                        arr.Add(dsFileCabinet.Tables(0).Rows(j)("SEID"))
                    Else
                        Continue For
                    End If
                End If
                ' The icon index comes from finding "AUM" plus the row's Iconid in IconArrayMain.
                ' For example, Iconid 3 looks up "AUM3".
                dn = trvFillingLoc.AppendNode(New Object() {dsFileCabinet.Tables("FolderST").rows(j)("DFNAME")}, parNode.Id, -1, -1, MainModule.IconArrayMain.IndexOf("AUM" & dsFileCabinet.Tables("FolderST").rows(j)("Iconid")))
                dn.Tag = dsFileCabinet.Tables("FolderST").rows(j)("DFID")
                ' HASCHILD sets the expand arrow. Expanding such a node later reaches BeforeExpand
                ' at a level above 0, so it is filled by FillFolder_Batch.
                dn.HasChildren = dsFileCabinet.Tables("FolderST").rows(j)("HASCHILD")
                ' The hidden columns carry per-node data that is not shown to the user.
                dn("Path") = dsFileCabinet.Tables("FolderST").rows(j)("Folderid")
                dn("Notes") = dsFileCabinet.Tables(0).Rows(j)("NOTES")
                dn("SEID") = dsFileCabinet.Tables(0).Rows(j)("SEID")
                dn("OWNERID") = dsFileCabinet.Tables(0).Rows(j)("OWNERID")
                dn("ICONID") = dsFileCabinet.Tables(0).Rows(j)("ICONID")
            Next
            Finally
                trvFillingLoc.EndUnboundLoad()
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            arrParam = Nothing
            arrValues = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch: it clears columns and nodes, then adds the root alone.
    ''' </summary>
    Public Sub InitMainNodeDV_Batch()
        Dim rootNode As TreeListNode
        Try
            If trvFillingLoc.Columns.Count > 0 Then
                trvFillingLoc.Columns.Clear()
            End If
            trvFillingLoc.Nodes.Clear()
            trvFillingLoc.Appearance.HeaderPanel.Options.UseTextOptions = True
            trvFillingLoc.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
            trvFillingLoc.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
            trvFillingLoc.Appearance.HideSelectionRow.BackColor = System.Drawing.SystemColors.InactiveCaptionText
            trvFillingLoc.Appearance.HideSelectionRow.Options.UseBackColor = True

            trvFillingLoc.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Folder1, Path1, Notes1, SEID1, OWNERID1, ICONID1})

            trvFillingLoc.OptionsBehavior.DragNodes = True
            trvFillingLoc.OptionsMenu.EnableColumnMenu = False
            trvFillingLoc.OptionsMenu.EnableFooterMenu = False
            trvFillingLoc.OptionsSelection.InvertSelection = True
            trvFillingLoc.OptionsView.AutoWidth = False
            trvFillingLoc.OptionsView.ShowHorzLines = False
            trvFillingLoc.OptionsView.ShowIndicator = False
            trvFillingLoc.OptionsView.ShowVertLines = False
            trvFillingLoc.TabIndex = 0

            trvFillingLoc.Columns("Path").Visible = False
            trvFillingLoc.Columns("Notes").Visible = False
            trvFillingLoc.Columns("SEID").Visible = False
            trvFillingLoc.Columns("OWNERID").Visible = False
            trvFillingLoc.Columns("ICONID").Visible = False
            trvFillingLoc.StateImageList = MainModule.objMain.imglstMain


            trvFillingLoc.BeginUnboundLoad()
            ' The root is marked by Path "DV", which AfterExpand tests. It shows state image 18
            ' from imglstMain.
            rootNode = trvFillingLoc.AppendNode(New Object() {"Docsvault"}, -1, -1, -1, 18)
            rootNode.Tag = "DV"
            ' HasChildren shows an expander with no child nodes yet. The root's drawers are loaded
            ' the first time it expands, through BeforeExpand at level 0.
            rootNode.HasChildren = True
            rootNode("Path") = "DV"
            trvFillingLoc.SetFocusedNode(rootNode)
            ' Records the root as MainModule.preNode.
            MainModule.preNode = rootNode
            rootNode.Expanded = True


            trvFillingLoc.EndUnboundLoad()
            trvFillingLoc.Columns(0).BestFit()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub trvFillingLoc_AfterCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvFillingLoc.AfterCollapse
        Try
            ' Later best-fit calls measure only the nodes that are still visible.
            trvFillingLoc.BestFitVisibleOnly = True

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

#Region "BEFORE EXPAND"

    Private Sub trvFillingLoc_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvFillingLoc.AfterExpand
        Try
            ' If focus is still on the root after an expand and the root has children, focus moves
            ' to its first drawer.
            If trvFillingLoc.Nodes.Count > 0 AndAlso trvFillingLoc.Nodes.Item(0).Nodes.Count > 0 Then
                If trvFillingLoc.FocusedNode("Path") = "DV" Then
                    trvFillingLoc.FocusedNode = trvFillingLoc.Nodes.Item(0).FirstNode
                End If
            End If
            trvFillingLoc.Columns(0).BestFit()

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub trvFillingLoc_BeforeExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles trvFillingLoc.BeforeExpand
        Try
            ' A node with no first child has not been loaded, so each node is filled only once.
            ' Collapsing and expanding it again does not query again. The root is level 0; its
            ' drawers are level 1 and go to FillFolder_Batch.
            If e.Node.FirstNode Is Nothing Then
                If e.Node.Level = 0 Then
                    Filldrawer_Batch(e.Node)
                Else
                    FillFolder_Batch(e.Node)
                End If
                ' Lets pending UI messages run after the load, before the expand goes on.
                Application.DoEvents()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

#End Region
End Class

End Namespace
