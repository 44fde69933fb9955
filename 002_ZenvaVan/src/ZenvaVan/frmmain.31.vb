' Toggles the current explorer tab between a detail grid and a thumbnail layout view, for both the
' menu item and the toolbar button. The handler follows one of three paths: search-result tabs,
' workflow trees, and library or folder nodes. On each path it flips the shared blnthumbnail flag,
' relabels the toolbar button and menu item, and swaps the grid's MainView between
' ViewCollection(0) and the LayoutView in ViewCollection(1). For library and folder nodes it also
' reads and writes a per-user thumbnail size in the foldersetting table. The blnStartThumbnail
' flag blocks re-entry while a switch runs, and the Finally block restores grid focus and the rows
' selected before the switch.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Image
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Convert
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout.Utils
Imports System.Reflection.BindingFlags
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.Management

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Thumbnail"
    ''' <summary>
    ''' Both click sources share this one handler, so the menu and toolbar stay in step: each call
    ''' reads blnthumbnail to decide the direction and then flips it.
    ''' </summary>
    Private Sub tbtnThumbnail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuThumbnails.ItemClick, tbtnthumbnails.ItemClick
        ' Row handles selected before the switch, replayed onto the new active view in Finally.
        Dim temps() As Integer
        Dim blnClickOnGridTemp As Boolean
        Dim docid As String
        ' Integer thumbnail size read from foldersetting; the string literals "-1" and "202"
        ' compared or assigned to it below convert to Integer under VB's implicit conversion.
        Dim getvalue As Integer
        Dim Value1 As Integer
        Dim Value2 As Integer
        ' Exit Sub here returns before Try, so Finally does not run and the flag set by the
        ' switch in progress is left as it is.
        If blnStartThumbnail = True Then Exit Sub
        Try
            ' Captured from the view that is active before any MainView swap, so Finally reapplies
            ' these handles to whichever view is active afterwards.
            temps = gvActiveView.GetSelectedRows
            blnClickOnGridTemp = blnClickOnGrid
            ' Set inside Try so that every later exit, including the Exit Sub statements below,
            ' reaches Finally and clears it again.
            blnStartThumbnail = True
            ' Search-result tabs are marked by the page Tag "<Search>" and are handled completely
            ' in this block, which never touches foldersetting.
            If tcmain.SelectedTabPage.Tag = "<Search>" Then
                docid = "<Search>"
                ' A Nothing Tag on the page's first control means the result grid itself is on
                ' top; otherwise another control sits above it and is removed in the Else branch.
                If tcmain.SelectedTabPage.Controls(0).Tag Is Nothing Then
                    objMain.grpImage.Visible = False
                    objMain.mnuPrint.Enabled = False
                    If blnthumbnail = False Then
                        blnthumbnail = True
                        objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(4)
                        objMain.tbtnthumbnails.Caption = "Details"
                        objMain.tbtnthumbnails.Hint = "Detail View"
                        objMain.mnuThumbnails.Caption = "Details"
                        ' Search results do not use a stored size; the zoom always starts at 50
                        ' here.
                        trackvalue = 50
                        tbZoomtbview.EditValue = trackvalue
                        objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Always
                        objMain.tbZoomtbview.Visibility = BarItemVisibility.Always
                        CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(1)
                        ' The second argument to setlayoutview_Columns depends only on whether the
                        ' layout view's "Tag" column is visible: 0 when it is, 2 when it is not.
                        If CType(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(1), LayoutView).Columns("Tag").Visible = True Then
                            setlayoutview_Columns(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView, 0)
                        Else
                            setlayoutview_Columns(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView, 2)
                        End If

                        ' Controls(key) returns Nothing when no child has that name, and TypeOf on
                        ' Nothing is False, so this check also covers tabs without a "stdocbar".
                        If TypeOf tcmain.SelectedTabPage.Controls("stdocbar") Is StandaloneBarDockControl Then
                            CType(tcmain.SelectedTabPage.Controls("stdocbar"), StandaloneBarDockControl).Visible = True
                        End If
                        'thumbnail
                        gvActiveView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView
                        getThumbnail_Search()
                    Else
                        'previous
                        blnthumbnail = False
                        objMain.mnuPrint.Enabled = True
                        objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                        objMain.tbtnthumbnails.Caption = "Thumbnails"
                        objMain.tbtnthumbnails.Hint = "Thumbnail View"
                        objMain.mnuThumbnails.Caption = "Thumbnails"
                        objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Never
                        objMain.tbZoomtbview.Visibility = BarItemVisibility.Never
                        CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(0)
                        ' The skin name is reapplied whenever the detail view is restored, on both
                        ' the search path and the workflow path.
                        CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).LookAndFeel.SkinName = strSkinName
                        If TypeOf tcmain.SelectedTabPage.Controls("stdocbar") Is StandaloneBarDockControl Then
                            CType(tcmain.SelectedTabPage.Controls("stdocbar"), StandaloneBarDockControl).Visible = False
                        End If
                        setgridview_columns(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView)
                        gvActiveView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView
                    End If
                Else
                    blnthumbnail = False
                    objMain.mnuPrint.Enabled = True
                    objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                    objMain.tbtnthumbnails.Caption = "Thumbnails"
                    objMain.tbtnthumbnails.Hint = "Thumbnail View"
                    objMain.mnuThumbnails.Caption = "Thumbnails"
                    ' Disposing a control removes it from the page's Controls, so Controls(0) on
                    ' the next line already refers to the control that was beneath it.
                    tcmain.SelectedTabPage.Controls(0).Dispose()
                    tcmain.SelectedTabPage.Controls(0).BringToFront()
                End If
                blnStartThumbnail = False
                ' This path returns before StatusbarDisplay, so the status bar is not refreshed
                ' for search tabs; Finally still runs.
                visibility_GnrlTb_Bottom()
                Exit Sub
            End If
            ' Workflow trees are recognised by an exact root Tag of "WF". They get their own
            ' toggle, which also shows or hides the carousel button, and they never read or write
            ' foldersetting.
            If trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                If blnthumbnail = True Then
                    'previous
                    blnthumbnail = False
                    objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                    objMain.tbtnthumbnails.Caption = "Thumbnails"
                    objMain.tbtnthumbnails.Hint = "Thumbnail View"
                    objMain.mnuThumbnails.Caption = "Thumbnails"
                    CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(0)
                    CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).LookAndFeel.SkinName = strSkinName
                    If TypeOf tcmain.SelectedTabPage.Controls("stdocbar") Is StandaloneBarDockControl Then
                        CType(tcmain.SelectedTabPage.Controls("stdocbar"), StandaloneBarDockControl).Visible = False
                    End If
                    setgridview_columns(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView)
                    gvActiveView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView
                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Never
                    objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Never
                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Never
                Else
                    blnthumbnail = True
                    objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(4)
                    objMain.tbtnthumbnails.Caption = "Details"
                    objMain.tbtnthumbnails.Hint = "Detail View"
                    objMain.mnuThumbnails.Caption = "Details"
                    If TypeOf tcmain.SelectedTabPage.Controls("stdocbar") Is StandaloneBarDockControl Then
                        CType(tcmain.SelectedTabPage.Controls("stdocbar"), StandaloneBarDockControl).Visible = True
                    End If
                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Always
                    objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Always
                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Always
                    CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(1)
                    If CType(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(1), LayoutView).Columns("Tag").Visible = True Then
                        setlayoutview_Columns(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView, 0)
                    Else
                        setlayoutview_Columns(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView, 2)
                    End If
                    If TypeOf tcmain.SelectedTabPage.Controls("stdocbar") Is StandaloneBarDockControl Then
                        CType(tcmain.SelectedTabPage.Controls("stdocbar"), StandaloneBarDockControl).Visible = True
                    End If
                    gvActiveView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView
                    ' Thumbnails are loaded only when the focused node is not itself tagged "WF",
                    ' "SW" or "DW"; for those nodes the view switches but nothing is fetched.
                    If trvExplorer.FocusedNode.Tag <> "WF" AndAlso trvExplorer.FocusedNode.Tag <> "SW" AndAlso trvExplorer.FocusedNode.Tag <> "DW" Then GetThumbnailWF()
                End If
                Exit Sub
            End If
            ' The first two characters of the node Tag select the settings key. "DV" uses the
            ' library-level row with a null folderid, "DR" uses the node's second column value,
            ' and "FD" uses the full Tag. Any other prefix leaves docid unset.
            If trvExplorer.FocusedNode.Tag.Substring(0, 2) = "DV" Then
                docid = "DV"
            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "DR" Then
                docid = objMain.trvExplorer.FocusedNode(1)
            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" Then
                docid = trvExplorer.FocusedNode.Tag
            End If
            If tcmain.SelectedTabPage.Controls(0).Tag Is Nothing Then
                If blnthumbnail = False Then
                    'thumbnail
                    blnthumbnail = True
                    objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(4)
                    objMain.tbtnthumbnails.Caption = "Details"
                    objMain.tbtnthumbnails.Hint = "Detail View"
                    objMain.mnuThumbnails.Caption = "Details"
                    ' Roots whose tags start with "LC" or "WF" skip the stored size entirely;
                    ' getvalue is forced to -1 and the zoom falls back to 75.
                    If trvExplorer.FocusedNode.RootNode.Tag.Substring(0, 2) <> "LC" Then
                        If trvExplorer.FocusedNode.RootNode.Tag.Substring(0, 2) <> "WF" Then
                            'get the setting for doclib thumbnail
                            'first check if any folder size setting exists for this library
                            If docid = "DV" Then
                                ' A scalar result of -1 is treated as "no row yet". In that case a
                                ' row holding 75 is inserted, and getvalue stays -1, so the zoom
                                ' below becomes 75.
                                getvalue = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid is null and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", False)
                                If getvalue = -1 Then
                                    objDB.cmdExecuteNonQuery("insert into foldersetting values(null,'TH0000',75,'" & Replace(strUserId, "'", "''") & "')", Nothing, Nothing, Nothing, Nothing)
                                ElseIf getvalue >= 200 Then
                                    Value2 = trackvalue
                                    objDB.cmdExecuteNonQuery("update foldersetting set orderid= " & Value2 & " where folderid is null and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing, Nothing, Nothing)
                                End If
                            Else
                                getvalue = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid='" & Replace(docid, "'", "''") & "'and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", False)
                                If getvalue = -1 Then
                                    objDB.cmdExecuteNonQuery("insert into foldersetting values('" & Replace(docid, "'", "''") & "','TH0000',75,'" & Replace(strUserId, "'", "''") & "')", Nothing, Nothing, Nothing, Nothing)
                                ElseIf getvalue >= 200 Then
                                    Value1 = trackvalue
                                    objDB.cmdExecuteNonQuery("update foldersetting set orderid= " & Value1 & " where folderid='" & Replace(docid, "'", "''") & "'and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing, Nothing, Nothing)
                                End If
                            End If
                        Else
                            getvalue = "-1"
                        End If
                    Else
                        getvalue = "-1"
                    End If
                    'thumbnail zoom group
                    objMain.mnuPrint.Enabled = False
                    ' Zoom example: a stored 120 gives trackvalue 120. A stored 202 gives 75. No
                    ' row (-1), or an LC/WF root, also gives 75.
                    If getvalue <> "-1" Then
                        'thumbnailsize
                        If getvalue = "202" Then
                            trackvalue = 75
                            tbZoomtbview.EditValue = trackvalue
                        Else
                            trackvalue = getvalue
                            tbZoomtbview.EditValue = trackvalue
                        End If
                    Else
                        trackvalue = 75
                        tbZoomtbview.EditValue = trackvalue
                    End If
                    'set the grid view to thumbnail
                    If tcmain.SelectedTabPage.Controls.ContainsKey("tcchild") = False Then
                        CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(1)
                        If CType(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(1), LayoutView).Columns("Tag").Visible = True Then
                            setlayoutview_Columns(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView, 0)
                        Else
                            setlayoutview_Columns(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView, 2)
                        End If
                        If TypeOf tcmain.SelectedTabPage.Controls("stdocbar") Is StandaloneBarDockControl Then
                            CType(tcmain.SelectedTabPage.Controls("stdocbar"), StandaloneBarDockControl).Visible = True
                        End If

                        'thumbnail
                        gvActiveView = CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView
                        GetThumbnail()
                    Else
                        CType(tcChild.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView = CType(tcChild.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(1)
                        If CType(CType(tcChild.SelectedTabPage.Controls("gdExplorer"), GridControl).ViewCollection(1), LayoutView).Columns("Tag").Visible = True Then
                            setlayoutview_Columns(CType(tcChild.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView, 0)
                        Else
                            setlayoutview_Columns(CType(tcChild.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView, 2)
                        End If
                        If TypeOf tcChild.SelectedTabPage.Controls("stdocbar") Is StandaloneBarDockControl Then
                            CType(tcChild.SelectedTabPage.Controls("stdocbar"), StandaloneBarDockControl).Visible = True
                        End If

                        'thumbnail
                        gvActiveView = CType(tcChild.SelectedTabPage.Controls("gdExplorer"), GridControl).MainView
                        GetThumbnail()
                    End If


                    ' The carousel, multi-row and zoom bar items are shown only while in thumbnail
                    ' view. The return path hides all three again.
                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Always
                    objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Always
                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Always

                Else
                    'previous
                    blnthumbnail = False
                    ' The zoom goes back to 50 on leaving thumbnails, the same value the search
                    ' path starts with.
                    trackvalue = 50
                    objMain.mnuPrint.Enabled = True
                    objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                    objMain.tbtnthumbnails.Caption = "Thumbnails"
                    objMain.tbtnthumbnails.Hint = "Thumbnail View"
                    objMain.mnuThumbnails.Caption = "Thumbnails"
                    ' Leaving thumbnails always stores 202 in the same foldersetting row the entry
                    ' path reads. A row is inserted if none exists yet, so the next entry takes
                    ' the ≥200 branch.
                    If docid = "DV" Then
                        Value2 = 202
                        getvalue = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid is null and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", False)
                        If getvalue = -1 Then
                            objDB.cmdExecuteNonQuery("insert into foldersetting values(null,'TH0000'," & Value2 & ",'" & Replace(strUserId, "'", "''") & "')", Nothing, Nothing, Nothing, Nothing)
                        Else
                            objDB.cmdExecuteNonQuery("update foldersetting set orderid= " & Value2 & "where folderid is null and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing, Nothing, Nothing)
                        End If
                    Else
                        Value1 = 202
                        getvalue = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid='" & Replace(docid, "'", "''") & "'and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", False)
                        If getvalue = -1 Then
                            objDB.cmdExecuteNonQuery("insert into foldersetting values('" & Replace(docid, "'", "''") & "','TH0000'," & Value1 & ",'" & Replace(strUserId, "'", "''") & "')", Nothing, Nothing, Nothing, Nothing)
                        Else
                            objDB.cmdExecuteNonQuery("update foldersetting set orderid=" & Value1 & " where folderid='" & Replace(docid, "'", "''") & "'and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", Nothing, Nothing, Nothing, Nothing)
                        End If
                    End If
                    'remove the folder size settings from hash table.
                    EditHashTable(IO.Path.GetFileName(trvExplorer.FocusedNode.Item("Path")), True)
                    ' Unlike the other return paths, this one does not assign ViewCollection(0) to
                    ' MainView itself. It calls FillTabPage after updating the stored setting and
                    ' the hash table.
                    FillTabPage()
                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Never
                    objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Never
                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Never
                End If
                visibility_GnrlTb_Bottom()
            End If
            ' Reached only by the library and folder path; the search and workflow paths exit
            ' earlier.
            StatusbarDisplay()

        Catch ex As Exception
            ' Errors are always logged, and are also shown in a message box only when show_error
            ' is True. Finally still runs in both cases.
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            blnStartThumbnail = False
            ' Selection is restored only if the grid had the click when the handler started, as
            ' captured at entry.
            If blnClickOnGridTemp Then
                If tcmain.SelectedTabPage.Tag <> "<Search>" Then
                    ' Focus goes to the grid on tcChild's selected page when the tab hosts a child
                    ' tab control, mirroring the choice made during the switch.
                    If (tcmain.SelectedTabPage.Controls.ContainsKey("tcchild") = False) Then
                        CType(tcmain.SelectedTabPage.Controls("gdExplorer"), GridControl).Focus()
                    Else
                        CType(tcChild.SelectedTabPage.Controls("gdExplorer"), GridControl).Focus()
                    End If
                End If
                gvActiveView.SelectRow(-1)
                ' Puts blnClickOnGrid back to the value captured at entry once the focus change
                ' above has run.
                blnClickOnGrid = blnClickOnGridTemp
                ' Each saved handle is focused and then selected in turn, so after the loop the
                ' last row in temps holds the focus.
                For i As Integer = 0 To temps.Length - 1
                    gvActiveView.FocusedRowHandle = temps(i)
                    gvActiveView.SelectRow(temps(i))
                Next
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
