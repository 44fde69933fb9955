' Shows one stored document in a GdPicture viewer, with a thumbnail strip, page navigation, zoom,
' rotation, printing, find, checkout and docked profile and notes panels. The constructor restores
' the window size and position from the comma-separated PreviewSize string, and FormClosing writes
' it back together with the dock layout. Load picks local mode (explorer root tag "LC") or
' repository mode, fills four parallel ArrayLists from the main grid's viewable rows, displays the
' file and starts the thumbnail build. Next and previous move the shared index ipic through those
' lists, and each move downloads the chosen file into the temp folder before showing it.
' Thumbnails are started from a worker thread but built on the UI thread through Invoke, and they
' stop early once blnThreadStoped is set.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports GdPicture
Imports System.io
Imports DevExpress.XtraPrinting
Imports GalbeRio
Namespace ZenvaVan
Public Class frmPDFViewer

    ''' <summary>
    ''' Remembers the zoom the user last chose, so MoveFileTo can reapply it to each newly opened
    ''' file and Resize can refit FitToPage.
    ''' </summary>
    Public Enum PageSize
        FitToWidth
        ActualSize
        FitToPage
    End Enum

    ''' <summary>
    ''' True when the focused explorer node's root tag is "LC". The file then comes from the grid's
    ''' Path column, and profile, notes, checkout and the sibling list are all unused.
    ''' </summary>
    Dim blnlc As Boolean
    ''' <summary>
    ''' showEditor and MovedFileID are set only by checkout, just before DialogResult is set to OK,
    ''' so the caller can open the checked-out file.
    ''' </summary>
    Public showEditor As Boolean
    Public MovedFileID As String
    Dim oGdPictureImaging As New GdPictureImaging
    ''' <summary>
    ''' Number of thumbnails generated so far. It must be 0 before each thumbnail build because the
    ''' loop only renders while it equals the page index.
    ''' </summary>
    Dim m_CurrentThumbnail As Integer
    ''' <summary>
    ''' Full local path that DisplayFromFile opens.
    ''' </summary>
    Dim strfladrs As String
    ''' <summary>
    ''' File name as given to the constructor or as returned by GetPath. ShowFileName and checkout
    ''' use only the part after the last backslash.
    ''' </summary>
    Dim strflname As String
    ''' <summary>
    ''' Extension of the current file. Only Open_NextFile sets it (Load uses a local of the same
    ''' name), and MoveFileTo uses it to show Find only for ".pdf".
    ''' </summary>
    Dim ext As String
    Dim strFileId As String
    ''' <summary>
    ''' Set from the constructor's third argument. When True no sibling list is built, previous and
    ''' next stay disabled, and notes are read straight from the container table.
    ''' </summary>
    Dim blndisable As Boolean
    ''' <summary>
    ''' Parallel lists: the same index refers to the same grid row in all four, and ipic indexes
    ''' them together.
    ''' </summary>
    Dim arrPictureFiles, arrNotes, arrSecurityID, arrOwnerID As New ArrayList
    Private ipic As Integer
    Dim th As Threading.Thread
    Private pg As PageSize
    ''' <summary>
    ''' Raised while ShowPageNo selects a thumbnail in code, so SelectedIndexChanged does not
    ''' display the page a second time.
    ''' </summary>
    Dim blnLockEvent As Boolean
    ''' <summary>
    ''' Checked on every thumbnail loop pass. FormClosing sets it so the build ends; MoveFileTo
    ''' clears it before starting a new build.
    ''' </summary>
    Dim blnThreadStoped As Boolean

    Private Delegate Sub Display()
    ''' <summary>
    ''' Delegate passed to Invoke so that the thumbnail work touches the controls only on the UI
    ''' thread.
    ''' </summary>
    Dim addThumb As Display = AddressOf thDisplayThumbnails
    ''' <summary>
    ''' The find form is created at most once and then reused. blnfrmfind records that it exists,
    ''' and MoveFileTo closes it before switching files.
    ''' </summary>
    Dim objFrmFind As frmpdfFind
    Public blnfrmfind As Boolean = False

    ''' <summary>
    ''' Saves the layout for the next viewer. The thumbnail dock is stored as one letter (H, A or
    ''' V). The profile dock is stored as a letter plus two digits for the profile and notes panels,
    ''' so "V10" means visible, profile shown and notes hidden.
    ''' </summary>
    Sub frmPDFViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim intwindowstate As Int16
            ' Set before the document is closed so that a running thumbnail loop leaves on its
            ' next check instead of asking for pages of a closed document.
            blnThreadStoped = True

            GdViewer1.CloseDocument()

            Dim strvalue As String
            If dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                editXml("pdfviewthumbnail", "H")
            ElseIf dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                editXml("pdfviewthumbnail", "A")
            ElseIf dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                editXml("pdfviewthumbnail", "V")
            End If

            strvalue = IIf(pnlProfile.Visible = True, "1", "0") & IIf(DocNotesWindow.Visible = True, "1", "0")
            If dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                editXml("pdfviewprofile", "H" & strvalue)
            ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                ' An auto-hidden panel is shown first and the flags are read again, because a
                ' child's Visible reads False while its container is not shown. Load restores "A"
                ' the same way, by going through Visible.
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                strvalue = IIf(pnlProfile.Visible = True, "1", "0") & IIf(DocNotesWindow.Visible = True, "1", "0")
                editXml("pdfviewprofile", "A" & strvalue)
            ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                editXml("pdfviewprofile", "V" & strvalue)
            End If

            ' PreviewSize is "width,height,x,y,maximized".
            If Me.WindowState = FormWindowState.Maximized Then
                intwindowstate = 1
            Else
                intwindowstate = 0
            End If

            If Me.WindowState <> FormWindowState.Minimized Then
                If intwindowstate = 1 Then
                    ' When maximized, the stored normal size and position are kept and only the
                    ' flag changes: "800,600,10,20,0" becomes "800,600,10,20,1". This needs
                    ' PreviewSize to already hold at least four parts. A minimized window leaves
                    ' the value untouched.
                    PreviewSize = PreviewSize.Split(",")(0).ToString & "," & PreviewSize.Split(",")(1).ToString & "," & PreviewSize.Split(",")(2).ToString & "," & PreviewSize.Split(",")(3).ToString & "," & intwindowstate
                Else
                    PreviewSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & intwindowstate
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' strFilePath is the file name under the temp folder, strFileId is the container id, and
    ''' blnflg becomes blndisable.
    ''' </summary>
    Sub New(ByVal strFilePath As String, ByVal strFileId As String, Optional ByVal blnflg As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        strflname = strFilePath
        blndisable = blnflg
        Me.strFileId = strFileId
        Me.Text = " " & strDVTitleClient & " - " & "Viewer"
        GdViewer1.BringToFront()

        ' An empty setting becomes all zeros, which maximizes the window because width and height
        ' are both 0.
        If PreviewSize = "" Then PreviewSize = "0,0,0,0,0"
        Dim strarr() As String = PreviewSize.Split(",")
        ' The parts are strings compared and converted to numbers implicitly. For example,
        ' "800,600,10,20,0" gives a normal 800x600 window at (10,20), and any value whose fifth
        ' part is 1 maximizes.
        If strarr(4) = 1 Or (strarr(0) = 0 And strarr(1) = 0) Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Normal
            Me.Size = New System.Drawing.Size(strarr(0), strarr(1))
            Me.Location = New System.Drawing.Point(strarr(2), strarr(3))
        End If

    End Sub

    Sub frmPDFViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GdViewer1.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY")

            LoadApplicationIcon(Me)
            ' Local-copy mode is chosen from the root of the focused explorer node, not from the
            ' file itself.
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                blnlc = True
            Else
                blnlc = False
            End If

            If blnlc = False Then
                ' The profile loads read-only, with editing only through cmdEditProfile. A failure
                ' here is only logged, so the document is still shown.
                Try
                    ProfileProperties1.clear_lkpProfile()
                    ProfileProperties1.GetLookupData(strFileId, True)
                    miProfile.Enabled = True
                    ProfileProperties1.AllowEdit = False
                    btnCancel.Visible = False
                    btnSaveProfile.Visible = False
                    ProfileProperties1.Show_lkpProfile = False
                    If (ProfileProperties1.dtProp.Rows.Count > 0) Then
                        ' Ampersands are doubled so the title shows them literally instead of
                        ' treating them as mnemonic markers.
                        ProfileWindow.Text = "Document Profile: " & Replace(ProfileProperties1.dtProp.Rows(0)("ProfileName"), "&", "&&")
                    End If
                    ProfileProperties1.RightPanelProfile = True
                Catch ex As Exception
                    WriteLog("Error in loading profile property")
                End Try
                ' Files are read from the Melranex folder under the user's temp path.
                strfladrs = Path.GetTempPath() & "Melranex\" & strflname
            Else
                ' Local files have no container id, so the id is cleared and the path is taken
                ' from the focused grid row. The profile, notes and checkout controls are
                ' disabled.
                strFileId = ""
                strfladrs = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                miProfile.Enabled = False
                miProfile.Checked = False
                miDocNotes.Enabled = False
                miDocNotes.Checked = False
                btnCheckout.Enabled = False
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
            ' Clears the viewer and the thumbnail list so the ListView item indexes line up with
            ' the pages of the new document.
            CloseDocument()

            ListView1.LargeImageList = ImageList1
            ' The library's own password prompt is turned off; GdViewer1_PdfPasswordRequest
            ' supplies the password from the application's dialog instead.
            GdViewer1.PDFShowDialogForPassword = False

            GdViewer1.DisplayFromFile(strfladrs)
            ' A page count of 0 means the file could not be shown, so the user is told and the
            ' form closes.
            If GdViewer1.PageCount = 0 Then
                XtraMessageBox.Show(Me, Message("A165"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
                Exit Sub
            End If

            btnFitWidth.Down = False
            btnActualSize.Down = False
            btnFitPage.Down = True

            ' Very small pages (both sides under 50) are shown at actual size. Otherwise the Fit
            ' Page button is pressed.
            If GdViewer1.PageHeight < 50 And GdViewer1.PageWidth < 50 Then
                GdViewer1.ZoomMode = ViewerZoomMode.ActualSize
                btnActualSize.Down = True
                btnFitPage.Down = False
            End If
            ' pg mirrors the viewer's current zoom mode so that MoveFileTo can reapply it.
            If GdViewer1.ZoomMode = ViewerZoomMode.FitWidth Then
                pg = PageSize.FitToWidth
            ElseIf GdViewer1.ZoomMode = ViewerZoomMode.ActualSize Then
                pg = PageSize.ActualSize
            ElseIf GdViewer1.ZoomMode = ViewerZoomMode.FitPage Then
                pg = PageSize.FitToPage
            End If

            If Not blndisable Then
                If blnlc = False Then
                    Dim i As Integer
                    Dim ext As String
                    ' Builds the navigation list from every grid row the GdPicture viewer can
                    ' open, in grid order. A shortcut such as "report.pdf.lnk" is judged by its
                    ' inner extension: ".lnk" is removed to give "report.pdf" and then ".pdf" is
                    ' taken.
                    For i = 0 To objMain.gvActiveView.RowCount - 1
                        ext = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(i, "Name").ToString())
                        If ext.ToLower.EndsWith(".lnk") Then
                            ext = objMain.gvActiveView.GetRowCellValue(i, "Name").ToString().ToLower.Replace(".lnk", "")
                            ext = Path.GetExtension(ext)
                        End If
                        If CanOpenbyGDPictureViewer(ext) Then
                            ' A linked row contributes its LinkTo target, so navigation and notes
                            ' act on the real file rather than on the link row.
                            If objMain.gvActiveView.GetRowCellValue(i, "LinkTo") Is DBNull.Value Then
                                arrPictureFiles.Add(objMain.gvActiveView.GetRowCellValue(i, "ID"))
                            Else
                                arrPictureFiles.Add(objMain.gvActiveView.GetRowCellValue(i, "LinkTo"))
                            End If
                            arrNotes.Add(objMain.gvActiveView.GetRowCellValue(i, "Notes"))
                            arrSecurityID.Add(objMain.gvActiveView.GetRowCellValue(i, "SEID"))
                            arrOwnerID.Add(objMain.gvActiveView.GetRowCellValue(i, "OWNERID"))
                        End If
                    Next
                    ' With a single viewable file, both next and previous are disabled.
                    If arrPictureFiles.Count = 1 Or blndisable = True Then
                        tbtnNextPict.Enabled = False
                        tbtnPrevPict.Enabled = False
                    End If

                    ' The start position of the current id decides which ends are disabled: the
                    ' last item disables Next and the first disables Previous.
                    If arrPictureFiles.IndexOf(strFileId) = arrPictureFiles.Count - 1 Then
                        tbtnNextPict.Enabled = False
                    End If
                    If arrPictureFiles.IndexOf(strFileId) = 0 Then
                        tbtnPrevPict.Enabled = False
                    End If

                    ' The current file must be in the list. Its position becomes ipic, and the
                    ' notes window is loaded from the parallel lists at that index.
                    ipic = arrPictureFiles.IndexOf(Path.GetFileName(strFileId))

                    DocNotesWindow.FileFolderId = arrPictureFiles(ipic)
                    DocNotesWindow.Notes = arrNotes(ipic).ToString
                    DocNotesWindow.SecurityID = arrSecurityID(ipic)
                    DocNotesWindow.OWNERID = arrOwnerID(ipic)
                    ShowFileName()
                End If
            Else
                ShowFileName()
                tbtnPrevPict.Enabled = False
                tbtnNextPict.Enabled = False

                Dim dtnotes As DataTable
                ' With no sibling list, the notes, security and owner come from the container row.
                ' Single quotes in the id are doubled for the SQL literal.
                dtnotes = objDB.cmdDataTable("Select fileid, linkto,SECURITYID,ownerid,notes from container where fileid='" & Replace(strFileId, "'", "''") & "'")
                If dtnotes.Rows.Count > 0 Then
                    ' As in the list, the LinkTo target is preferred when it is set, and a null
                    ' note becomes an empty string.
                    If Not IsDBNull(dtnotes.Rows(0).Item("linkto")) Then
                        DocNotesWindow.FileFolderId = dtnotes.Rows(0).Item("linkto")
                    Else
                        DocNotesWindow.FileFolderId = dtnotes.Rows(0).Item("fileid")
                    End If

                    DocNotesWindow.SecurityID = dtnotes.Rows(0).Item("SECURITYID")
                    DocNotesWindow.OWNERID = dtnotes.Rows(0).Item("ownerid")

                    If IsDBNull(dtnotes.Rows(0).Item("notes")) Then
                        DocNotesWindow.Notes = ""
                    Else
                        DocNotesWindow.Notes = dtnotes.Rows(0).Item("notes")
                    End If
                End If
            End If
            ShowPageNo()
            m_CurrentThumbnail = 0

            GdViewer1.BringToFront()
            dcThumbnai.SendToBack()

            ' Restores the thumbnail dock. "A" is shown first and then set to AutoHide; a missing
            ' or other value leaves the designer state unchanged.
            Dim strvalue As String = getXml("pdfviewthumbnail")
            If strvalue = "V" Then
                dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                miThumbnail.Checked = True
            ElseIf strvalue = "H" Then
                dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                miThumbnail.Checked = False
            ElseIf strvalue = "A" Then
                dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                miThumbnail.Checked = True
            End If

            ' Expects the three-character form that FormClosing writes: a dock letter, then a
            ' profile digit, then a notes digit.
            strvalue = getXml("pdfviewprofile")
            If strvalue.Substring(1, 1) = "1" Then
                pnlProfile.Visible = True
                miProfile.Checked = True
            Else
                pnlProfile.Visible = False
                miProfile.Checked = False
            End If

            If strvalue.Substring(2, 1) = "1" Then
                DocNotesWindow.Visible = True
                miDocNotes.Checked = True
            Else
                DocNotesWindow.Visible = False
                miDocNotes.Checked = False
            End If

            ' With both panels off, the dock stays hidden whatever letter was saved, and both menu
            ' checks are cleared.
            If DocNotesWindow.Visible = False And pnlProfile.Visible = False Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                miDocNotes.Checked = False
                miProfile.Checked = False
            ElseIf strvalue.Substring(0, 1) = "V" Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            ElseIf strvalue.Substring(0, 1) = "H" Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                miDocNotes.Checked = False
                miProfile.Checked = False
            ElseIf strvalue.Substring(0, 1) = "A" Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
            End If
            GdViewer1.BringToFront()
            ' Starts the thumbnail build once the layout is restored. The thread only marshals the
            ' work back to this form.
            th = New Threading.Thread(New Threading.ThreadStart(AddressOf DisplayThumbnails))
            th.Start()
            Me.Text = strDVTitleClient & " - " & "Document Preview"
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the next ("N") or previous ("P") file, opens it and refreshes the notes, zoom,
    ''' profile and thumbnails. The index stops at the ends. For example, with 3 files and ipic 1,
    ''' "N" gives ipic 2, disables Next and enables Previous.
    ''' </summary>
    Private Sub MoveFileTo(ByVal moveto As String)
        Try
            ' The find form searches the current document, so it is closed before the document
            ' changes.
            If blnfrmfind = True Then
                objFrmFind.Close()
            End If
            If blndisable = False Then
                If moveto = "N" Then
                    If arrPictureFiles.Count > 1 Then
                        tbtnPrevPict.Enabled = True
                    Else
                        tbtnPrevPict.Enabled = False
                    End If

                    If ipic + 1 < arrPictureFiles.Count Then
                        ipic = ipic + 1
                        If blndisable = False Then
                            If ipic = arrPictureFiles.Count - 1 Then
                                tbtnNextPict.Enabled = False
                            End If
                        End If
                    End If
                ElseIf moveto = "P" Then
                    If arrPictureFiles.Count > 1 Then
                        tbtnNextPict.Enabled = True
                    Else
                        tbtnNextPict.Enabled = False
                    End If
                    If ipic - 1 >= 0 Then
                        ipic = ipic - 1
                        If blndisable = False Then
                            If ipic = 0 Then
                                tbtnPrevPict.Enabled = False
                            End If
                        End If

                    End If
                End If

                ' The file at ipic is reopened even when ipic did not move at a list end.
                strFileId = arrPictureFiles(ipic)

                If Open_NextFile(strFileId) Then
                    DocNotesWindow.FileFolderId = strFileId
                    ' A scalar result of "-1" is treated as no notes.
                    Dim notes As String = objDB.cmdExecuteScalar("Select notes from container where fileid='" & Replace(strFileId, "'", "''") & "'")
                    If notes = "-1" Then
                        DocNotesWindow.Notes = ""
                    Else
                        DocNotesWindow.Notes = notes
                    End If
                    DocNotesWindow.SecurityID = arrSecurityID(ipic)
                    DocNotesWindow.OWNERID = arrOwnerID(ipic)
                    ' Find is offered only for PDF files.
                    If ext.ToLower = ".pdf" Then
                        btnFind.Visibility = BarItemVisibility.Always
                    Else
                        btnFind.Visibility = BarItemVisibility.Never
                    End If

                    CloseDocument()
                    Dim status As GdPictureStatus
                    ' DisplayFromFile's status is checked here, whereas Load checks the page
                    ' count.
                    status = GdViewer1.DisplayFromFile(strfladrs)

                    If Not status = GdPictureStatus.OK Then
                        XtraMessageBox.Show(Me, Message("A165"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ShowPageNo()
                        Exit Sub
                    Else
                        btnFitWidth.Down = False
                        btnActualSize.Down = False
                        btnFitPage.Down = True

                        ' As in Load, tiny pages force actual size; this also replaces the
                        ' remembered zoom choice.
                        If GdViewer1.PageHeight < 50 And GdViewer1.PageWidth < 50 Then
                            pg = PageSize.ActualSize
                            btnActualSize.Down = True
                            btnFitPage.Down = False
                        End If

                        ' Reapplies the remembered zoom by calling the button handlers directly.
                        ' They do not use their arguments, so passing Nothing is enough.
                        Select Case pg
                            Case PageSize.ActualSize
                                btnActualSize_ItemClick(Nothing, Nothing)
                            Case PageSize.FitToPage
                                btnFitPage_ItemClick(Nothing, Nothing)
                            Case PageSize.FitToWidth
                                btnFitWidth_ItemClick(Nothing, Nothing)
                        End Select

                        ' Reloads the read-only profile for the new id, the same steps Load takes.
                        ProfileProperties1.clear_lkpProfile()
                        ProfileProperties1.GetLookupData(strFileId, True)
                        miProfile.Enabled = True
                        ProfileProperties1.AllowEdit = False
                        btnCancel.Visible = False
                        btnSaveProfile.Visible = False
                        ProfileProperties1.Show_lkpProfile = False
                        If (ProfileProperties1.dtProp.Rows.Count > 0) Then
                            ProfileWindow.Text = "Document Profile: " & Replace(ProfileProperties1.dtProp.Rows(0)("ProfileName"), "&", "&&")
                        End If

                        ProfileProperties1.RightPanelProfile = True
                        ' The counter and the stop flag are reset before the new build;
                        ' thDisplayThumbnails renders nothing unless the counter starts at 0.
                        m_CurrentThumbnail = 0
                        blnThreadStoped = False
                        th = New Threading.Thread(New Threading.ThreadStart(AddressOf DisplayThumbnails))
                        th.Start()
                    End If
                Else
                    ' On failure the viewer is emptied and the notes window is pointed at id "-1"
                    ' with empty text.
                    GdViewer1.CloseDocument()
                    DocNotesWindow.FileFolderId = "-1"
                    DocNotesWindow.Notes = ""
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the file with the given id into the temp folder and points strflname and strfladrs
    ''' at it. It returns True on success; it returns False after a rights or existence message, and
    ''' also after an exception, which leaves the function with its default value. The read right is
    ''' checked with the security and owner ids at ipic, so the caller must set ipic first.
    ''' </summary>
    Private Function Open_NextFile(ByVal strflid1 As String) As Boolean
        Try
            Dim strflid As String
            strflid = strflid1
            OptimizeMemory()
            If FileFolderRight(arrSecurityID(ipic), arrOwnerID(ipic), SQLModule.RIGHT.READ) = True Then
                If IsFileFolderExist(strflid.Substring(0)) Then

                    ' GetPath's result is split on ">": part 0 is the stored path without
                    ' extension and part 1 is the file name. The extension comes from part 1.
                    Dim arr1() As String = GetPath(strflid).Split(">")

                    ext = Path.GetExtension(arr1(1))
                    Dim shareflnm As String
                    ' An id longer than 10 characters with no backslash replaces the last segment
                    ' of the stored path. For example, part 0 "D:\store\x1", id "ABCDEFGHIJK" and
                    ' ".pdf" give "D:\store\ABCDEFGHIJK.pdf". Otherwise the extension is simply
                    ' appended to part 0.
                    If strflid.Length > 10 AndAlso InStr(strflid, "\", CompareMethod.Binary) = 0 Then
                        shareflnm = (arr1(0).Substring(0, arr1(0).LastIndexOf("\") + 1) & strflid & ext)
                    Else
                        shareflnm = arr1(0) & ext
                    End If
                    ' Sends the "DOW5" request with the server path, ended by ">", then sets the
                    ' source and target names before DownloadFile fetches the copy.
                    mySocket.SendMessage(mySocket.clientsocket, ("DOW5" & shareflnm.ToString & ">"))
                    mySocket.strSourcePhysicalPath = shareflnm.ToString
                    mySocket.strFileNamePath = arr1(1).ToString
                    mySocket.DownloadFile()
                    OptimizeMemory()
                    ' Records a Viewed audit event for the file name and stamps the access date
                    ' with the server time as "MM-dd-yyyy H:mm:ss".
                    AddEvent(Path.GetFileNameWithoutExtension(shareflnm), AuditEvent.Viewed, 2)
                    objDB.cmdExecuteNonQuery("Update container set FILEACCESSEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FILEID ='" & Replace(strflid, "'", "''") & "'")
                    strflname = arr1(1)
                    strfladrs = Path.GetTempPath & "Melranex\" & strflname
                    ShowFileName()
                    Return True
                Else
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK)
                    Return False
                End If
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
            Exit Function
        Finally
            OptimizeMemory()
        End Try
    End Function

    Private Sub ShowFileName()
        Try
            ' Shows only the text after the last backslash. A name without one gives LastIndexOf
            ' -1, so the whole name is shown.
            tbtnFileName.Caption = "File: " & strflname.Substring(strflname.LastIndexOf("\") + 1)
            tbtnFileName.Hint = strflname.Substring(strflname.LastIndexOf("\") + 1)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Updates the "Page: n of m" caption and the navigation buttons, and selects the thumbnail for
    ''' the current page. On page 3 of 3, Next and Last are disabled and First and Previous are
    ''' enabled.
    ''' </summary>
    Private Sub ShowPageNo()
        Try
            tbstNoOfPage.Caption = "Page: " & GdViewer1.CurrentPage.ToString & " of " & GdViewer1.PageCount.ToString
            If GdViewer1.CurrentPage = GdViewer1.PageCount Then
                tbtnNextPg.Enabled = False
                tbtnLastPg.Enabled = False
            Else
                tbtnNextPg.Enabled = True
                tbtnLastPg.Enabled = True
            End If

            If GdViewer1.CurrentPage = 1 Then
                tbtnPrevPg.Enabled = False
                tbtnFirstPg.Enabled = False
            Else
                tbtnPrevPg.Enabled = True
                tbtnFirstPg.Enabled = True
            End If
            ' The thumbnail may not exist yet while the build is still running, so it is selected
            ' only when the ListView already holds that index.
            If ListView1.Items.Count > GdViewer1.CurrentPage - 1 Then
                blnLockEvent = True
                ListView1.Items.Item(GdViewer1.CurrentPage - 1).Selected = True
                blnLockEvent = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes the current document and resets the viewer to single-page mode with wheel scrolling.
    ''' It also empties the thumbnail images and items; their 85x110 size matches the thumbnails
    ''' built below.
    ''' </summary>
    Private Sub CloseDocument()
        Try
            GdViewer1.CloseDocument()
            GdViewer1.MouseMode = ViewerMouseMode.Thumbnail
            GdViewer1.MouseWheelMode = ViewerMouseWheelMode.Scroll

            GdViewer1.ContinuousViewMode = False
            ImageList1.ImageSize = New System.Drawing.Size(85, 110)
            ImageList1.Images.Clear()
            ListView1.Items.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Runs on the worker thread. Invoke runs the whole build on the UI thread and blocks this
    ''' thread until it finishes.
    ''' </summary>
    Private Sub DisplayThumbnails()
        Me.Invoke(addThumb)
    End Sub

    ''' <summary>
    ''' Builds one 85x110 thumbnail per page in page order. The DoEvents call on each pass keeps the
    ''' form responsive, which also lets FormClosing or navigation set blnThreadStoped mid-build.
    ''' </summary>
    Private Sub thDisplayThumbnails()
        Try
            SetThreadSkin()
            For i As Integer = 1 To GdViewer1.PageCount
                If blnThreadStoped = True Then Exit Sub
                m_CurrentThumbnail += 1

                ' The counter starts at 0 and rises with i, so pages render only when the counter
                ' was reset first. For a 3-page file the counter goes 1, 2, 3 in step with i.
                If m_CurrentThumbnail = i Then
                    Dim imgID As Integer = GdViewer1.GetPageThumbnail(85, 110, m_CurrentThumbnail, Color.Gray)
                    If imgID <> 0 Then
                        Dim hqThumbnailID As Integer = oGdPictureImaging.CreateThumbnailHQ(imgID, 85, 110, Color.Gray)
                        ' The high-quality thumbnail is copied into a Bitmap and given a one-pixel
                        ' black border; 84x109 is the last pixel position of an 85x110 image.
                        Dim bmp As New Bitmap(oGdPictureImaging.GetBitmapFromGdPictureImage(hqThumbnailID))
                        Using g As Graphics = Graphics.FromImage(bmp)
                            g.DrawRectangle(Pens.Black, New Rectangle(0, 0, 84, 109))
                        End Using
                        ImageList1.Images.Add("", bmp)
                        ' Item i-1 uses image i-1, so item index plus one is the page number used
                        ' by the selection handlers.
                        ListView1.Items.Add("", i - 1)
                        ' Both GdPicture images are released after the copy so that page images do
                        ' not build up across a long document.
                        GdViewer1.ReleaseGdPictureImage(hqThumbnailID)
                    End If
                    GdViewer1.ReleaseGdPictureImage(imgID)
                    Application.DoEvents()
                End If

            Next
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prints with the file caption as the document name. The audit event goes to the current list
    ''' item, or in repository mode without a list to the notes window's file id; a local file has
    ''' no event.
    ''' </summary>
    Private Sub btnPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPrint.ItemClick
        Try
            GdViewer1.PrintSetDocumentName(tbtnFileName.Caption)
            GdViewer1.PrintDialogFit(Me)
            If arrPictureFiles.Count > 0 Then
                AddEvent(arrPictureFiles(ipic), AuditEvent.PrintPreview, 2)
            ElseIf Not blnlc Then
                AddEvent(DocNotesWindow.FileFolderId, AuditEvent.PrintPreview, 2)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub btnZoomIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnZoomIn.ItemClick
        GdViewer1.ZoomIN()
    End Sub

    Private Sub btnZoomOut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnZoomOut.ItemClick
        GdViewer1.ZoomOUT()
    End Sub

    Private Sub btnRotateRight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRotateRight.ItemClick
        GdViewer1.Rotate(System.Drawing.RotateFlipType.Rotate90FlipNone)
    End Sub

    Private Sub btnRotateLeft_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRotateLeft.ItemClick
        GdViewer1.Rotate(System.Drawing.RotateFlipType.Rotate270FlipNone)
    End Sub

    ''' <summary>
    ''' Each zoom button stores its choice in pg, which MoveFileTo and Resize reapply, and keeps
    ''' exactly one of the three zoom buttons down.
    ''' </summary>
    Private Sub btnFitWidth_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFitWidth.ItemClick
        GdViewer1.ZoomMode = ViewerZoomMode.FitWidth
        pg = PageSize.FitToWidth
        btnFitWidth.Down = True
        btnActualSize.Down = False
        btnFitPage.Down = False
    End Sub

    Private Sub btnFitPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFitPage.ItemClick
        GdViewer1.ZoomMode = ViewerZoomMode.FitPage
        pg = PageSize.FitToPage
        btnFitWidth.Down = False
        btnActualSize.Down = False
        btnFitPage.Down = True
    End Sub

    Private Sub btnActualSize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnActualSize.ItemClick
        GdViewer1.ZoomMode = ViewerZoomMode.ActualSize
        pg = PageSize.ActualSize
        btnFitWidth.Down = False
        btnActualSize.Down = True
        btnFitPage.Down = False
    End Sub

    ''' <summary>
    ''' Single and continuous view are mutually exclusive toggle buttons.
    ''' </summary>
    Private Sub btnSinglePage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSinglePage.ItemClick
        GdViewer1.ContinuousViewMode = False
        btnSinglePage.Down = True
        btnContPage.Down = False
    End Sub

    Private Sub btnContPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnContPage.ItemClick
        GdViewer1.ContinuousViewMode = True
        btnSinglePage.Down = False
        btnContPage.Down = True
    End Sub

    ''' <summary>
    ''' The page buttons only move the viewer; the PageDisplayed event then refreshes the caption,
    ''' buttons and thumbnail through ShowPageNo.
    ''' </summary>
    Private Sub tbtnPrevPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPg.ItemClick
        Me.GdViewer1.DisplayPreviousPage()
    End Sub

    Private Sub tbtnFirstPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFirstPg.ItemClick
        Me.GdViewer1.DisplayFirstPage()
    End Sub

    Private Sub tbtnNextPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPg.ItemClick
        Me.GdViewer1.DisplayNextPage()
    End Sub

    Private Sub tbtnLastPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnLastPg.ItemClick
        Me.GdViewer1.DisplayLastPage()
    End Sub

    Private Sub GdViewer1_PageDisplayed() Handles GdViewer1.PageDisplayed
        Try
            ShowPageNo()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the find form once, owned by this form and on top with its direction option hidden,
    ''' then shows and focuses it on every click.
    ''' </summary>
    Private Sub btnFind_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFind.ItemClick
        Try
            If blnfrmfind = False Then
                objFrmFind = New frmpdfFind(True, Me)
                objFrmFind.TopMost = True
                objFrmFind.Owner = Me
                blnfrmfind = True
                objFrmFind.rgrpDirection.Visible = False
                objFrmFind.Label1.Visible = False
            End If

            objFrmFind.Show()
            objFrmFind.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub tbtnNextPict_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPict.ItemClick
        Try
            MoveFileTo("N")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub tbtnPrevPict_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPict.ItemClick
        Try
            MoveFileTo("P")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the page of the selected thumbnail, where item i is page i+1. It is skipped while
    ''' ShowPageNo selects an item in code.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            If blnLockEvent Then Exit Sub
            Dim i As Integer
            For i = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(i).Selected = True Then
                    GdViewer1.DisplayPage(i + 1)
                    OptimizeMemory()
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Repeats the selection handling on click because clicking an item that is already selected
    ''' raises no SelectedIndexChanged.
    ''' </summary>
    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        Try
            Dim i As Integer
            For i = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(i).Selected = True Then
                    GdViewer1.DisplayPage(i + 1)
                    OptimizeMemory()
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Saves the edited profile and returns the panel to read-only, restoring the title that edit
    ''' mode cleared.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveProfile.Click
        Try

            ProfileProperties1.save_Property()
            ProfileProperties1.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfileProperties1.Show_lkpProfile = False
            If (ProfileProperties1.dtProp.Rows.Count > 0) Then
                ProfileWindow.Text = "Document Profile: " & Replace(ProfileProperties1.dtProp.Rows(0)("ProfileName"), "&", "&&")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Discards the edits and returns to the same read-only state as after a save.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ProfileProperties1.Cancel_prop()
            ProfileProperties1.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfileProperties1.Show_lkpProfile = False
            If (ProfileProperties1.dtProp.Rows.Count > 0) Then
                ProfileWindow.Text = "Document Profile: " & Replace(ProfileProperties1.dtProp.Rows(0)("ProfileName"), "&", "&&")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the ByRef password from the application's dialog. If the dialog is cancelled, the
    ''' password is left unchanged.
    ''' </summary>
    Private Sub GdViewer1_PdfPasswordRequest(ByRef PassWord As String) Handles GdViewer1.PdfPasswordRequest

        Try
            Using frmPDFPassword As New frmPdfPswd
                If frmPDFPassword.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    PassWord = frmPDFPassword.Textbox1.Text.Trim
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    Private Sub MoveFileToCheckOutFolder()

    End Sub

    ''' <summary>
    ''' If the file is already checked out, only the user who holds it may continue. Otherwise the
    ''' file is checked out to a chosen folder. On success showEditor, MovedFileID and DialogResult
    ''' OK are set, and setting DialogResult closes the form when it was shown with ShowDialog.
    ''' </summary>
    Private Sub btnCheckout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCheckout.ItemClick

        Try
            If IsCheckOut(strFileId) Then
                If Not IsCheckoutByMe(strFileId) Then
                    XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                showEditor = True
                MovedFileID = strFileId
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Exit Sub
            End If

            Dim pth As String
            ' An empty path means no folder was chosen, so nothing is checked out. A chosen path
            ' is saved as the next default.
            pth = SetChekoutPath(strCheckoutFilePath)
            If pth = "" Then Exit Sub
            editXml("CheckoutPath", pth)
            Dim objDT As New DataTable
            objDT.Columns.Add("ID")
            objDT.Columns.Add("Name")

            ' The checkout class takes a row with ID and Name, so a one-row table is built for the
            ' current file.
            Dim objRow As DataRow = objDT.NewRow
            objRow("ID") = strFileId
            objRow("Name") = strflname.Substring(strflname.LastIndexOf("\") + 1)

            Dim objCheckout As New clsCheckInCheckout
            objCheckout.SetCheckoutParameter(False, False)
            If objCheckout.Checkout(objRow) Then
                ' blnGlbCheckRights is read after the checkout; when it is False the rights
                ' message is shown instead of opening the editor.
                If Not blnGlbCheckRights Then
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    showEditor = True
                    MovedFileID = strFileId
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            End If
            objRow = Nothing
            objDT.Dispose()
            objCheckout = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Hides the profile panel and lets the notes fill the dock. The dock itself is hidden only
    ''' when the notes are hidden too.
    ''' </summary>
    Private Sub cmdCloseProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseProfile.Click
        Try
            pnlProfile.Visible = False
            miProfile.Checked = False
            If DocNotesWindow.Visible Then DocNotesWindow.Dock = DockStyle.Fill
            If DocNotesWindow.Visible = False And pnlProfile.Visible = False Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
            SplitterControl1.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the edited notes into the main grid's table so the list shows them. Rows are matched
    ''' by Path when the first visible row's ID is "DR" and by ID otherwise, and the row filter is
    ''' then set to "Name&lt;&gt;'???'".
    ''' </summary>
    Private Sub DocNotesWindow_NoteChanged() Handles DocNotesWindow.NoteChanged
        Try
            If Not blndisable Then
                If objMain.ActiveTable.DefaultView(0).Item("ID").ToString = "DR" Then
                    objMain.ActiveTable.DefaultView.RowFilter = "Path='" & Replace(DocNotesWindow.FileFolderId, "'", "''") & "'"
                Else
                    objMain.ActiveTable.DefaultView.RowFilter = "ID='" & Replace(DocNotesWindow.FileFolderId, "'", "''") & "'"
                End If

                If objMain.ActiveTable.DefaultView.Count > 0 Then
                    objMain.ActiveTable.DefaultView(0).Row("Notes") = DocNotesWindow.Notes
                End If
                objMain.ActiveTable.DefaultView.RowFilter = "Name<>'???'"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Hides the dock when neither panel is visible, and hides the splitter whenever the notes are
    ''' hidden.
    ''' </summary>
    Private Sub DocNotesWindow_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocNotesWindow.VisibleChanged
        If DocNotesWindow.Visible = False And pnlProfile.Visible = False Then
            dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        End If
        If DocNotesWindow.Visible = False Then
            SplitterControl1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The thumbnail menu check drives the thumbnail dock directly.
    ''' </summary>
    Private Sub miThumbnail_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miThumbnail.CheckedChanged
        If miThumbnail.Checked Then
            dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
        Else
            dcThumbnai.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Layout rule shared with miDocNotes: with both panels on, the notes dock at the bottom under
    ''' a splitter. With one on, it fills the dock; with none on, the dock is hidden.
    ''' </summary>
    Private Sub miProfile_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miProfile.CheckedChanged
        If miProfile.Checked Then
            dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            If miDocNotes.Checked Then
                DocNotesWindow.Dock = DockStyle.Bottom
                SplitterControl1.Visible = True
            End If
            pnlProfile.Visible = True
        Else
            If miDocNotes.Checked Then
                DocNotesWindow.Dock = DockStyle.Fill
                SplitterControl1.Visible = False
            Else
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
            pnlProfile.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Shows or hides the notes under the same layout rule, taking the profile menu check into
    ''' account.
    ''' </summary>
    Private Sub miDocNotes_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miDocNotes.CheckedChanged
        If miDocNotes.Checked Then
            dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            DocNotesWindow.Visible = True
            If miProfile.Checked Then
                SplitterControl1.Visible = True
                DocNotesWindow.Dock = DockStyle.Bottom
            Else
                SplitterControl1.Visible = False
                DocNotesWindow.Dock = DockStyle.Fill
            End If
        Else
            DocNotesWindow.Visible = False
            SplitterControl1.Visible = False
            If miProfile.Checked = False Then dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Closing a dock panel with its own button clears the matching menu checks so the menus stay
    ''' in step.
    ''' </summary>
    Private Sub dcProfileProp_ClosedPanel(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dcProfileProp.ClosedPanel
        miProfile.Checked = False
        miDocNotes.Checked = False
    End Sub

    Private Sub dcThumbnai_ClosedPanel(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dcThumbnai.ClosedPanel
        miThumbnail.Checked = False
    End Sub
    ''' <summary>
    ''' Clears the notes check when the notes control closes. When ProfileWindow is also hidden, the
    ''' dock and the profile check are cleared as well.
    ''' </summary>
    Private Sub DocNotesWindow_ControlClosed() Handles DocNotesWindow.ControlClosed
        SplitterControl1.Visible = False
        If DocNotesWindow.Visible = False And ProfileWindow.Visible = False Then
            dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            miProfile.Checked = False
            miDocNotes.Checked = False
            Exit Sub
        End If
        miDocNotes.Checked = False
    End Sub

    ''' <summary>
    ''' Only fit-to-page is reapplied on resize, so the page refits the new window size.
    ''' </summary>
    Private Sub frmPDFViewer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If pg = PageSize.FitToPage Then
                GdViewer1.ZoomMode = ViewerZoomMode.FitPage
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Editing needs the CREATEVERSION right on the current file id. Edit mode shows the profile
    ''' lookup and the save and cancel buttons, and blanks the title until save or cancel restores
    ''' it.
    ''' </summary>
    Private Sub cmdEditProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProfile.Click
        Try
            If FileFolderRight("", "", SQLModule.RIGHT.CREATEVERSION, strFileId) Then
                ProfileProperties1.Show_lkpProfile = True
                ProfileProperties1.AllowEdit = True
                btnSaveProfile.Visible = True
                btnCancel.Visible = True
                ProfileWindow.Text = ""
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
End Class
End Namespace
