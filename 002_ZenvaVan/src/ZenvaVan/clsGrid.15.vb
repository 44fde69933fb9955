' Pages through the thumbnails of multi-page documents and keeps the status bar in step with grid
' clicks. get_page looks up the focused row's file with GetPath and makes sure a local copy exists
' in the temp Docsvault folder, downloading it through mySocket if it is missing. It then moves
' objMain.intNoOfPages and asks createThumbnail_GDPIC to draw that page. The row's "PageNo" text
' ("Pg: n/m") is read at the start of each call and written back after it, so that text carries
' the page state from one call to the next.
Imports GalbeRio.ModMain
Imports DVPL.BL
Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.SqlServer.Management.Smo
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Base
Imports System.Data.SqlClient

Namespace ZenvaVan
Partial Public Class clsGrid

    ''' <summary>
    ''' Moves the focused row's thumbnail back a page when blnprev is True and forward otherwise.
    ''' Any exception is logged, and Finally restores the cursor, also on the early exits after
    ''' WaitCursor.
    ''' </summary>
    Private Sub get_page(ByVal blnprev As Boolean)
        Dim intpgcnt As Integer
        Try
            If objMain.gvActiveView Is Nothing Then
                Exit Sub
            End If
            WaitCursor()
            ' Rows without a Path have no stored file to page through.
            If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path") Is DBNull.Value Then
                Exit Sub
            End If


            Dim vaultId As String = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID")
            Dim vaultNameId = GetPath(vaultId, "N")
            ' GetPath returns ">"-joined fields. A first field of "False" marks a failed lookup;
            ' otherwise field 0 supplies the file name and field 1 the extension.
            If vaultNameId.Split(">")(0) = "False" Then
                Exit Sub
            End If
            Dim vaultNameIdSplit() As String = vaultNameId.Split(">")
            Dim strExtension As String
            Dim dest As String = Path.GetTempPath + "Docsvault\" + vaultNameIdSplit(1)
            strExtension = Path.GetExtension(dest)
            Dim strSuffix As String = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path")
            Dim strsuff As String = Nothing
            ' The local subfolder is the ten characters just before the last backslash of Path, so
            ' "...\ab12345678\doc" gives "ab12345678". Fewer than ten characters there throws, and
            ' the call ends in Catch.
            strsuff = strSuffix.Substring(strSuffix.LastIndexOf("\") - 10, 10)
            strExtension = Path.GetExtension(vaultNameIdSplit(1))
            dest = Path.GetTempPath + "Docsvault\" + strsuff + "\" + Path.GetFileName(vaultNameIdSplit(0)) + strExtension

            If Not IsFileFolderPhysicallyExist(dest) Then
                ' The request is "DOW5", then the server path plus extension, then ">". Both
                ' mySocket paths are set before DownloadFile runs.
                mySocket.SendMessage(mySocket.clientsocket, "DOW5" + strSuffix + strExtension + ">")
                mySocket.strSourcePhysicalPath = strSuffix + strExtension
                mySocket.strFileNamePath = strsuff + "\" + Path.GetFileName(vaultNameIdSplit(0)) + strExtension
                If Not mySocket.DownloadFile(False, False) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            ' Only PDF and TIFF files read a page count. For any other file intpgcnt stays 0, so
            ' neither branch below moves the page and no thumbnail is drawn.
            If strExtension.ToLower = ".pdf" OrElse strExtension.ToLower = ".tif" OrElse strExtension.ToLower = ".tiff" Then
                intpgcnt = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PageCount")
            End If

            ' Reads the current page from text like "Pg: 3/10": the slash is at index 5, so
            ' Substring(4, 1) gives "3".
            objMain.intNoOfPages = (objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PageNo")).ToString.Substring(4, (objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PageNo")).ToString.LastIndexOf("/") - 4)
            Dim blnbutton As Boolean = False
            Dim bm As Bitmap
            ' Going back stops at page 1; after a step, Next is re-enabled, and Prev turns grey
            ' once page 1 is reached. Going forward mirrors this against intpgcnt.
            If blnprev = True Then
                If intpgcnt > 0 Then
                    If Not objMain.intNoOfPages = 1 Then
                        objMain.intNoOfPages = objMain.intNoOfPages - 1
                        blnbutton = True
                        objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Next", objMain.imglstlayout.Images(1))
                        If objMain.intNoOfPages = 1 Then
                            objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Prev", My.Resources.prevGrey)
                        End If
                    End If
                End If
            Else
                If objMain.intNoOfPages < intpgcnt Then
                    objMain.intNoOfPages = objMain.intNoOfPages + 1
                    blnbutton = True
                    objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Prev", objMain.imglstlayout.Images(0))
                    If objMain.intNoOfPages = intpgcnt Then
                        objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Next", My.Resources.nextGrey)
                    End If
                End If
            End If

            ' The thumbnail and the PageNo text change only when the page moved and rendering
            ' returned a bitmap.
            If blnbutton = True Then


                bm = createThumbnail_GDPIC(dest, objMain.intNoOfPages)
                If Not bm Is Nothing Then
                    lvexplorer.SetRowCellValue(lvexplorer.FocusedRowHandle, "Thumbnail", bm)
                    lvexplorer.SetRowCellValue(lvexplorer.FocusedRowHandle, "PageNo", "Pg: " & objMain.intNoOfPages & "/" & intpgcnt)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try

    End Sub

    ''' <summary>
    ''' Draws page ipgno of a TIFF or PDF, or the image of another format, into a WT by HT
    ''' thumbnail. It returns Nothing if loading, rendering or thumbnailing fails or throws.
    ''' </summary>
    Private Function createThumbnail_GDPIC(ByVal fpath As String, ByVal ipgno As Integer) As System.Drawing.Bitmap
        Try
            Dim iGdPictureImageID As Integer
            iGdPictureImageID = oGdPictureImaging.CreateGdPictureImageFromFile(fpath)
            ' A zero ID means the file could not be loaded as an image. A PDF then goes through
            ' the viewer, which renders the requested page at 200 DPI.
            If Not iGdPictureImageID = 0 Then
                If fpath.ToLower.EndsWith("tiff") OrElse fpath.ToLower.EndsWith("tif") Then
                    oGdPictureImaging.TiffSelectPage(iGdPictureImageID, ipgno)

                End If
                oGDPViewver.DisplayFromGdPictureImage(iGdPictureImageID)
            ElseIf fpath.ToUpper.EndsWith("PDF") Then
                oGDPViewver.DisplayFromFile(fpath)
                iGdPictureImageID = oGDPViewver.PdfRenderPageToGdPictureImage(200, ipgno)
            End If
            If Not iGdPictureImageID = 0 Then
                Dim ithumbgdpicid As Integer = oGdPictureImaging.CreateThumbnailHQ(iGdPictureImageID, CInt(WT), CInt(HT), Color.Transparent)
                If Not ithumbgdpicid = 0 Then
                    ' The thumbnail is copied into a new Bitmap before its GdPicture image is
                    ' released.
                    createThumbnail_GDPIC = New Bitmap(oGdPictureImaging.GetBitmapFromGdPictureImage(ithumbgdpicid))
                    oGdPictureImaging.ReleaseGdPictureImage(ithumbgdpicid)

                End If
                ' Releases the source image whichever branch created it, and closes the viewer
                ' document.
                oGdPictureImaging.ReleaseGdPictureImage(iGdPictureImageID)
                oGDPViewver.CloseDocument()
                iGdPictureImageID = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Function


    ''' <summary>
    ''' Serves clicks on both the layout view and the grid view. It does nothing unless the tree's
    ''' root node has a tag and blnSearchThread is set.
    ''' </summary>
    Public Sub gvExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvexplorer.Click, gvExplorer.Click
        Try
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = Nothing Then Exit Sub
            If Not blnSearchThread Then Exit Sub
            If Not objMain.gvActiveView Is Nothing Then
                Dim selrowid As String = objMain.gvActiveView.GetRowCellValue(0, objMain.gvActiveView.Columns(0))
                Dim strSelectedrows As Integer = objMain.gvActiveView.SelectedRowsCount
                objMain.BarStaticLeftPane.Caption = strSelectedrows & " Objects Selected"


                ' Under a "WF" root, the workflow info panel is enabled only while rows are
                ' selected.
                If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                    If strSelectedrows = 0 Then
                        objMain.pnlWFInfo.Enabled = False
                    Else
                        objMain.pnlWFInfo.Enabled = True
                    End If
                End If
                ' With no selection on the search tab, the first ten characters of the focused
                ' row's ID go to GetPath, and field 1 of the result becomes the location caption
                ' and hint.
                If strSelectedrows = 0 And objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    Dim strPath = GetPath((objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID"))).ToString.Substring(0, 10), "N").Split(">")
                    objMain.BarStaticblnk.Caption = "Docsvault\" & strPath(1)
                    objMain.BarStaticblnk.Hint = "Docsvault\" & strPath(1)
                Else
                    objMain.BarStaticblnk.Hint = ""
                End If

                ' The search-tab total always comes from gvExplorer, whichever view was clicked.
                If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & gvExplorer.RowCount
                End If
            End If

            objMain.gvActiveView.Focus()


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
