' Shows one grid row (file, folder or drawer) as a thumbnail tile with a page image, name, size,
' flag icon and check-in/out icon, and pages through PDF or TIFF files one rendered page at a
' time. Mouse, key and double-click actions on the tile select the matching row of
' objMain.gvActiveView and are then passed on to the grid's own handlers. The row is found by
' scanning sibling tiles in the pnlWindow panel, whose order is taken to follow grid rows from
' (page - 1) * 50. Some setters read other properties, so FilePath and ThTag must be set before
' FileName, and FileFolderTag and FileSize before TotalPage. Renames typed into txtName go through
' RenameFromThumbnail, which checks the name and then updates the database rows or moves the file
' on disk.
Imports System.IO
Imports System.Runtime.InteropServices
Imports VSPDFEditorX
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Controls
Namespace DranoLia
Public Class UCth
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' For "LC" tiles this is the full path that FileName and the pager load. For other tags
    ''' PrevPage and NextPage use it as a name under strDocsPath and add the extension of
    ''' strFileName.
    ''' </summary>
    Dim strFileaddress As String
    Dim ImgSize As Size
    ''' <summary>
    ''' The image shown in pctMain: a bitmap built here from bytes or a rendered page, or the Image
    ''' object passed to PImage.
    ''' </summary>
    Dim imgFile As System.Drawing.Image
    ' The page image made by PrevPage or NextPage; the tile alone owns it (imgFile may be the
    ' grid's Picture image).
    Dim imgPage As System.Drawing.Image
    ''' <summary>
    ''' Page counters read by TotalPage, CurrentPage, PrevPage and NextPage. A total of 0 or 1 hides
    ''' the page label and the pager buttons.
    ''' </summary>
    Dim IntTotPage As Integer = 0
    Dim IntCurrpage As Integer = 0
    Dim strFileName As String
    ''' <summary>
    ''' "U" means unselected and "S" means selected. SetSelection writes it, and the click handlers
    ''' test it to decide whether to select the tile first.
    ''' </summary>
    Dim strColor As String = "U"
    ''' <summary>
    ''' The display text for the size, shown in lblSize by FileSize and copied there again by
    ''' TotalPage.
    ''' </summary>
    Dim intFileSize As String
    Dim prevSize As System.Drawing.Size
    Dim strThTag As String
    ''' <summary>
    ''' Index into objMain.ImgFlag of the flag icon shown in pictFlag.
    ''' </summary>
    Dim intFlag As Integer
    Dim strFileFolderTag As String
    Dim FileUniqueId As String
    Dim strFileIcon As String
    Dim strFlagName As String
    Dim strCheckInOut As String
    ''' <summary>
    ''' CPage is the grid page number read from the txtPage editor. addConst is the row handle of
    ''' the first tile on that page.
    ''' </summary>
    Dim CPage As Integer
    Dim addConst As Integer

    ''' <summary>
    ''' Declares the gdi32 DeleteObject function, which frees a GDI object handle such as one
    ''' returned by Bitmap.GetHbitmap.
    ''' </summary>
    Public Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean

    ''' <summary>
    ''' The setter writes the text straight into lblSize. TotalPage later copies the stored value
    ''' again when it shows the size label.
    ''' </summary>
    Public Property FileSize() As String
        Get
            Return intFileSize
        End Get
        Set(ByVal value As String)
            intFileSize = value
            Me.lblSize.Text = intFileSize
        End Set
    End Property

    ''' <summary>
    ''' Resizes the tile and records the same size in ImgSize.
    ''' </summary>
    Public Property CtlSize() As Size
        Get
            Return Me.Size
        End Get
        Set(ByVal value As Size)
            Me.Size = value
            ImgSize = value
        End Set
    End Property

    ''' <summary>
    ''' A value of -1 hides the flag icon and leaves intFlag unchanged. Any other value is used as
    ''' an index into objMain.ImgFlag, so it must lie inside that image list.
    ''' </summary>
    Public Property RowFlag() As Integer
        Get
            Return intFlag
        End Get
        Set(ByVal value As Integer)
            If value <> "-1" Then
                pictFlag.Visible = True
                intFlag = value
                pictFlag.Image = objMain.ImgFlag.Images(intFlag)
            Else
                pictFlag.Visible = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' DBNull leaves both the tooltips and strFlagName unchanged. Each tooltip is built from the
    ''' current lblName text, so FileName must be set first for the name to appear, e.g. "a.pdf"
    ''' then "Flag: Urgent" on the next line.
    ''' </summary>
    Public Property RowFlagName() As Object
        Get

            Return strFlagName
        End Get
        Set(ByVal value As Object)
            If value IsNot DBNull.Value Then
                pictFlag.ToolTip = Me.lblName.Text.Trim & vbNewLine & "Flag: " & value
                Me.pctMain.ToolTip = Me.lblName.Text.Trim & vbNewLine & "Flag: " & value
                Tooltip.SetToolTip(Me.lblName, Me.lblName.Text.Trim & vbNewLine & "Flag: " & value)
                Tooltip.SetToolTip(Me.lblSize, Me.lblName.Text.Trim & vbNewLine & "Flag: " & value)
                strFlagName = CStr(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' An empty value hides and clears the icon. Any other value names an embedded icon resource to
    ''' show.
    ''' </summary>
    Public Property CheckInOut() As Object
        Get

            Return strCheckInOut
        End Get
        Set(ByVal value As Object)
            If value = "" Then
                pictCheckInOut.Image = Nothing
                pictCheckInOut.Visible = False
            Else
                pictCheckInOut.Visible = True
                ' This overload of GetManifestResourceStream puts the namespace of clsFile in
                ' front of the given name, so only the short resource name is passed. If no such
                ' resource exists, the stream is Nothing and creating the Icon throws.
                Dim icons As New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(clsFile), CType(value, String)))
                pictCheckInOut.Image = icons.ToBitmap


                strCheckInOut = CStr(value)

            End If
        End Set
    End Property


    '-----property to define third form usercontrol of landocs and docsvault
    Public Property ThTag() As String
        Get
            Return strThTag
        End Get
        Set(ByVal value As String)
            strThTag = value
        End Set
    End Property

    '----------property to write total page of file.
    Public Property TotalPage() As Integer
        Get
            Return IntTotPage
        End Get
        Set(ByVal value As Integer)
            IntTotPage = value
            If strThTag = "LC" Then
                ' strFileFolderTag must already be set, because calling ToLower on Nothing throws
                ' a NullReferenceException.
                If (strFileFolderTag.ToLower = "b") OrElse (strFileFolderTag.ToLower = "a") Then
                    lblPageNo.Visible = False
                    lblSize.Visible = False
                    cmdNext.Visible = False
                    CmdPrev.Visible = False
                ElseIf IntTotPage = 1 Or IntTotPage = 0 Then
                    lblPageNo.Visible = False
                    lblSize.Visible = True
                    lblSize.Text = intFileSize
                    cmdNext.Visible = False
                    CmdPrev.Visible = False
                    lblSize.TextAlign = ContentAlignment.MiddleCenter
                    lblSize.AutoSize = False
                Else
                    cmdNext.Visible = True
                    CmdPrev.Visible = True
                    lblSize.Text = intFileSize
                    lblSize.Visible = True
                    lblPageNo.Visible = True
                    lblSize.AutoSize = True
                    lblPageNo.Text = "Pg: 1/" & IntTotPage
                End If
            ElseIf strThTag = "DV" Then

                If (strFileFolderTag.ToLower = "b") OrElse (strFileFolderTag.ToLower = "a") Then
                    lblPageNo.Visible = False
                    lblSize.Visible = False
                    cmdNext.Visible = False
                    CmdPrev.Visible = False
                ElseIf IntTotPage = 1 Or IntTotPage = 0 Then
                    lblPageNo.Visible = False
                    lblSize.Visible = True
                    lblSize.Text = intFileSize
                    cmdNext.Visible = False
                    CmdPrev.Visible = False
                    lblSize.TextAlign = ContentAlignment.MiddleCenter
                    lblSize.AutoSize = False
                Else
                    cmdNext.Visible = True
                    CmdPrev.Visible = True
                    lblSize.Text = intFileSize
                    lblSize.Visible = True
                    lblPageNo.Visible = True
                    lblSize.AutoSize = True
                    lblPageNo.Text = "Pg: 1/" & IntTotPage
                End If
            End If
        End Set
    End Property

    '----------property to write current page of file.
    Public Property CurrentPage() As Integer
        Get
            Return IntCurrpage
        End Get
        Set(ByVal value As Integer)
            IntCurrpage = value
            If IntTotPage = 1 Or IntTotPage = 0 Then
                lblPageNo.Visible = False
            Else
                lblPageNo.Visible = True
                lblPageNo.Text = "Pg: " & IntCurrpage & "/" & IntTotPage
            End If
        End Set
    End Property

    '----- property to define unique file id
    Public Property Fid() As String
        Get
            Return FileUniqueId
        End Get
        Set(ByVal value As String)
            FileUniqueId = value
        End Set
    End Property

    '----- property to write iamge 
    Public Property PImage() As Object
        Get
            Return imgFile
        End Get
        Set(ByVal value As Object)
            Dim myByte As Byte()
            Dim myStream As System.IO.MemoryStream
            ' A string is treated as a file path and rendered through CreateThumbnail for page 1.
            ' If that returns Nothing, the current image stays in place.
            If value.GetType Is System.Type.GetType("System.String") Then
                myByte = CreateThumbnail(CType(value, String), 180, 250, 0, 1)
                If Not myByte Is Nothing Then
                    myStream = New System.IO.MemoryStream(myByte)
                    imgFile = New Bitmap(CType(myStream, System.IO.Stream))
                    pctMain.Image = imgFile
                    ImgSize = pctMain.Size
                End If
            Else
                Dim Image() As Byte

                ' A Byte() array returns "System.Byte[]" from ToString, which is how an array is
                ' told apart from an Image here. Any other type fails the cast to Image below and
                ' throws.
                If value.ToString = "System.Byte[]" Then
                    Image = DirectCast(value, Byte())
                    Dim imageStream As New System.IO.MemoryStream(Image)
                    imgFile = New Bitmap(CType(imageStream, System.IO.Stream))
                Else
                    ' imgFile now refers to the caller's Image. PrevPage and NextPage dispose only
                    ' imgPage, so this object is left to its owner.
                    imgFile = CType(value, System.Drawing.Image)
                End If
                pctMain.Image = imgFile
                ImgSize = pctMain.Size

            End If
        End Set
    End Property

    '-----property to write and accessfile name of file
    Public Property FileName() As String
        Get
            Return strFileName
        End Get
        Set(ByVal value As String)
            strFileName = value
            If strFileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) OrElse _
                                    strFileName.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase) OrElse _
                                     strFileName.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse _
                                      strFileName.EndsWith(".pdf.Lnk", StringComparison.OrdinalIgnoreCase) Then
                If ThTag = "LC" Then
                    Dim pdfObj As IVSPDFDoc = New VSPDFEditorX.VSPDFDocClass
                    pdfObj.loadFromFile(strFileaddress, "")
                    TotalPage = pdfObj.getPageCount
                End If
                ' Paging always starts at the first page, so Previous starts disabled.
                Me.CmdPrev.Enabled = False
            Else
                If ThTag = "LC" Then
                    TotalPage = 0
                    Me.cmdNext.Visible = False
                    Me.CmdPrev.Visible = False
                Else
                    Me.cmdNext.Visible = False
                    Me.CmdPrev.Visible = False
                End If
            End If
            ' The name and its tooltips are set last and in every branch, whatever the file type.
            lblName.Text = value
            pctMain.ToolTip = value
            Tooltip.SetToolTip(Me.lblName, value)
            Tooltip.SetToolTip(Me.lblSize, value)
        End Set
    End Property

    '----- property to write complete path of file 
    Public Property FilePath() As String
        Get
            Return strFileaddress
        End Get
        Set(ByVal value As String)
            strFileaddress = value
        End Set
    End Property

    '----- property to define file selection and unselection 
    Public Property SelectTh() As String
        Get
            Return strColor
        End Get
        Set(ByVal value As String)
            If value = "U" Then
                Call SetSelection(False)
            ElseIf value = "S" Then
                Call SetSelection(True)
            End If
            strColor = value
        End Set
    End Property

    '----- property to define folderbowser tag of file 
    Public Property FileFolderTag() As String
        Get
            Return strFileFolderTag
        End Get
        Set(ByVal value As String)
            strFileFolderTag = value
        End Set
    End Property

    '----- property to write file icon
    Public Property FileIcon() As String
        Get
            Return strFileIcon
        End Get
        Set(ByVal value As String)
            strFileIcon = value
        End Set
    End Property

    '-----  event to define button click on next in thirld tabcontrol
    Public Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' An unselected tile is selected first, together with its grid row, so paging through
        ' pages also moves grid focus to this file.
        Try

            If strColor = "U" Then Call ClickonControl()
            Call NextPage()
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    '----- event to define button click on previous in thirld tabcontrol
    Public Sub cmdPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrev.Click
        Try
            If strColor = "U" Then Call ClickonControl()
            Call PrevPage()
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves grid selection to this tile's row and makes this the only selected tile. The CInt
    ''' conversion runs outside the Try, so a non-numeric txtPage throws into the caller's Catch.
    ''' </summary>
    Private Sub ClickonControl()
        CPage = CInt(CType(objMain.tcMain.SelectedTabPage.Controls("pnlThControl").Controls("pnlTop").Controls("PnlRight").Controls("txtPage"), DevExpress.XtraEditors.TextEdit).Text)
        ' Each grid page holds 50 tiles, so page 3 gives addConst = 3 * 50 - 50 = 100, the row
        ' handle of that page's first tile.
        addConst = (CPage * 50) - 50
        Dim i As Integer
        i = addConst
        Try
            ' The string indexer of ControlCollection ignores case, so "pnlThcontrol" finds the
            ' same panel as "pnlThControl". Every child of pnlWindow is cast to UCth, so a child
            ' of any other type throws.
            For Each ctl As Control In objMain.tcMain.SelectedTabPage.Controls("pnlThcontrol").Controls("pnlWindow").Controls
                ' i goes up by one for every tile, so the n-th tile (counting from 0) maps to row
                ' handle addConst + n. For example, the third tile on page 2 maps to row 52.
                If CType(ctl, UCth).Fid = FileUniqueId Then
                    objMain.gvActiveView.ClearSelection()
                    objMain.gvActiveView.SelectRow(i)
                    objMain.gvActiveView.FocusedRowHandle = i
                    i = i + 1
                Else
                    i = i + 1
                End If
                ' Clears any tile that was selected before, which leaves this tile as the only one
                ' selected after the SetSelection call below.
                If CType(ctl, UCth).SelectTh = "S" Then
                    strColor = "U"
                    CType(ctl, UCth).SelectTh = "U"
                End If
            Next
            Me.SetSelection(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    '----- to shuffle to previous page of file.
    Private Sub PrevPage()
        Dim strExtension As String
        Dim strLinkFile As String
        ' This local hides the field of the same name, so the field is read through Me.
        Dim strFileaddress As String
        Dim strLinkPath As String
        Dim imgMain As Byte()
        Dim myStream As System.IO.MemoryStream
        Try
            Call WaitCursor()
            If strThTag = "LC" Then
                strFileaddress = Me.strFileaddress
            Else
                ' Any tag other than "LC" is reset to "DV" here. The file is then looked up under
                ' strDocsPath using the extension of the display name.
                strThTag = "DV"
                Dim NewFileinfo As New System.IO.FileInfo(strFileName)
                strExtension = NewFileinfo.Extension
                ' For a link such as "report.pdf.lnk", the last four characters are removed to get
                ' "report.pdf" and its extension ".pdf". The target name is the first
                ' '>'-separated part of the GetPath result for the row's LinkTo value.
                If strExtension.ToLower = ".lnk" Then
                    strLinkFile = strFileName.Substring(0, strFileName.Length - 4)
                    Dim NewFileinfoo As New System.IO.FileInfo(strLinkFile)
                    strExtension = NewFileinfoo.Extension
                    strLinkPath = CStr(objDB.cmdExecuteScalar("select LinkTo from container where fileid= '" & Replace(FileUniqueId, "'", "''") & "'", False))
                    Dim arrHardPath() As String = GetPath(strLinkPath, "N").Split(CChar(">"))
                    strFileaddress = strDocsPath & "\" & arrHardPath(0) & strExtension
                Else
                    strFileaddress = strDocsPath & "\" & Me.strFileaddress & strExtension
                End If
            End If
            ' The counter moves before rendering. If CreateThumbnail returns Nothing, the label
            ' and buttons still move while the old picture stays.
            IntCurrpage = IntCurrpage - 1
            imgMain = CreateThumbnail(strFileaddress, WT, HT, 0, IntCurrpage)
            If Not imgMain Is Nothing Then
                ' The picture box lets go of the old image before it is disposed, so it never
                ' paints a disposed bitmap.
                Me.pctMain.Image = Nothing
                If imgPage IsNot Nothing Then imgPage.Dispose()
                ' The stream is left open because a Bitmap built from a stream needs that stream
                ' for as long as the Bitmap lives.
                myStream = New System.IO.MemoryStream(imgMain)
                imgFile = New Bitmap(CType(myStream, System.IO.Stream))
                imgPage = imgFile
                pctMain.Image = imgFile
                ImgSize = pctMain.Size
            End If
            ' With 5 pages, going back from page 2 to page 1 turns Previous off and Next on. At
            ' the last page, Next is turned off.
            If IntCurrpage = TotalPage Then
                cmdNext.Enabled = False
            Else
                cmdNext.Enabled = True
            End If

            If IntCurrpage = 1 Then
                CmdPrev.Enabled = False
            Else
                CmdPrev.Enabled = True
            End If
            ' Sets the property rather than the field so the "Pg: n/N" label is refreshed.
            CurrentPage = IntCurrpage
            DefaultCursorProf()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    '----- to shuffle to next page of file.
    Private Sub NextPage()
        Dim strExtension As String = ""
        Dim strLinkFile As String
        Dim strLinkPath As String
        Dim strFileaddress As String
        Dim imgMain As Byte()
        Dim myStream As System.IO.MemoryStream
        Try
            Call WaitCursor()
            If strThTag = "LC" Then
                strFileaddress = Me.strFileaddress
            Else
                strThTag = "DV"
                Dim NewFileinfo As New System.IO.FileInfo(strFileName)
                strExtension = NewFileinfo.Extension
                If strExtension.ToLower = ".lnk" Then
                    strLinkFile = strFileName.Substring(0, strFileName.Length - 4)
                    Dim NewFileinfoo As New System.IO.FileInfo(strLinkFile)
                    strExtension = NewFileinfoo.Extension
                    strLinkPath = CStr(objDB.cmdExecuteScalar("select LinkTo from container where fileid= '" & Replace(FileUniqueId, "'", "''") & "'", False))
                    Dim arrHardPath() As String = GetPath(strLinkPath, "N").Split(CChar(">"))
                    strFileaddress = strDocsPath & "\" & arrHardPath(0) & strExtension
                Else
                    strFileaddress = strDocsPath & "\" & Me.strFileaddress & strExtension
                End If
            End If
            ' Going from page 4 of 5 to page 5 renders page 5, and the check below then disables
            ' Next.
            IntCurrpage = IntCurrpage + 1
            imgMain = CreateThumbnail(strFileaddress, WT, HT, 0, IntCurrpage)
            If Not imgMain Is Nothing Then
                Me.pctMain.Image = Nothing
                If imgPage IsNot Nothing Then imgPage.Dispose()
                myStream = New System.IO.MemoryStream(imgMain)
                imgFile = New Bitmap(CType(myStream, System.IO.Stream))
                imgPage = imgFile
                pctMain.Image = imgFile
                ImgSize = pctMain.Size
            End If


            If IntCurrpage = TotalPage Then
                cmdNext.Enabled = False
            Else
                cmdNext.Enabled = True
            End If

            If IntCurrpage = 1 Then
                CmdPrev.Enabled = False
            Else
                CmdPrev.Enabled = True
            End If
            CurrentPage = IntCurrpage
            DefaultCursorProf()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    '----- to define function to write thumbnail selection
    Private Sub SetSelection(ByVal blnSelection As Boolean)
        Try
            If blnSelection Then
                Me.lblName.BackColor = System.Drawing.SystemColors.InactiveCaptionText
                ' The other parts copy lblName's colour, so each branch sets the colour in only
                ' one place.
                Me.lblSize.BackColor = lblName.BackColor
                Me.lblPageNo.BackColor = lblName.BackColor
                pnlBottom.BackColor = lblName.BackColor
                pnlButton.BackColor = lblName.BackColor
                Me.pnlMiddle.BackColor = Drawing.Color.White
                Me.BackColor = lblName.BackColor
                strColor = "S"
                Me.BorderStyle = BorderStyle.FixedSingle
            Else
                Me.lblName.BackColor = System.Drawing.Color.Transparent
                Me.lblSize.BackColor = lblName.BackColor
                Me.lblPageNo.BackColor = lblName.BackColor
                pnlBottom.BackColor = lblName.BackColor
                pnlButton.BackColor = lblName.BackColor
                Me.BackColor = lblName.BackColor
                strColor = "U"
                Me.BorderStyle = BorderStyle.None

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    '------- to define event on double click of usercontrol in thirld tabcontrol
    Private Sub UCth_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, lblPageNo.DoubleClick, lblName.DoubleClick, lblSize.DoubleClick, pctMain.DoubleClick, pnlMiddle.DoubleClick
        Try
            Call WaitCursor()
            blnClickOnGrid = True
            CPage = CInt(CType(objMain.tcMain.SelectedTabPage.Controls("pnlThControl").Controls("pnlTop").Controls("PnlRight").Controls("txtPage"), DevExpress.XtraEditors.TextEdit).Text)
            addConst = (CPage * 50) - 50
            Dim i As Integer
            i = addConst
            ' Scans grid rows from the first row of the current page and stops at the first
            ' matching ID. Rows before addConst are not searched.
            For i = addConst To objMain.gvActiveView.RowCount - 1
                If Object.Equals(objMain.gvActiveView.GetRowCellValue(i, "ID"), Me.FileUniqueId) Then
                    objMain.gvActiveView.ClearSelection()
                    objMain.gvActiveView.SelectRow(i)
                    objMain.gvActiveView.FocusedRowHandle = i
                    Exit For
                End If
            Next
            ' Lets pending window messages, such as the selection change, run before the grid
            ' handler does.
            Application.DoEvents()
            blnClickOnGrid = True
            ' Set only while the grid handler runs and cleared straight after it returns.
            blnDoubleClickOngrid = True
            Call objMain.objGrid.gvExplorer_DoubleClick(sender, e)
            blnDoubleClickOngrid = False
            DefaultCursorProf()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    '------ to define event on mouse up in thirld tab
    Private Sub UCth_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, lblPageNo.MouseUp, lblName.MouseUp, lblSize.MouseUp, pctMain.MouseUp, CmdPrev.MouseUp, cmdNext.MouseUp
        Try
            objMain.objGrid = New clsGrid
            blnClickOnGrid = True
            ' blnMultiSelect records whether the grid already had more than one row selected
            ' before this click changes anything.
            If objMain.gvActiveView.SelectedRowsCount > 1 Then
                blnMultiSelect = True
            Else
                blnMultiSelect = False
            End If
            CPage = CInt(CType(objMain.tcMain.SelectedTabPage.Controls("pnlThControl").Controls("pnlTop").Controls("PnlRight").Controls("txtPage"), DevExpress.XtraEditors.TextEdit).Text)
            addConst = (CPage * 50) - 50
            Dim rowHandle As Integer

            rowHandle = addConst
            Dim i As Integer
            i = addConst
            ' blnrightclick is set by UCth_MouseDown. Ctrl with a right click adds every matching
            ' row from addConst on. Without Ctrl, an unselected tile becomes the only selection,
            ' and a selected tile keeps the other selections and refocuses its own row.
            If blnrightclick Then
                If System.Windows.Forms.Control.ModifierKeys = Keys.Control Then
                    For rowHandle = addConst To objMain.gvActiveView.RowCount - 1
                        If Object.Equals(objMain.gvActiveView.GetRowCellValue(rowHandle, "ID"), Me.FileUniqueId) Then
                            objMain.gvActiveView.SelectRow(rowHandle)
                            objMain.gvActiveView.FocusedRowHandle = rowHandle
                            Call SetSelection(True)
                        End If
                    Next
                Else
                    If Me.Fid = FileUniqueId Then
                        If Me.SelectTh = "U" Then
                            For Each ctl As Control In objMain.tcMain.SelectedTabPage.Controls("pnlThcontrol").Controls("pnlWindow").Controls
                                If CType(ctl, UCth).Fid = FileUniqueId Then
                                    ' i only moves on tiles that don't match, so rowHandle becomes
                                    ' addConst plus the number of tiles before this one. For
                                    ' example, the first tile on page 1 gives row 0.
                                    rowHandle = i
                                Else
                                    i = i + 1
                                End If
                                If CType(ctl, UCth).SelectTh = "S" Then
                                    strColor = "U"
                                    CType(ctl, UCth).SelectTh = "U"
                                End If
                            Next
                            objMain.gvActiveView.ClearSelection()
                            objMain.gvActiveView.SelectRow(rowHandle)
                            objMain.gvActiveView.FocusedRowHandle = rowHandle
                            Me.SetSelection(True)
                        Else
                            For Each ctl As Control In objMain.tcMain.SelectedTabPage.Controls("pnlThcontrol").Controls("pnlWindow").Controls
                                If CType(ctl, UCth).Fid = FileUniqueId Then
                                    rowHandle = i
                                Else
                                    i = i + 1
                                End If
                            Next
                            objMain.gvActiveView.SelectRow(rowHandle)
                            objMain.gvActiveView.FocusedRowHandle = rowHandle
                            Call Me.SetSelection(True)
                        End If
                    End If
                End If
            Else
                ' A left click with Ctrl toggles this tile and its row. rowHandle counts up from
                ' addConst over the tiles before the match.
                If System.Windows.Forms.Control.ModifierKeys = Keys.Control Then
                    For Each ctl As Control In objMain.tcMain.SelectedTabPage.Controls("pnlThcontrol").Controls("pnlWindow").Controls
                        If CType(ctl, UCth).Fid = FileUniqueId Then
                            If SelectTh = "S" Then
                                strColor = "U"
                                SelectTh = "U"
                                objMain.gvActiveView.UnselectRow(rowHandle)
                            Else
                                objMain.gvActiveView.SelectRow(rowHandle)
                                objMain.gvActiveView.FocusedRowHandle = rowHandle
                                strColor = "S"
                                SelectTh = "S"
                                Me.SetSelection(True)
                            End If
                        Else
                            rowHandle = rowHandle + 1
                        End If
                    Next
                Else
                    ' A plain left click clears the grid selection and every selected tile, then
                    ' selects only this tile's row.
                    For Each ctl As Control In objMain.tcMain.SelectedTabPage.Controls("pnlThcontrol").Controls("pnlWindow").Controls

                        If CType(ctl, UCth).Fid = FileUniqueId Then
                            objMain.gvActiveView.ClearSelection()
                            objMain.gvActiveView.SelectRow(rowHandle)
                            objMain.gvActiveView.FocusedRowHandle = rowHandle
                            rowHandle = rowHandle + 1
                        Else
                            rowHandle = rowHandle + 1
                        End If
                        If CType(ctl, UCth).SelectTh = "S" Then
                            strColor = "U"
                            CType(ctl, UCth).SelectTh = "U"
                        End If
                    Next
                    Me.SetSelection(True)
                End If
            End If

            Call objMain.objGrid.gvExplorer_MouseUp(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    '------ to define event on mouse down in thirld tab
    Private Sub UCth_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, lblPageNo.MouseDown, lblName.MouseDown, lblSize.MouseDown, pctMain.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            blnrightclick = True
        Else
            blnrightclick = False
        End If

    End Sub

    '------- to define txtname keydown event
    Private Sub txtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                txtName.Properties.ReadOnly = True
                txtName.Visible = False
                lblName.Visible = True
                lblName.Text = txtName.Text
                RenameFromThumbnail(lblName.Text)
                SendKeys.Send("{ENTER}")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed name and, if it passes, saves it for the focused grid row according to the
    ''' explorer root's tag.
    ''' </summary>
    Private Sub RenameFromThumbnail(ByVal Strname As String)
        ' False from the start of a rename until its name is saved: a failure in between puts the
        ' old name back in the row and on the tile.
        Dim blnApplied As Boolean = Not blnRename
        Try
            If blnSearchThread = False Then
                ' Exit Try still runs the Finally block, which clears blnRename, so the pending
                ' rename is dropped.
                Exit Try
            End If
            Dim intRow As Integer
            intRow = objMain.gvActiveView.FocusedRowHandle
            If blnRename Then
                blnRename = False
                Dim strPath() As String
                ' Names that are blank or start with a dot, such as ".pdf", are rejected and the
                ' old name is put back in the grid.
                If (Strname.ToString.Trim = "") Or (Strname.ToString.Trim.StartsWith(".")) Then
                    XtraMessageBox.Show(Message("A98"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    objMain.gvActiveView.SetFocusedValue(objMain.strOldObjName)
                    objMain.gvActiveView.OptionsBehavior.Editable = False
                    objMain.gvActiveView.OptionsSelection.InvertSelection = False
                    objMain.ReDrawThumbnail()
                    Exit Sub
                End If
                ' A name for which Checkstring returns True with this character set is rejected,
                ' and the characters are listed in the message.
                If Checkstring(Strname.ToString, "\/:*?<>|""") = True Then
                    objMain.gvActiveView.SetFocusedValue(objMain.strOldObjName)
                    objMain.gvActiveView.OptionsBehavior.Editable = False
                    objMain.gvActiveView.OptionsSelection.InvertSelection = False
                    XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    objMain.ReDrawThumbnail()
                    Exit Sub
                End If
                If Strname.ToString.Length > 50 Then
                    ' Names over 50 characters are cut to 46 plus the old extension, so with
                    ' ".pdf" the result is exactly 50. The grid keeps the old name; nothing is
                    ' saved.
                    Strname = Strname.ToString.Trim.Substring(0, 46) & System.IO.Path.GetExtension(objMain.strOldObjName)
                    objMain.gvActiveView.SetFocusedValue(objMain.strOldObjName)
                    objMain.gvActiveView.OptionsBehavior.Editable = False
                    objMain.gvActiveView.OptionsSelection.InvertSelection = False
                    XtraMessageBox.Show(Message("A86"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    objMain.ReDrawThumbnail()
                    Exit Sub
                End If

                ' An unchanged name only redraws the tiles. The Finally block still resets the
                ' rename flags.
                If objMain.strOldObjName.Trim = Strname.Trim Then
                    objMain.ReDrawThumbnail()
                    Exit Sub
                End If

                ' Drawer rows pass their Path and other rows their ID to GetPath. Element 1 of the
                ' '>'-split result is used as the path whose directory, plus the new name, must
                ' not exceed 250 characters.
                If objMain.gvActiveView.GetRowCellValue(intRow, "ID").ToString.Substring(0, 2) = "DR" Then
                    strPath = GetPath(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "Path")), "N").Split(CChar(">"))
                Else
                    strPath = GetPath(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID")), "N").Split(CChar(">"))
                End If
                If (System.IO.Path.GetDirectoryName(strPath(1)) & "\" & Strname.ToString).ToString.Length > 250 Then
                    objMain.gvActiveView.SetFocusedValue(objMain.strOldObjName)
                    objMain.gvActiveView.OptionsBehavior.Editable = False
                    objMain.gvActiveView.OptionsSelection.InvertSelection = False
                    XtraMessageBox.Show(Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Trailing dots are removed, e.g. "notes.." becomes "notes", and the grid shows
                ' the trimmed name.
                If Strname.ToString.Trim.EndsWith(".") Then
                    Strname = Strname.ToString.TrimEnd(CChar("."))
                    objMain.gvActiveView.SetRowCellValue(intRow, "Name", Trim(Strname))
                End If

                objMain.trvExplorer.FocusedNode.Expanded = True
                ' The root node tag picks the store to update. Under "DV", the first two
                ' characters of the row ID pick the kind of row: "FD", "FL" or "DR".
                Select Case objMain.trvExplorer.FocusedNode.RootNode.Tag
                    Case "DV"
                        If objMain.gvActiveView.GetRowCellValue(intRow, "ID").substring(0, 2) = "FD" Then
                            Dim FDId As String = CStr(objMain.gvActiveView.GetRowCellValue(intRow, "Path"))
                            ' The parent id is the 10 characters before the last backslash in
                            ' Path. For example, "root\0123456789\x" has its last backslash at
                            ' index 15, so Substring(5, 10) gives "0123456789".
                            FDId = FDId.Substring(FDId.LastIndexOf("\") - 10, 10)
                            ' Counts other live folders (flag N or Z) under the same parent whose
                            ' upper-case name matches, leaving out this folder's own ID.
                            If objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE where FOLDERHEADER='" & FDId.Replace("'", "''") _
                            & "' and UPPER(FOLDERNAME) ='" & Trim(Strname.Replace("'", "''").ToUpper) & "'" & _
                            " AND (FOLDERDELETEFLAG ='N' OR FOLDERDELETEFLAG='Z') and FOLDERID <> '" & _
                            Replace(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID")), "'", "''") & "'", False) > 0 Then
                                XtraMessageBox.Show(Message("A23") & " " & objMain.gvActiveView.GetRowCellValue(intRow, "Name") & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                objMain.gvActiveView.OptionsBehavior.Editable = False
                                objMain.gvActiveView.OptionsSelection.InvertSelection = False
                                objMain.gvActiveView.SetRowCellValue(intRow, "Name", Trim(objMain.strOldObjName))
                                Exit Sub
                            Else
                                objMain.gvActiveView.OptionsBehavior.Editable = False
                                objMain.gvActiveView.OptionsSelection.InvertSelection = False
                                objMain.gvActiveView.SetRowCellValue(intRow, "Name", Trim(Strname))
                                objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FolderName ='" & _
                                    Trim(Strname.Replace("'", "''")) & "'," & " FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'," & _
                                      " INDEXFLG='N' where FOLDERID='" & Replace(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID")), "'", "''") & "'", Nothing, Nothing)
                                blnApplied = True
                            End If
                        ElseIf objMain.gvActiveView.GetRowCellValue(intRow, "ID").substring(0, 2) = "FL" Then
                            Dim FLID As String = CStr(objMain.gvActiveView.GetRowCellValue(intRow, "Path"))
                            ' The folder id is taken from the row's Path the same way as for
                            ' folders: the 10 characters before the last backslash.
                            FLID = FLID.Substring(FLID.LastIndexOf("\") - 10, 10)
                            Dim tmpName As String
                            ' The duplicate check compares upper-case names with quotes already
                            ' doubled, in the form the name is saved in, so renaming "a.pdf" to
                            ' "b" is checked as "B.PDF".
                            If System.IO.Path.GetExtension(objMain.strOldObjName) = "" Then
                                tmpName = Trim(System.IO.Path.GetFileNameWithoutExtension(Strname.Trim).Replace("'", "''").ToUpper)
                            ElseIf System.IO.Path.GetExtension(Strname.Trim).ToUpper <> System.IO.Path.GetExtension(objMain.strOldObjName).ToUpper Then
                                tmpName = Trim(Strname.Replace("'", "''").ToUpper) & System.IO.Path.GetExtension(objMain.strOldObjName).ToUpper
                            Else
                                tmpName = Trim(Strname.Replace("'", "''").ToUpper)
                            End If
                            ' If only the letter case changes, e.g. "a.pdf" to "A.pdf", tmpName
                            ' equals the old upper-case name and the duplicate check is skipped.
                            If tmpName <> objMain.strOldObjName.ToUpper Then
                                If objDB.cmdExecuteScalar("Select count(*) from container where FOLDERID='" & FLID.Replace("'", "''") _
                                        & "' and UPPER(FILENAME) ='" & tmpName & "' AND FILEDELETEFLAG ='N'", False) > 0 Then
                                    XtraMessageBox.Show(Message("A89") & " " & tmpName & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    objMain.gvActiveView.OptionsBehavior.Editable = False
                                    objMain.gvActiveView.OptionsSelection.InvertSelection = False
                                    objMain.gvActiveView.SetRowCellValue(intRow, "Name", Trim(objMain.strOldObjName))
                                    Exit Sub
                                End If
                            End If
                            ' The old extension is kept: renaming "a.pdf" to "b" saves "b.pdf". If
                            ' the old name had no extension, any new one is dropped: "notes"
                            ' renamed "memo.txt" saves "memo".
                            If System.IO.Path.GetExtension(objMain.strOldObjName) <> "" Then
                                If System.IO.Path.GetExtension(Strname.Trim).ToUpper <> System.IO.Path.GetExtension(objMain.strOldObjName).ToUpper Then
                                    Strname = Strname.ToString.Trim & System.IO.Path.GetExtension(objMain.strOldObjName)
                                End If
                            Else
                                Strname = System.IO.Path.GetFileNameWithoutExtension(Strname.ToString.Trim)
                            End If
                            objMain.gvActiveView.OptionsBehavior.Editable = False
                            objMain.gvActiveView.OptionsSelection.InvertSelection = False
                            objMain.gvActiveView.SetRowCellValue(intRow, "Name", Trim(Strname))
                            objDB.cmdExecuteNonQuery("Update CONTAINER set FileName ='" & _
                                    Trim(Strname.Replace("'", "''")) & "'," & " FILEACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'," & _
                                      " INDEXFLG='N' where FILEID='" & Replace(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID")), "'", "''") & "'", Nothing, Nothing)
                            blnApplied = True
                            ' The rename audit event is added only after the container row has
                            ' been updated.
                            Call AddEvent(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID")), AuditEvent.Rename, False)
                        ElseIf objMain.gvActiveView.GetRowCellValue(intRow, "ID").substring(0, 2) = "DR" Then
                            Dim DrId As String = CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID"))
                            ' Drawer names must be unique across all drawers, not just within one
                            ' parent, ignoring case.
                            If objDB.cmdExecuteScalar("Select count(*) from DRAWER where DRAWERID <> '" & Replace(DrId, "'", "''") _
                            & "' and UPPER(DRAWERNAME) ='" & Trim(Strname.Replace("'", "''").ToUpper) & "'", False) > 0 Then
                                XtraMessageBox.Show(Message("A22") & " " & objMain.gvActiveView.GetRowCellValue(intRow, "Name") & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                objMain.gvActiveView.OptionsBehavior.Editable = False
                                objMain.gvActiveView.OptionsSelection.InvertSelection = False
                                objMain.gvActiveView.SetRowCellValue(intRow, "Name", Trim(objMain.strOldObjName))
                                Exit Sub
                            End If
                            objMain.gvActiveView.OptionsBehavior.Editable = False
                            objMain.gvActiveView.OptionsSelection.InvertSelection = False
                            objMain.gvActiveView.SetRowCellValue(intRow, "Name", Trim(Strname))
                            objDB.cmdExecuteNonQuery("Update DRAWER set DRAWERNAME ='" & _
                                    Trim(Strname.Replace("'", "''")) & "' where DRAWERID='" & Replace(DrId, "'", "''") & "'", Nothing, Nothing)
                            blnApplied = True
                            ' Folder rows whose FOLDERHEADER is this drawer get the new drawer
                            ' name as well.
                            objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERNAME ='" & _
                                    Trim(Strname.Replace("'", "''")) & "' where FOLDERHEADER='" & Replace(DrId, "'", "''") & "'", Nothing, Nothing)
                        End If

                        ' Tabs tagged with the row's Path are retitled. Tabs tagged with its
                        ' parent directory call EditHashTable with that directory's name.
                        For intTab As Short = 0 To CShort(objMain.tcMain.TabPages.Count - 1)
                            If objMain.tcMain.TabPages(intTab).Tag = objMain.gvActiveView.GetRowCellValue(intRow, "Path") Then
                                objMain.tcMain.TabPages(intTab).Text = Strname
                            End If
                            If objMain.tcMain.TabPages(intTab).Tag = System.IO.Path.GetDirectoryName(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "Path"))) Then
                                EditHashTable(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "Path")))), True)
                            End If
                        Next
                        ' Drawer and folder rows also appear in the explorer tree, so the tree
                        ' node with the same Path gets the new name.
                        If objMain.gvActiveView.GetRowCellValue(intRow, "ID").substring(0, 2) = "DR" Or objMain.gvActiveView.GetRowCellValue(intRow, "ID").substring(0, 2) = "FD" Then
                            Dim treeNode As TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(intRow, "Path"))
                            treeNode.SetValue(0, Trim(Strname))
                        End If
                    Case "LC"
                        ' Only rows tagged "c" are renamed under "LC". The file is moved within
                        ' its own directory, and the old extension rule is the same as for "DV"
                        ' files.
                        Select Case objMain.gvActiveView.GetRowCellValue(intRow, "Tag")
                            Case "c"
                                Dim strSource As String = CStr(objMain.gvActiveView.GetRowCellValue(intRow, "Path"))
                                Dim desFile As String = Path.GetDirectoryName(strSource) & "\" & Strname
                                If System.IO.Path.GetExtension(objMain.strOldObjName) <> "" Then
                                    If System.IO.Path.GetExtension(desFile).ToUpper <> System.IO.Path.GetExtension(strSource).ToUpper Then
                                        desFile = desFile.ToString.Trim & System.IO.Path.GetExtension(strSource)
                                    End If
                                Else
                                    Strname = System.IO.Path.GetFileNameWithoutExtension(Strname.ToString.Trim)
                                    desFile = Path.GetDirectoryName(strSource) & "\" & Strname
                                    objMain.gvActiveView.SetRowCellValue(intRow, "Name", Trim(Strname))
                                End If
                                ' File.Move throws if desFile already exists or the source is
                                ' missing; the Catch below logs it, puts the old name back and
                                ' leaves the row's Path and ID unchanged.
                                System.IO.File.Move(strSource, desFile)
                                blnApplied = True
                                ' Path and ID are updated to the new file name so later actions on
                                ' the row find the moved file.
                                objMain.gvActiveView.SetRowCellValue(intRow, "Path", desFile)
                                objMain.gvActiveView.SetRowCellValue(intRow, "ID", System.IO.Path.GetFileName(desFile))

                        End Select
                End Select
            End If
            ' Commits the row edit and rebuilds the tiles from the grid.
            objMain.gvActiveView.UpdateCurrentRow()
            objMain.ReDrawThumbnail()
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' The old name is put back on the row and the tile only when nothing was saved before
            ' the failure.
            If Not blnApplied Then
                objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Name", Trim(objMain.strOldObjName))
                lblName.Text = objMain.strOldObjName
            End If
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            ' These reset steps run on every exit path, including each Exit Sub inside the Try, so
            ' the grid never stays editable.
            blnRename = False
            objMain.gvActiveView.OptionsBehavior.Editable = False
            objMain.gvActiveView.OptionsSelection.InvertSelection = False
        End Try
    End Sub

    '------ to define keyup event
    Private Sub UCth_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp, lblPageNo.KeyUp, lblName.KeyUp, lblSize.KeyUp, pctMain.KeyUp, CmdPrev.KeyUp, cmdNext.KeyUp
        Try
            objMain.objGrid.gvExplorer_KeyUp(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    '------- to define txtname validated event
    Private Sub txtName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.Validated
        txtName.Properties.ReadOnly = True
        txtName.Visible = False
        lblName.Visible = True
        lblName.Text = txtName.Text
        RenameFromThumbnail(lblName.Text)
    End Sub

End Class
End Namespace
