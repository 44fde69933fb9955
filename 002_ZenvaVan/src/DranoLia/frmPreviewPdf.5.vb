' Previews a document in one form and moves between the documents listed in arrPictureFiles.
' Next_Pic and Prev_Pic move the index ipic, call Open_NextFile to resolve the file id into
' strfladrs and ext, set the page count ipgcnt by format and then call show_preview. For images,
' the resize handler and the Fit Width button rebuild a Bitmap from strfladrs, or from getimage
' for TIFF. They apply the rotation in introtate and scale the result into pbxpreview. The usable
' area is pbxPrevWd by pbxPrevHt, which is 30 pixels inside the picture box, which in turn is 4
' pixels inside Panel1. PDFs are left to AxVSPDFEditViewer, and closing the form stores its size
' and position in MainModule.PreviewSize.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Imports System.Windows
Imports System.ComponentModel
Imports System.Management
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports VSPDFEditorX


Imports VB = Microsoft.VisualBasic

Namespace DranoLia
Partial Public Class frmPreviewPdf
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Preview For All Formats"

    ''' <summary>
    ''' Only re-lays out when blnload is set. Minimizing clears it and maximizing sets it, while a
    ''' normal-state resize keeps whatever value it had, so a resize after a minimize does nothing
    ''' until the form is maximized or a navigation call sets blnload again.
    ''' </summary>
    Private Sub frmPreviewPdf_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            Dim thumbw, ht As Integer
            Dim newpic As Image
            If Me.WindowState = FormWindowState.Minimized Then
                blnload = False
            ElseIf Me.WindowState = FormWindowState.Maximized Then
                blnload = True
            End If
            If blnload = True Then
                ' With no image shown there is nothing to scale, so only the box is fitted to the
                ' panel and the current form size is recorded.
                If pbxpreview.Image Is Nothing Then
                    pbxpreview.Height = Panel1.Height - 4
                    pbxpreview.Width = Panel1.Width - 4
                    pbxPrevHt = pbxpreview.Height - 30
                    pbxPrevWd = pbxpreview.Width - 30
                    formwd = Me.Width
                    formht = Me.Height
                    blnload = True
                    Exit Try
                End If
                ' PDFs are drawn by AxVSPDFEditViewer, so only the picture box bounds and the
                ' usable area are refreshed.
                If ext.ToLower = ".pdf" Then
                    pbxpreview.Height = Panel1.Height - 4
                    pbxpreview.Width = Panel1.Width - 4
                    pbxPrevHt = pbxpreview.Height - 30
                    pbxPrevWd = pbxpreview.Width - 30
                    blnload = True
                    Exit Try
                End If

                ' TIFF pages come from getimage as a DIB handle. introtate is passed to
                ' DIB_Rotate90 only when it is above zero. The handle from getimage is freed
                ' once the Bitmap has been built from it.
                If ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                    Dim p As IntPtr
                    If introtate > 0 Then
                        p = getimage()
                        Dim pr As IntPtr = EZTwain.DIB_Rotate90(p, introtate)
                        Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(pr)
                        ' Image.FromHbitmap makes its own GDI+ copy, so the section handle is
                        ' deleted straight away. Both the rotated DIB and the source DIB are then
                        ' freed.
                        newpic = Image.FromHbitmap(hbm)
                        DeleteObject(hbm)
                        EZTwain.DIB_Free(pr)
                        EZTwain.DIB_Free(p)
                    ElseIf introtate = 0 Then
                        Dim p1 As IntPtr
                        p1 = getimage()
                        Dim hbm1 As IntPtr = EZTwain.DIB_ToDibSection(p1)
                        newpic = Image.FromHbitmap(hbm1)
                        DeleteObject(hbm1)
                        EZTwain.DIB_Free(p1)
                    End If
                Else
                    If ext.ToLower = ".ico" Then
                        Dim ico As Icon
                        ico = New Icon(strfladrs)
                        newpic = ico.ToBitmap()
                        ico.Dispose()
                        newpic.Dispose()
                    End If
                    ' Image.FromFile keeps the file open while the image lives, which is why
                    ' newpic is disposed wherever a thumbnail replaces it.
                    newpic = Image.FromFile(strfladrs)

                    ' introtate is a count of clockwise quarter turns: 1, 2 and 3 give 90, 180 and
                    ' 270 degrees. Two 180-degree turns leave the image as loaded, and any other
                    ' value also leaves it unrotated.
                    If introtate = 0 Then
                        newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                        newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                    ElseIf introtate = 1 Then
                        newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                    ElseIf introtate = 2 Then
                        newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                    ElseIf introtate = 3 Then
                        newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone)
                    End If

                End If

                ' Fit Width recomputes the usable area from the current panel size before scaling.
                If blnFitWidth = True Then
                    pbxpreview.Height = Panel1.Height - 4
                    pbxpreview.Width = Panel1.Width - 4
                    pbxPrevHt = pbxpreview.Height - 30
                    pbxPrevWd = pbxpreview.Width - 30
                    ' Only images wider than the usable width are shrunk. The width becomes
                    ' pbxPrevWd and the height follows the aspect ratio. For example, with
                    ' pbxPrevWd 970 a 2000x1500 image gives ratio 1.333 and ht 970/1.333, which is
                    ' about 727.
                    If newpic.Width > pbxPrevWd Then
                        If newpic.Height > newpic.Height Then
                            ratio = newpic.Height / (newpic.Width)
                            thumbw = pbxPrevWd
                            ht = pbxPrevWd * ratio
                        Else
                            ratio = newpic.Width / (newpic.Height)
                            thumbw = pbxPrevWd
                            ht = pbxPrevWd / ratio
                        End If

                        ' A scaled height more than 18 pixels past the usable height makes the box
                        ' 18 pixels narrower (pbxPrevWd + 12 rather than + 30).
                        If ht > pbxPrevHt + 18 Then
                            pbxpreview.Width = pbxPrevWd + 12
                        Else
                            pbxpreview.Width = pbxPrevWd + 30
                        End If
                        ' The box grows to the scaled height plus 10 when that is taller than the
                        ' panel area. Otherwise it keeps the full panel height.
                        If ht >= pbxPrevHt + 30 Then
                            pbxpreview.Height = ht + 10
                        Else
                            pbxpreview.Height = pbxPrevHt + 30
                        End If

                        ' The thumbnail is a separate image, so the full-size source can be
                        ' disposed once it is built.
                        pbxpreview.Image = newpic.GetThumbnailImage(thumbw, ht, New System.Drawing.Image.GetThumbnailImageAbort(AddressOf Thumbnailabort), Nothing)
                        newpic.Dispose()
                    Else
                        ' An image that already fits the width is shown at its natural size. newwd
                        ' and newht record the size actually displayed.
                        pbxpreview.Image = newpic
                        newwd = newpic.Width
                        newht = newpic.Height
                        If newpic.Height > pbxPrevHt + 18 Then
                            pbxpreview.Width = pbxPrevWd + 12
                        Else
                            pbxpreview.Width = pbxPrevWd + 30
                        End If
                        If newpic.Height < pbxPrevHt + 30 Then
                            pbxpreview.Height = pbxPrevHt + 30
                        Else
                            pbxpreview.Height = newpic.Height + 10
                        End If
                        If newpic.Height <= pbxPrevHt + 18 Then pbxpreview.Width = pbxPrevWd + 30
                    End If


                ElseIf blnFitScreen = True Then '1:Fit Screen 0:Fit Width
                    pbxpreview.Height = Panel1.Height - 4
                    pbxpreview.Width = Panel1.Width - 4
                    pbxPrevHt = pbxpreview.Height - 30
                    pbxPrevWd = pbxpreview.Width - 30

                    ' An image smaller than the usable area on both sides is shown unscaled.
                    If newpic.Height < pbxPrevHt And newpic.Width < pbxPrevWd Then
                        pbxpreview.Image = newpic
                        pbxpreview.Height = pbxPrevHt + 30
                        pbxpreview.Width = pbxPrevWd + 30
                        newwd = newpic.Width
                        newht = newpic.Height

                    Else

                        ' A portrait image has its height capped first, with the width derived
                        ' from the ratio. If that width is still too wide, both sides are shrunk
                        ' by ratio1. A square image takes the landscape branch.
                        If newpic.Height > newpic.Width Then
                            If newpic.Height > pbxPrevHt Then
                                ht = pbxPrevHt
                            Else
                                ht = newpic.Height
                            End If
                            ratio = newpic.Height / (newpic.Width)
                            thumbw = ht / ratio
                            If thumbw > pbxPrevWd Then
                                Dim ratio1 As Double
                                ratio1 = thumbw / pbxPrevWd
                                thumbw = pbxPrevWd
                                ht = ht / ratio1
                            End If
                        Else
                            ' For landscape, the width is capped first and the height derived. For
                            ' example, with a usable area of 800x500, a 1200x1000 image gives
                            ' thumbw 800 and ht 667. That exceeds 500, so ratio1 is 1.334, ht
                            ' becomes 500 and thumbw becomes 600.
                            If newpic.Width > pbxPrevWd Then
                                thumbw = pbxPrevWd
                            Else
                                thumbw = newpic.Width
                            End If

                            ratio = newpic.Width / (newpic.Height)
                            ht = thumbw / ratio

                            If ht > pbxPrevHt Then
                                Dim ratio1 As Double
                                ratio1 = ht / pbxPrevHt
                                ht = pbxPrevHt

                                thumbw = thumbw / ratio1
                            End If
                        End If

                        ' The scaled size is recorded in newwd and newht before the thumbnail
                        ' replaces the source image.
                        newwd = thumbw
                        newht = ht
                        pbxpreview.Height = pbxPrevHt + 30
                        pbxpreview.Width = pbxPrevWd + 30

                        pbxpreview.Image = newpic.GetThumbnailImage(thumbw, ht, New System.Drawing.Image.GetThumbnailImageAbort(AddressOf Thumbnailabort), Nothing)
                        newpic.Dispose()
                    End If

                Else
                    ' With neither fit mode set, the freshly built image is discarded and the
                    ' image already in the box is kept. The box is sized to the larger of the
                    ' panel area and that image plus 10 pixels, and the panel scrolls. The image
                    ' is not Nothing here, because an empty box exits earlier.
                    If newpic IsNot Nothing Then newpic.Dispose()
                    pbxpreview.Height = Panel1.Height - 4
                    pbxpreview.Width = Panel1.Width - 4
                    pbxPrevHt = pbxpreview.Height - 30
                    pbxPrevWd = pbxpreview.Width - 30
                    If pbxpreview.Image.Height <= pbxPrevHt Then
                        pbxpreview.Height = pbxPrevHt + 30
                    Else
                        pbxpreview.Height = pbxpreview.Image.Height + 10
                    End If
                    If pbxpreview.Image.Width <= pbxPrevWd Then
                        pbxpreview.Width = pbxPrevWd + 30
                    Else
                        pbxpreview.Width = pbxpreview.Image.Width + 10
                    End If
                    Panel1.AutoScroll = True
                End If
                blnload = True

                ' formwd and formht remember the form size at the last completed layout.
                formwd = Me.Width
                formht = Me.Height
            End If
            Me.Focus()
        Catch ex As Exception
            ' Errors are logged always and shown to the user only when Show_Error is set.
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a file id to a document path under strDocsPath. On success it sets strfladrs, logs
    ''' an access event, stamps FILEACCESSEDDATE with the server time and updates the file-name
    ''' caption. Returns False after showing a message when the id or the file cannot be found.
    ''' </summary>
    Private Function Open_NextFile(ByVal strflid1 As String) As Boolean
        Try
            Dim strfileextn As String
            Dim strAfid As String
            Dim strDocument As String
            Dim arrstr() As String
            Try
                strAfid = strflid1
                ' The outer Finally runs OptimizeMemory on every exit, including the Return True
                ' path.
                MainModule.OptimizeMemory()
                If MainModule.IsFileFolderExist(strAfid.Substring(0)) = True Then
                    strfileextn = MainModule.GetPath(strAfid, "N")
                    ' GetPath is split on ">". The first part is the stored path and the second
                    ' part supplies the original name and extension. A result without ">" has no
                    ' second element, so the access throws and the inner Catch reports the file as
                    ' missing.
                    arrstr = strfileextn.Split(">")
                    ' ext is assigned before the file is checked, so a failed open still leaves
                    ' ext set to the new document's extension.
                    ext = Path.GetExtension(arrstr(1))

                    Dim imlang, patt As String

                    ' An id longer than 10 characters with no backslash is joined to the folder of
                    ' the stored path. For example, id "ABCDEFGHIJK" with stored path
                    ' "Vol1\Box2\Old" gives "Vol1\Box2\ABCDEFGHIJK" plus ext. Any other id uses
                    ' the stored path plus ext.
                    If strAfid.Length > 10 AndAlso InStr(strAfid, "\") = 0 Then
                        patt = arrstr(0).Substring(0, arrstr(0).LastIndexOf("\") + 1)
                        strDocument = patt & strAfid & ext
                    Else
                        strDocument = arrstr(0) & ext
                    End If


                    imlang = MainModule.strDocsPath & "\" & strDocument
                    If IO.File.Exists(imlang) = True Then
                        strfladrs = imlang
                        MainModule.AddEvent(Path.GetFileNameWithoutExtension(strDocument), 15, False)
                        ' Single quotes in the id are doubled so that they stay inside the SQL
                        ' string literal.
                        objDB.cmdExecuteNonQuery("Update container set FILEACCESSEDDATE ='" & Format(MainModule.GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FILEID ='" & strAfid.Replace("'", "''") & "'", Nothing, Nothing)
                        tbtnFileName.Caption = "File: " & arrstr(1).Substring(arrstr(1).LastIndexOf("\") + 1)
                        tbtnFileName.Hint = imlang.Substring(imlang.LastIndexOf("\") + 1)
                        Return True
                    Else
                        Open_NextFile = False
                        XtraMessageBox.Show(MainModule.Message("A43"), MainModule.strDVTitle, MessageBoxButtons.OK)
                    End If
                Else
                    Open_NextFile = False
                    XtraMessageBox.Show(MainModule.Message("A44"), MainModule.strDVTitle, MessageBoxButtons.OK)
                End If
            Catch ex As Exception
                Open_NextFile = False
                XtraMessageBox.Show(MainModule.Message("A44"), MainModule.strDVTitle, MessageBoxButtons.OK)
                MainModule.WriteLog(ex.ToString)
                If Show_Error = True Then MsgBox(ex.ToString)
            End Try
        Finally
            MainModule.OptimizeMemory()
        End Try
    End Function
    Private Sub tbtnNextPict_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPict.ItemClick
        Try

            Next_Pic()
            Me.Focus()
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Moves to the next document in arrPictureFiles, resetting the rotation and closing the find
    ''' window if it is open. At the last index it does nothing.
    ''' </summary>
    Private Sub Next_Pic()
        Try
            introtate = 0
            If blnfrmfind = True Then objFrmFind.Close()
            ' When blndisable is set, the navigation buttons are left as they are.
            If blndisable = False Then
                If arrPictureFiles.Count > 1 Then
                    tbtnPrevPict.Enabled = True
                Else

                    tbtnPrevPict.Enabled = False
                End If
            End If
            If ipic + 1 < arrPictureFiles.Count Then
                ipic += 1
                strFileId = CStr(arrPictureFiles(ipic))
                If blndisable = False Then
                    If ipic = arrPictureFiles.Count - 1 Then tbtnNextPict.Enabled = False
                End If
                ' ext still holds the extension of the document being left, because Open_NextFile
                ' has not run yet. The unsaved-changes message therefore refers to the current
                ' PDF.
                If ext.ToLower = ".pdf" AndAlso AxVSPDFEditViewer.Changed Then
                    XtraMessageBox.Show(MainModule.Message("A207"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' The PDF viewer is hidden and the box cleared before the next file loads, so the
                ' old content does not show through.
                If ext.ToLower = ".pdf" Then AxVSPDFEditViewer.Visible = False : pbxpreview.Image = Nothing
                If Open_NextFile(strFileId) = True Then
                    If ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                        ipgcnt = EZTwain.DIB_GetFilePageCount(strfladrs)
                        btnSearch.Visibility = BarItemVisibility.Always
                        btnPgLytCont.Visibility = BarItemVisibility.Always
                        btnPglytSingle.Visibility = BarItemVisibility.Always
                    ElseIf ext.ToLower = ".pdf" Then
                        Dim doc As New VSPDFDoc
                        doc.loadFromFile(strfladrs, "")
                        ipgcnt = doc.getPageCount
                        ' A PDF that reports zero pages is marked as -1, which closes the form
                        ' after the message below.
                        If ipgcnt = 0 Then ipgcnt = -1
                        btnSearch.Visibility = BarItemVisibility.Never
                        btnPgLytCont.Visibility = BarItemVisibility.Never
                        btnPglytSingle.Visibility = BarItemVisibility.Never
                    Else
                        ipgcnt = 1
                        btnSearch.Visibility = BarItemVisibility.Always
                        btnPgLytCont.Visibility = BarItemVisibility.Always
                        btnPglytSingle.Visibility = BarItemVisibility.Always
                    End If
                    ' icntr is reset so that the new document starts from its first page.
                    icntr = 0
                    If ipgcnt = -1 Then
                        XtraMessageBox.Show(Me, MainModule.Message("A165"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                        Exit Try
                    End If
                    ' Clearing blnload makes the resize handler skip layout until the preview sets
                    ' it again.
                    blnload = False
                    show_preview()
                Else
                    pbxpreview.Image = Nothing
                End If
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub tbtnPrevPict_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPict.ItemClick
        Try
            Prev_Pic()
            Me.Focus()
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of Next_Pic that steps ipic back by one, doing nothing at index 0. It enables the
    ''' Next button without checking blndisable and leaves blnload unchanged before calling
    ''' show_preview.
    ''' </summary>
    Private Sub Prev_Pic()
        Try
            introtate = 0

            If blnfrmfind = True Then objFrmFind.Close()
            If arrPictureFiles.Count > 1 Then
                tbtnNextPict.Enabled = True
            Else
                tbtnNextPict.Enabled = False
            End If
            If ipic - 1 >= 0 Then
                ipic -= 1
                strFileId = CStr(arrPictureFiles(ipic))
                If ipic = 0 Then tbtnPrevPict.Enabled = False
                If ext.ToLower = ".pdf" AndAlso AxVSPDFEditViewer.Changed Then
                    XtraMessageBox.Show(MainModule.Message("A207"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                If ext.ToLower = ".pdf" Then AxVSPDFEditViewer.Visible = False : pbxpreview.Image = Nothing
                ' Page count comes from EZTwain for TIFF and from VSPDFDoc for PDF, while other
                ' formats count as a single page. The search and page-layout buttons are hidden
                ' only for PDFs.
                If Open_NextFile(strFileId) = True Then
                    If ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                        ipgcnt = EZTwain.DIB_GetFilePageCount(strfladrs)
                        Me.btnSearch.Visibility = BarItemVisibility.Always
                        Me.btnPgLytCont.Visibility = BarItemVisibility.Always
                        Me.btnPglytSingle.Visibility = BarItemVisibility.Always
                    ElseIf ext.ToLower = ".pdf" Then
                        Dim doc As New VSPDFDoc
                        doc.loadFromFile(strfladrs, "")
                        ipgcnt = doc.getPageCount
                        If ipgcnt = 0 Then ipgcnt = -1
                        btnSearch.Visibility = BarItemVisibility.Never
                        btnPgLytCont.Visibility = BarItemVisibility.Never
                        btnPglytSingle.Visibility = BarItemVisibility.Never
                    Else
                        ipgcnt = 1
                        Me.btnSearch.Visibility = BarItemVisibility.Always
                        Me.btnPgLytCont.Visibility = BarItemVisibility.Always
                        Me.btnPglytSingle.Visibility = BarItemVisibility.Always
                    End If
                    icntr = 0
                    If ipgcnt = -1 Then
                        XtraMessageBox.Show(Me, MainModule.Message("A165"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                        Exit Try
                    End If
                    show_preview()
                Else
                    pbxpreview.Image = Nothing
                End If
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Re-renders the current image fitted to the width, using the pbxPrevWd and pbxPrevHt values
    ''' from the last layout rather than recomputing them from the panel.
    ''' </summary>
    Private Sub tbtbFitwidth_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtbFitwidth.ItemClick
        Try
            Dim thumbw, ht As Integer
            Dim newpic As Image
            ' For a non-PDF document with nothing shown there is nothing to fit.
            If ext.ToLower <> ".pdf" AndAlso pbxpreview.Image Is Nothing Then Exit Try
            ' PDFs switch the viewer's zoom mode and set blnFitWidth, with no bitmap work.
            If ext.ToLower = ".pdf" Then AxVSPDFEditViewer.ZoomMode = TxVSZoomMode.vsZoomMode_FIT_PAGE_WIDTH : blnFitWidth = True : Me.Focus() : Exit Try
            If ext.ToLower = ".tif" Or ext.ToLower = ".tiff" Then
                Dim p As IntPtr
                If introtate > 0 Then
                    p = getimage()
                    Dim pr As IntPtr = EZTwain.DIB_Rotate90(p, introtate)
                    Dim hbm As IntPtr = EZTwain.DIB_ToDibSection(pr)
                    newpic = Image.FromHbitmap(hbm)
                    DeleteObject(hbm)
                    EZTwain.DIB_Free(pr)
                    EZTwain.DIB_Free(p)
                ElseIf introtate = 0 Then
                    Dim p1 As IntPtr
                    p1 = getimage()
                    Dim hbm1 As IntPtr = EZTwain.DIB_ToDibSection(p1)
                    newpic = Image.FromHbitmap(hbm1)
                    DeleteObject(hbm1)
                    EZTwain.DIB_Free(p1)
                End If
            Else
                If ext.ToLower = ".ico" Then
                    Dim ico As Icon
                    ico = New Icon(strfladrs)
                    newpic = ico.ToBitmap()
                    ico.Dispose()
                    newpic.Dispose()
                End If
                newpic = Image.FromFile(strfladrs)

                If introtate = 0 Then
                    newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                    newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 1 Then
                    newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                ElseIf introtate = 2 Then
                    newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                ElseIf introtate = 3 Then
                    newpic.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone)
                End If

            End If

            ' Here, unlike the resize handler, the portrait test compares height with width. For
            ' example, a 1000x2000 image with pbxPrevWd 800 gives ratio 2 and ht 1600.
            If newpic.Width > pbxPrevWd Then
                If newpic.Height > newpic.Width Then
                    ratio = newpic.Height / (newpic.Width)
                    thumbw = pbxPrevWd
                    ht = pbxPrevWd * ratio
                Else
                    ratio = newpic.Width / (newpic.Height)
                    thumbw = pbxPrevWd
                    ht = pbxPrevWd / ratio
                End If
                If ht > pbxPrevHt + 18 Then
                    pbxpreview.Width = pbxPrevWd + 12
                Else
                    pbxpreview.Width = pbxPrevWd + 30
                End If
                If ht >= pbxPrevHt + 30 Then
                    ' The box takes the scaled height exactly, without the 10-pixel margin used by
                    ' the resize handler.
                    pbxpreview.Height = ht
                Else
                    pbxpreview.Height = pbxPrevHt + 30
                End If
                pbxpreview.Image = newpic.GetThumbnailImage(thumbw, ht, New System.Drawing.Image.GetThumbnailImageAbort(AddressOf Thumbnailabort), Nothing)
                newpic.Dispose()
                newwd = thumbw
                newht = ht
            Else
                pbxpreview.Image = newpic
                newwd = newpic.Width
                newht = newpic.Height
                If newpic.Height > pbxPrevHt + 18 Then
                    pbxpreview.Width = pbxPrevWd + 12
                Else
                    pbxpreview.Width = pbxPrevWd + 30
                End If
                If newpic.Height < pbxPrevHt + 30 Then
                    pbxpreview.Height = pbxPrevHt + 30
                Else
                    pbxpreview.Height = newpic.Height + 10
                End If
            End If

            ' Undocking lets the explicit width and height take effect inside the scrolling panel.
            pbxpreview.Dock = System.Windows.Forms.DockStyle.None
            Panel1.AutoScroll = True
            ' blnFitWidth is set so that later resizes keep the fit-width layout.
            blnFitWidth = True
            MainModule.OptimizeMemory()
            Me.Focus()

        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region
#Region "Save Location and size of Form on form closing"
    ''' <summary>
    ''' Saves the window size, position and state for the next preview. Each page's handle from
    ''' getimage is freed where it is used, so Hdib1 is not freed again here.
    ''' </summary>
    Private Sub frmPreviewPdf_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            ' istate is 1 for maximized and 0 otherwise, and it is stored as the fifth field of
            ' PreviewSize.
            If Me.WindowState = FormWindowState.Maximized Then
                istate = 1
            Else
                istate = 0
            End If
            ' A minimized form is not saved, so its collapsed bounds never overwrite the last good
            ' geometry. The stored value reads as width, height, x, y, state, for example
            ' "1024,768,10,20,1".
            If Me.WindowState <> FormWindowState.Minimized Then
                MainModule.PreviewSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X.ToString & "," & Me.Location.Y.ToString & "," & istate
            End If
            MainModule.OptimizeMemory()
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

End Class
End Namespace
