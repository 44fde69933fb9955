' Switches the main window between the Task, Explorer and Search modules, and keeps the toolbar
' and the saved-search tree in step with that choice. The toolbar routine first checks whether the
' selected tab holds a "Current Tasks" button. It then sets the enabled state and glyphs of
' Task-tagged links, and finally hides every tagged link whose tag does not contain the module
' name. The saved-search loader clears the search tree's root children and refills them from the
' savesearch table. The click handlers set the module context, refill the tab page and update
' status-bar captions; Task and Search clicks do nothing while blnSearchThread is False.
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports System.Data
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub setToolBar(ByVal moduleName As String)
        Try

            Dim arl As New ArrayList
            Dim blnTaskDet As Boolean
            Dim blnfindctrl As Boolean
            Dim ctrl As Control
            ' With no tab pages the scan of SelectedTabPage is skipped, so blnTaskDet stays False.
            If tcmain.TabPages.Count = 0 Then blnfindctrl = True

            If Not blnfindctrl Then
                For Each ctrl In tcmain.SelectedTabPage.Controls
                    If TypeOf ctrl Is SimpleButton Then
                        ' The task-details view is recognised only by this exact button text, so
                        ' renaming the button changes which toolbar rules apply.
                        If ctrl.Text = "Current Tasks" Then blnTaskDet = True
                    End If

                Next
            End If
            
            Dim link As DevExpress.XtraBars.BarItemLink
            Dim oTAg As Object
            For Each link In tbMain.ItemLinks

                oTAg = link.Item.Tag

                If oTAg = "Task" Then
                    link.Item.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    ' Outside the task-details view the "In"-folder rule applies. Inside it, only
                    ' tbtnFileTask stays enabled, with image 9 instead of 8, and every other Task
                    ' link is disabled.
                    If Not blnTaskDet Then
                        ' Task folders whose first-column text has "In" at characters 6–7 allow
                        ' only Mark Done, Reports and Edit Task. Text shorter than 7 characters,
                        ' or no focused folder, is treated as not an "In" folder.
                        If Not trvTask.FocusedNode Is Nothing AndAlso trvTask.FocusedNode.Item(0).ToString.Length >= 7 AndAlso trvTask.FocusedNode.Item(0).ToString.Substring(5, 2) = "In" Then
                            If Not (link.Item.Name = "tbtnMarkDone" _
                              Or link.Item.Name = "tbtnReports" _
                              Or link.Item.Name = "tbtnEditTask") Then
                                link.Item.Enabled = False
                            Else
                                link.Item.Enabled = True

                            End If
                        Else
                            link.Item.Enabled = True
                        End If

                        If link.Item.Name = "tbtnFileTask" Then link.Item.Glyph = imglstTaskActions.Images(8)
                    Else
                        If link.Item.Name = "tbtnFileTask" Then
                            link.Item.Enabled = True
                            link.Item.Glyph = imglstTaskActions.Images(9)
                        Else
                            link.Item.Enabled = False
                        End If
                    End If
                  

                    ' An empty grid overrides the choices above: every Task link is disabled
                    ' except tbtnNewTask, and even that one is disabled inside an "In" folder.
                    If Not gvActiveView Is Nothing Then
                        If gvActiveView.RowCount = 0 Then
                            If link.Item.Name <> "tbtnNewTask" Or (Not trvTask.FocusedNode Is Nothing AndAlso trvTask.FocusedNode.Item(0).ToString.Length >= 7 AndAlso trvTask.FocusedNode.Item(0).ToString.Substring(5, 2) = "In") Then
                                link.Item.Enabled = False
                            Else
                                link.Item.Enabled = True
                            End If
                        End If
                    End If
                   
                Else
                    ' Non-Task links are made visible here so that the second pass can hide them
                    ' by module.
                    link.Item.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If
               
            Next

            Dim lnk As DevExpress.XtraBars.BarItemLink
            For Each lnk In tbMain.ItemLinks
                ' The tag match is a case-insensitive substring test, so a tag of "Task" with
                ' moduleName "Search" gives 0 and is hidden. Links with a Nothing or empty tag are
                ' never hidden.
                If InStr(lnk.Item.Tag, moduleName, CompareMethod.Text) <= 0 And lnk.Item.Tag <> Nothing Then
                    lnk.Item.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
            Next
            DrawAlertCaption()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try


    End Sub

    Public Sub FillSaveSearchTree()
        Try

            Dim trvnode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim ds As DataSet
            Dim i As Integer
            Try
                ' If no node is focused, reading RootNode throws; the handler then focuses the
                ' first node, and the check below covers the same case.
                trvSearch.FocusedNode.RootNode.Nodes.Clear()
            Catch ex As Exception
                trvSearch.FocusedNode = trvSearch.Nodes(0)
                WriteLog(ex.ToString())
            End Try

            If (trvSearch.FocusedNode Is Nothing) Then
                If (Not (trvSearch.Nodes(0) Is Nothing)) Then
                    trvSearch.FocusedNode = trvSearch.Nodes(0)
                End If
            End If
            If blnIsAdmin = False Then
                ' Non-admins see public entries (security '0') plus their own. Single quotes in
                ' the user id are doubled before it is put into the SQL text.
                ds = objDB.cmdDataset("select * from savesearch where security='0' or ownerid='" + Replace(strUserId, "'", "''") + "'")
            Else
                ds = objDB.cmdDataset("select * from savesearch")

            End If

            For i = 0 To ds.Tables(0).Rows.Count - 1
                ' Each row becomes a child of the focused node's root, showing SSNAME. The owner
                ' and security values go into named columns, and SSNO is kept in Tag for later
                ' lookups.
                trvnode = trvSearch.AppendNode(New Object() {ds.Tables(0).Rows(i)("SSNAME")}, trvSearch.FocusedNode.RootNode)
                trvnode("trvSOwner") = ds.Tables(0).Rows(i)("SOWNER")
                trvnode("trvsecurity") = ds.Tables(0).Rows(i)("SECURITY")
                ' SS0001 and SS0005 get state image 27; every other saved search gets 13.
                If ds.Tables(0).Rows(i)("SSNO") = "SS0001" Or ds.Tables(0).Rows(i)("SSNO") = "SS0005" Then
                    trvnode.StateImageIndex = 27
                Else
                    trvnode.StateImageIndex = 13
                End If
                trvnode.Tag = ds.Tables(0).Rows(i)("SSNO")
            Next
            trvSearch.ExpandAll()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        Finally
        End Try
    End Sub

    Private Sub tbtnTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnTask.ItemClick, mnuTask.ItemClick
        Try
            If blnSearchThread = False Then
                Return
            End If

            ' The context is set again after GetTaskIndicators, so FillTabPage runs with the Task
            ' context in place.
            setModuleContext("Task")

            GetTaskIndicators()
            setModuleContext("Task")

            FillTabPage()
            ' The count comes from the grid after it is refilled: for example, 0 rows shows "0
            ' Task" and 3 rows show "3 Task(s)".
            If gvActiveView.RowCount = 0 Then
                BarStaticLeftPane.Caption = "0 Task"
            Else
                BarStaticLeftPane.Caption = gvActiveView.RowCount & " Task(s)"

            End If
            barStaticTotal.Caption = ""
            BarStaticblnk.Caption = ""
            BarStaticblnk.Hint = ""
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub tbtnExplorer_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnExplorer.ItemClick
        Try
            setModuleContext("Explorer")
            ' A tab tagged "<New Tab>" keeps its contents; any other tab is refilled for the
            ' Explorer context.
            If tcmain.SelectedTabPage.Tag <> "<New Tab>" Then FillTabPage()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub tbtnSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSearch.ItemClick, mnuSearch.ItemClick
        Try
            If blnSearchThread Then
                setModuleContext("Search")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

End Class
End Namespace
