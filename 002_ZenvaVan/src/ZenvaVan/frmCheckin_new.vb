' A check-in dialog: it collects options (create a new version with a note, delete the local copy,
' keep the item checked out, include subfolders) and then checks items in through
' clsCheckInCheckout. SetOption first loads the saved choices, then Load applies overrides that
' depend on the constructor's OpenMode. OK copies the boxes into flags, some of which
' (blnCreateVersion, strVersionNote) are shared beyond this form, and then calls Checkin. Checkin
' takes its items from one of three places: a single StrFileid in add-in modes, the focused tree
' node or selected grid rows of objMain, or a scanned row set through SetChecinParameter and
' myScanRow. For each item it checks that it exists, that it is checked out and that the user has
' rights, checks it in, and then refreshes the grid, the tree icons, the info panel and the temp
' folders.
Imports DevExpress.XtraGrid
Imports System.IO
Imports System.Data.SqlClient
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors
Namespace ZenvaVan
Public Class frmCheckin_new

    ''' <summary>
    ''' Delete-local-copy flag, set from chkDelete and passed to SetCheckinParameter. The checkbox
    ''' handlers keep it exclusive with blnCheckout.
    ''' </summary>
    Public blnChekinDel As Boolean
    Public strVN As String
    ''' <summary>
    ''' Keep-checked-out flag from chkCheckout. Checkin copies it into blnKeepCheckout before any
    ''' item is processed.
    ''' </summary>
    Public blnCheckout As Boolean
    Public blnSubFld As Boolean
    ''' <summary>
    ''' When True, Checkin processes only myScanRow and ignores the tree and grid selection, and a
    ''' rights warning makes Checkin return False.
    ''' </summary>
    Public blnScancheckin As Boolean
    ''' <summary>
    ''' Item list for the Checkin loop. Grid mode adds integer row handles and reads them back as
    ''' row handles. Tree and scan modes add one placeholder element whose content is never read,
    ''' only counted.
    ''' </summary>
    Public arrCheckInobj As New ArrayList
    ''' <summary>
    ''' Extension of a grid row's Name, used to pick the row's icon. For a ".lnk" name it holds the
    ''' extension of the linked name instead.
    ''' </summary>
    Public ext As String
    ''' <summary>
    ''' Required whenever blnScancheckin is True: Checkin reads its "ID" and passes the whole row to
    ''' CheckIn.
    ''' </summary>
    Public myScanRow As DataRow
    ''' <summary>
    ''' Set from blnKeepCheckout at the end of a successful Checkin so the caller can read the
    ''' keep-checkout choice afterwards.
    ''' </summary>
    Public blnScankeepCheckout As Boolean
    Public strObjID As String
    ''' <summary>
    ''' Cleared when an item lacks both the overwrite-and-delete and the create-version right. It is
    ''' set back to True right after the warning is shown.
    ''' </summary>
    Public blnCheckRights As Boolean = True
    ''' <summary>
    ''' Snapshot of blnCheckout for the current run. When it is True, grid rows keep their
    ''' checked-out icon and their Check Out/Out By values.
    ''' </summary>
    Public blnKeepCheckout As Boolean
    ''' <summary>
    ''' False when the user lacks the overwrite right and did not ask for a new version, in which
    ''' case that item is skipped.
    ''' </summary>
    Public blnCheckOWRights As Boolean = True
    ''' <summary>
    ''' Set when an item is skipped for missing overwrite rights. It triggers the warning at the end
    ''' of Checkin.
    ''' </summary>
    Public blnShowMessage As Boolean
    Public blnFldCont As Boolean
    ''' <summary>
    ''' When True, OK only records the options and closes with DialogResult.OK, without calling
    ''' Checkin.
    ''' </summary>
    Public blnTaskin As Boolean = False
    ''' <summary>
    ''' Item id used by the add-in check-in path and by the rights test in Load's hidden path.
    ''' </summary>
    Public StrFileid As String = ""
    ''' <summary>
    ''' When False, Load presses OK itself, so the dialog finishes without waiting for the user.
    ''' </summary>
    Private Showform As Boolean = True
    ''' <summary>
    ''' When True, Load forces "new version + delete, no checkout, no subfolders" and locks every
    ''' box except the version one.
    ''' </summary>
    Private DisableOption As Boolean
    ''' <summary>
    ''' "1" or "2" only in the two add-in modes. Any other value, including the default Nothing,
    ''' sends Checkin down the explorer/scan path.
    ''' </summary>
    Public blnaddinCheckin As String
    ''' <summary>
    ''' Security and owner ids used only for the rights test in Load's hidden path.
    ''' </summary>
    Private strSecurityID, strOwnerId As String

    ''' <summary>
    ''' With this constructor, Showform stays True, DisableOption stays False and blnaddinCheckin
    ''' stays Nothing, so all options are editable and Checkin uses the explorer or scan sources.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Controls how the constructor sets the form up. Append and Reorder lock the options; Split
    ''' hides the form and confirms it automatically; other leaves the options editable; Addins and
    ''' AddinsHideform switch Checkin to the single StrFileid path.
    ''' </summary>
    Enum OpenMode
        Append = 0
        Reorder = 1
        Split = 2
        other = 3
        Addins = 4
        AddinsHideform = 5
    End Enum
    ''' <summary>
    ''' StrFlid feeds StrFileid. strSecid and strOwnID matter only when the form runs hidden.
    ''' </summary>
    Public Sub New(ByVal StrFlid As String, Optional ByVal mode As OpenMode = OpenMode.Append, Optional ByVal strSecid As String = "", Optional ByVal strOwnID As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Split collapses and hides the form at once, because Load will confirm it without user
        ' input.
        If mode = OpenMode.Split Then
            Me.Width = 0
            Me.Height = 0
            Me.Visible = False
            Me.Update()
        End If
        ' Add any initialization after the InitializeComponent() call.
        StrFileid = StrFlid
        ' Default caption; only Append replaces it.
        grpoptions.Text = "File Check In Options"
        ' The add-in modes leave DisableOption False, so only the blnaddinCheckin presets in Load
        ' constrain their options.
        Select Case mode
            Case OpenMode.Append
                DisableOption = True
                grpoptions.Text = "New File Check In Options"
            Case OpenMode.other
                DisableOption = False
            Case OpenMode.Reorder
                Showform = True
                DisableOption = True
            Case OpenMode.Split
                Me.Hide()
                Showform = False
                DisableOption = True
            Case OpenMode.Addins
                Showform = True
                blnaddinCheckin = "1"
            ' Hidden add-in mode: Load presets the boxes and then confirms the dialog itself.
            Case OpenMode.AddinsHideform
                Showform = False
                blnaddinCheckin = "2"
        End Select
        strSecurityID = strSecid
        strOwnerId = strOwnID
    End Sub

#Region " Form load"
    ''' <summary>
    ''' Saved settings are applied first and the mode overrides after them, so the overrides win.
    ''' For example, with NewVersion saved as "False" in Append mode, chkNewVersion still ends up
    ''' checked.
    ''' </summary>
    Private Sub frmCheckin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & "Check in"

            SetOption()
            ' Setting Checked raises the CheckedChanged handlers, which also update
            ' blnCreateVersion, blnChekinDel, blnCheckout and the state of tbxVersion.
            If DisableOption = True Then
                chkNewVersion.Checked = True
                ChkSubFolders.Checked = False
                chkDelete.Checked = True
                chkCheckout.Checked = False
                ChkSubFolders.Enabled = False
                chkDelete.Enabled = False
                chkCheckout.Enabled = False
            End If
            ' Mode "1" only locks subfolders off. Mode "2" presets delete with no version, no
            ' checkout and no subfolders, and locks nothing, because the form is never shown.
            If blnaddinCheckin = "1" Then
                ChkSubFolders.Checked = False
                ChkSubFolders.Enabled = False
            ElseIf blnaddinCheckin = "2" Then
                chkNewVersion.Checked = False
                ChkSubFolders.Checked = False
                chkDelete.Checked = True
                chkCheckout.Checked = False
            End If
            btnOk.Focus()
            ' Hidden path: new version is turned on when the user holds either the
            ' overwrite-and-delete right or the create-version right, and off otherwise. Then OK
            ' runs directly. A user with only the create-version right therefore gets a new
            ' version and passes Checkin's overwrite test.
            If Showform = False Then
                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, StrFileid) Then
                    chkNewVersion.Checked = True
                ElseIf FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, StrFileid) Then
                    chkNewVersion.Checked = True
                Else
                    chkNewVersion.Checked = False
                End If
                ' Called synchronously with Nothing arguments, so the form sets its DialogResult
                ' and closes while it is still loading.
                btnOk_Click(Nothing, Nothing)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub
#End Region

#Region " Set Option"
    ''' <summary>
    ''' Each option counts as on only when getXml returns exactly "True". Any other returned value
    ''' leaves the box unchecked.
    ''' </summary>
    Private Sub SetOption()
        Try
            Dim strOption As String

            strOption = getXml("SubFolderFileCheckin")
            If strOption = "True" Then
                ChkSubFolders.Checked() = True
            Else
                ChkSubFolders.Checked() = False
            End If

            ' tbxVersion is synced here as well as in the handler, because setting Checked to the
            ' value it already has raises no CheckedChanged event.
            strOption = getXml("NewVersion")
            If strOption = "True" Then
                chkNewVersion.Checked() = True
                tbxVersion.Enabled = True
                tbxVersion.Properties.ReadOnly = False
            Else
                chkNewVersion.Checked() = False
                tbxVersion.Enabled = False
                tbxVersion.Properties.ReadOnly = True
            End If

            ' This sets the chkDelete value from DelCheckinFile.
            strOption = getXml("DelCheckinFile")
            If strOption = "True" Then
                chkDelete.Checked() = True
            Else
                chkDelete.Checked() = False
            End If

            ' This is read after DelCheckinFile. If both settings are "True", checking chkCheckout
            ' makes its handler uncheck chkDelete, so keep-checkout wins.
            strOption = getXml("KeepCheckout")
            If strOption = "True" Then
                chkCheckout.Checked() = True
            Else
                chkCheckout.Checked() = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region " OK Button Click"
    ''' <summary>
    ''' The flags are recomputed from the visible boxes here, not trusted from the handlers, so they
    ''' match what the user sees. blnEnterPress, blnCreateVersion and strVersionNote are not fields
    ''' of this class.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim waitdlg As DevExpress.Utils.WaitDialogForm
        Try
            blnEnterPress = True
            If chkNewVersion.Checked() = True Then
                blnCreateVersion = True
                ' The note is trimmed. It is cleared when no version is created, so an earlier
                ' note is not carried into this check-in.
                strVersionNote = tbxVersion.Text.Trim()
            Else
                strVersionNote = ""
                blnCreateVersion = False
            End If

            If chkDelete.Checked() = True Then
                blnChekinDel = True
            Else
                blnChekinDel = False
            End If

            If chkCheckout.Checked() = True Then
                blnCheckout = True
            Else
                blnCheckout = False
            End If

            If ChkSubFolders.Checked() = True Then
                blnSubFld = True
            Else
                blnSubFld = False
            End If
            ' With blnTaskin set, the caller does the check-in itself and reads the flags this
            ' method just set.
            If blnTaskin = False Then
                ' The main window becomes the owner and gets focus, and this dialog hides, so the
                ' wait dialog shows over the main window while Checkin runs on the same thread.
                Me.Owner = objMain
                objMain.Activate()
                Me.Visible = False
                waitdlg = New DevExpress.Utils.WaitDialogForm("", "Check in files/folders..." & vbCrLf & "Please wait...", New System.Drawing.Size(250, 75))
                ' Checkin returns False when it shows a rights warning in the add-in or scan
                ' paths, or when it catches an exception. The dialog then closes with Cancel.
                If Checkin() = False Then
                    waitdlg.Dispose()
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Exit Sub
                End If
                waitdlg.Dispose()
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Set Checkin Parameter"
    ''' <summary>
    ''' Must be called before Checkin for a scan check-in, together with setting myScanRow. The
    ''' caller's list object becomes arrCheckInobj, so Checkin's Add calls append to that same list.
    ''' </summary>
    Public Sub SetChecinParameter(ByVal blnScanCheck As Boolean, ByVal arrObj As ArrayList)
        Try
            blnScancheckin = blnScanCheck
            arrCheckInobj = arrObj

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Check In"

    ''' <summary>
    ''' Returns True after processing. It returns False in three cases: after the add-in rights
    ''' warning, after the scan rights warning, or when an exception is caught and logged. The
    ''' explorer and grid paths still return True after showing the warning.
    ''' </summary>
    Public Function Checkin() As Boolean
        Try
            ' The options are pushed into the check-in object once, before any item is handled.
            Dim iCheckIn As New clsCheckInCheckout(False)
            ' Reset before the items so that the final warning test reacts to this run only.
            blnGlbCheckRights = True
            iCheckIn.SetCheckinParameter(blnCreateVersion, blnChekinDel, blnCheckout, blnSubFld)
            blnKeepCheckout = blnCheckout
            Dim Fileid, SEID, OwnerID As String
            ' Add-in path: one item, StrFileid, with rights checked without security or owner ids.
            ' It returns before the explorer code below.
            If blnaddinCheckin = "1" OrElse blnaddinCheckin = "2" Then
                Fileid = StrFileid
                If Fileid <> "" Then

                    ' The checks run in order: the item exists, then it is checked out, then the
                    ' rights test. An item that exists but is not checked out gets the "A44"
                    ' information message.
                    If IsFileFolderExist(Fileid.ToString) Then
                        If IsCheckOut(Fileid) Then
                            If FileFolderRight(, , RIGHT.OVERWRITEANDDELETE, Fileid.ToString) OrElse _
                            FileFolderRight(, , RIGHT.CREATEVERSION, Fileid.ToString) Then


                                ' The item is skipped and the warning is flagged when the
                                ' overwrite-and-delete right is missing and no new version was
                                ' asked for. With only the create-version right and new version
                                ' checked, the item proceeds.
                                If FileFolderRight(, , RIGHT.OVERWRITEANDDELETE, Fileid.ToString) = False And blnCreateVersion = False Then
                                    blnCheckOWRights = False
                                    blnShowMessage = True
                                Else
                                    blnCheckOWRights = True
                                End If
                                If blnCheckOWRights = True Then
                                    Dim dtTree As New DataTable()
                                    dtTree.Columns.Add("ID")
                                    dtTree.Columns.Add("Name")
                                    Dim drrowc As DataRow = dtTree.NewRow()
                                    drrowc.Item("ID") = Fileid
                                    ' GetPath with "N" is split on ">", and the second part
                                    ' becomes Name. A result without ">" makes str(1) throw, which
                                    ' the Catch logs, and Checkin then returns False.
                                    Dim str() As String = GetPath(Fileid, "N").Split(">")
                                    drrowc.Item("Name") = str(1)
                                    ' The row comes from a throwaway table with only ID and Name
                                    ' columns.
                                    iCheckIn.CheckIn(drrowc, blnScancheckin)
                                End If
                            Else
                                blnCheckRights = False
                            End If
                        ElseIf Fileid <> "" Then
                            XtraMessageBox.Show(MainModule.Message("A44"), CType(strDVTitleClient, String), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
                ' One warning covers every failed item. The two rights flags are restored so the
                ' next run starts clean.
                If blnCheckRights = False Or blnGlbCheckRights = False Or blnShowMessage = True Then
                    XtraMessageBox.Show(MainModule.Message("A174"), CType(strDVTitleClient, String), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    blnCheckRights = True
                    blnGlbCheckRights = True
                    Return False
                End If
                Return True
            End If
            ' This builds the item list. The tree case adds one entry, because the loop re-reads
            ' the focused node on every pass. The grid case adds every selected row handle. The
            ' scan case adds one placeholder.
            If blnScancheckin = False Then
                If blnClickOnGrid = False Then
                    Dim ar() As String = {CStr(objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")))}
                    arrCheckInobj.Add(ar)
                Else
                    Dim selection() As Integer = objMain.gvActiveView.GetSelectedRows()
                    arrCheckInobj.AddRange(selection)
                End If
            Else
                ' The placeholder's value is never read; only its presence makes the loop run
                ' once.
                Dim ar As String = (1).ToString()
                arrCheckInobj.Add(ar.ToCharArray)
            End If
            ' The loop runs once per entry in arrCheckInobj. For tree and scan entries, the entry
            ' itself is ignored.
            For pos As Int16 = 0 To arrCheckInobj.Count - 1
                If blnScancheckin = False Then
                    If blnClickOnGrid = False Then
                        ' The item id is the text after the last backslash of the node's Path. For
                        ' example, "A\B\X7" gives "X7".
                        Fileid = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")).ToString
                        Fileid = Fileid.ToString.Substring(Fileid.LastIndexOf("\") + 1)
                        If objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("SEID")).ToString IsNot Nothing Then
                            SEID = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("SEID")).ToString
                            OwnerID = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("OWNERID")).ToString
                        Else
                            SEID = Nothing
                        End If
                    Else
                        ' A non-empty LinkTo takes precedence, so the existence and rights checks
                        ' apply to the link target rather than the row's own Path.
                        If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                            Fileid = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("LinkTo")).ToString
                        Else
                            Fileid = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("Path")).ToString
                            Fileid = Fileid.ToString.Substring(Fileid.LastIndexOf("\") + 1)
                        End If
                        ' SEID and OWNERID are taken from the row for the rights test.
                        If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("SEID")) IsNot Nothing Then
                            SEID = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("SEID"))
                            OwnerID = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("OWNERID"))
                        Else
                            SEID = Nothing
                        End If
                    End If
                Else
                    ' In the scan branch SEID and OwnerID are not assigned.
                    Fileid = myScanRow("ID")
                End If
                If Fileid <> "" Then
                    If IsFileFolderExist(Fileid.ToString) Then
                        If IsCheckOut(Fileid) Then
                            ' This is the same rights rule as the add-in path, but it passes the
                            ' item's security and owner ids.
                            If FileFolderRight(SEID, OwnerID, RIGHT.OVERWRITEANDDELETE, Fileid.ToString) OrElse FileFolderRight(SEID, OwnerID, RIGHT.CREATEVERSION, Fileid.ToString) Then
                                If FileFolderRight(SEID, OwnerID, RIGHT.OVERWRITEANDDELETE, Fileid.ToString) = False AndAlso blnCreateVersion = False Then
                                    blnCheckOWRights = False
                                    blnShowMessage = True
                                Else
                                    blnCheckOWRights = True
                                End If
                                If blnCheckOWRights = True Then


                                    ' Three check-in routes follow: tree node, grid row, or
                                    ' scanned row.
                                    If blnScancheckin = False Then
                                        If blnClickOnGrid = False Then
                                            ' The tree route builds a one-row table from the
                                            ' focused node, checks it in, and then sets the node's
                                            ' state icon from a key made by prefixing the node's
                                            ' ICONID.
                                            Dim dtTree As New DataTable()
                                            dtTree.Columns.Add("ID")
                                            dtTree.Columns.Add("path")
                                            dtTree.Columns.Add("Name")
                                            dtTree.Columns.Add("SEID")
                                            dtTree.Columns.Add("OWNERID")
                                            Dim drrowc As DataRow = dtTree.NewRow()
                                            drrowc.Item("ID") = Fileid
                                            drrowc.Item("path") = CType(objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")), Object).ToString
                                            Dim str() As String = GetPath(Fileid, "N").Split(">")
                                            drrowc.Item("Name") = str(1)
                                            drrowc.Item("SEID") = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("SEID"))
                                            drrowc.Item("OWNERID") = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("OWNERID"))
                                            iCheckIn.CheckIn(drrowc, blnScancheckin)
                                            objMain.trvExplorer.FocusedNode.StateImageIndex = GetIconIDX("AUM" & objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("ICONID")).ToString)
                                            ' The flag is 1 only when the bottom panel exists and
                                            ' is visible. Dropping the cached "General" table
                                            ' makes TabInformation rebuild it. Here blnClickOnGrid
                                            ' is False, so Fileid is passed.
                                            Dim intFlag As Integer = If(objMain.PnlBottom Is Nothing OrElse Not objMain.PnlBottom.Visible, 0, 1)
                                            Select Case intFlag
                                                Case 1
                                                    If objMain.dsInfo.Tables.Contains("General") Then
                                                        objMain.dsInfo.Tables.Remove("General")
                                                    End If
                                                    If blnClickOnGrid Then
                                                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                                    Else
                                                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, Fileid)
                                                    End If
                                            End Select

                                        Else
                                            ' The grid row is refreshed only when CheckIn reports
                                            ' success. The row handle goes in as the third
                                            ' argument.
                                            If iCheckIn.CheckIn(objMain.gvActiveView.GetDataRow(arrCheckInobj(pos)), blnScancheckin, arrCheckInobj(pos)) Then
                                                ' Rows whose ID starts with "FD" get an icon key
                                                ' built from IconArrayMain with "Me" and "Others"
                                                ' removed. The same icon goes to the tree node with
                                                ' the same Path, and the checkout columns are
                                                ' cleared whatever blnKeepCheckout says.
                                                If objMain.gvActiveView.GetDataRow(arrCheckInobj(pos))("ID").ToString.Substring(0, 2) = "FD" Then
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Icon", GetIconIDX(IconArrayMain(objMain.gvActiveView.GetDataRow(arrCheckInobj(pos))("Icon")).ToString.Replace("Me", "").Replace("Others", "")))
                                                    If objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("Path"))) IsNot Nothing Then
                                                        Dim trvnode As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("Path")))
                                                        trvnode.StateImageIndex = GetIconIDX(IconArrayMain(objMain.gvActiveView.GetDataRow(arrCheckInobj(pos))("Icon")).ToString.Replace("Me", "").Replace("Others", ""))
                                                    End If
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Check Out", DBNull.Value)
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Out By", "")
                                                    ' A page count of 0 is stored as DBNull, so the cell
                                                    ' shows blank.
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "PageCount", IIf(iCheckIn.intPageCount = 0, DBNull.Value, iCheckIn.intPageCount))
                                                    Dim intFlag As Integer = If(objMain.PnlBottom Is Nothing OrElse Not objMain.PnlBottom.Visible, 0, 1)
                                                    Select Case intFlag
                                                        Case 1
                                                            If objMain.dsInfo.Tables.Contains("General") Then
                                                                objMain.dsInfo.Tables.Remove("General")
                                                            End If
                                                            If blnClickOnGrid Then
                                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                                            Else
                                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, objMain.gvActiveView.GetDataRow(arrCheckInobj(pos))("ID").ToString)
                                                            End If
                                                    End Select

                                                Else
                                                    ' For any other row, the icon follows the file
                                                    ' extension. For example, "report.pdf.lnk" gives
                                                    ' ".pdf" with the link flag set.
                                                    ext = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), "Name"))
                                                    Dim strlinkfile As Boolean = False
                                                    If ext = ".lnk" Then
                                                        ext = Path.GetExtension(Path.GetFileNameWithoutExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), "Name")))
                                                        strlinkfile = True
                                                    End If

                                                    ' The checked-out look (icon, thumbnail, Check Out,
                                                    ' Out By) is reset only when the item is not kept
                                                    ' checked out. The modified and accessed dates are
                                                    ' updated from server time in both cases.
                                                    If blnKeepCheckout = False Then
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Icon", GetIconIDX(ext, 0, strlinkfile))
                                                        ' The thumbnail is replaced only when the cell
                                                        ' currently holds a Bitmap.
                                                        If TypeOf (objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), "Thumbnail")) Is Bitmap Then
                                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Thumbnail", getLargeIcon(Path.GetExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), "Name"))))
                                                        End If
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Check Out", DBNull.Value)
                                                        objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Out By", "")
                                                    End If
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Modified Date", GetServerDateTime)
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Accessed Date", GetServerDateTime)
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "PageCount", IIf(iCheckIn.intPageCount = 0, DBNull.Value, iCheckIn.intPageCount))
                                                    ' Size and version note are reloaded from the
                                                    ' container table, with single quotes in the id
                                                    ' doubled. If several rows match, the last one wins;
                                                    ' if none match, the size stays 0 and the note stays
                                                    ' Nothing.
                                                    Dim ds As DataSet = objDB.cmdDataset("Select VersionNote,FileSize from container where fileid ='" & Convert.ToString(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), "ID")).Replace("'", "''") & "'")
                                                    Dim filesizes As Double
                                                    Dim versionnotes As String
                                                    For Each row As DataRow In ds.Tables(0).Rows
                                                        filesizes = row("FileSize")
                                                        versionnotes = row("VersionNote")
                                                    Next
                                                    ' CInt rounds halves to even. For example, 1536
                                                    ' bytes gives "2 KB", 2560 bytes gives "2 KB", and
                                                    ' 512 bytes gives "0 KB", which the next line shows
                                                    ' as "1 KB".
                                                    Dim strFilesize As String = CInt(filesizes / 1024).ToString & " KB"
                                                    If strFilesize = "0 KB" Then strFilesize = "1 KB"
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "VersionNotes", versionnotes)
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Display Size", strFilesize.ToString)
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Size", filesizes.ToString)
                                                    ' The Version cell is bumped only for a new version
                                                    ' when the current tab's Tag does not start with "<"
                                                    ' or is "<Search>". A blank or single-space value
                                                    ' becomes 2; otherwise "3" becomes 4. Without a new
                                                    ' version, EditHashTable is given the parent
                                                    ' directory of the part before ">".
                                                    If blnCreateVersion = True And (Not objMain.tcmain.SelectedTabPage.Tag.ToString.StartsWith("<") Or objMain.tcmain.SelectedTabPage.Tag = "<Search>") Then
                                                        If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("Version")).ToString = " " Or _
                                                        objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("Version")).ToString = "" Then
                                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Version", 2)
                                                        Else
                                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(pos), "Version", CType(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(pos), objMain.gvActiveView.Columns("Version")).ToString, Double) + 1)

                                                        End If
                                                    Else 'if Create new version is false
                                                        Dim strPath As String = GetPath(objMain.gvActiveView.GetDataRow(arrCheckInobj(pos))("ID"), "N")
                                                        Dim str() As String = strPath.Split(">")
                                                        EditHashTable(IO.Path.GetDirectoryName(str(0)), True)
                                                    End If
                                                    ' The cached "Version" table is dropped as well,
                                                    ' because the row's version data may have changed.
                                                    Dim intFlag As Integer = If(objMain.PnlBottom Is Nothing OrElse Not objMain.PnlBottom.Visible, 0, 1)
                                                    Select Case intFlag
                                                        Case 1
                                                            If objMain.dsInfo.Tables.Contains("General") Then
                                                                objMain.dsInfo.Tables.Remove("General")
                                                            End If
                                                            If objMain.dsInfo.Tables.Contains("Version") Then
                                                                objMain.dsInfo.Tables.Remove("Version")
                                                            End If
                                                            If blnClickOnGrid Then
                                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                                            Else
                                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, objMain.gvActiveView.GetDataRow(arrCheckInobj(pos))("ID").ToString)
                                                            End If
                                                    End Select
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' The scan route hands the whole myScanRow to CheckIn, and
                                        ' its result is not checked.
                                        iCheckIn.CheckIn(myScanRow, blnScancheckin)
                                    End If
                                    ' Temp cleanup. Outside the search tab, the folder is named by
                                    ' the last 10 characters of the tab Tag, so a shorter Tag
                                    ' makes Substring throw. On the search tab, the folder is
                                    ' named by the scanned or grid item's ID. A folder is deleted
                                    ' only when it exists.
                                    Dim strTempPath As String
                                    If objMain.tcmain.SelectedTabPage.Tag.ToString <> "<Search>" Then
                                        strTempPath = IO.Path.GetTempPath() & "\Melranex\" & objMain.tcmain.SelectedTabPage.Tag.ToString.Substring(objMain.tcmain.SelectedTabPage.Tag.ToString.Length - 10, 10)
                                        If IO.Directory.Exists(strTempPath) Then DeleteFolder(strTempPath)
                                    Else
                                        If blnScancheckin Then
                                            strTempPath = IO.Path.GetTempPath() & "\Melranex\" & myScanRow("ID").ToString
                                            If IO.Directory.Exists(strTempPath) Then DeleteFolder(strTempPath)
                                        Else
                                            strTempPath = IO.Path.GetTempPath() & "\Melranex\" & objMain.gvActiveView.GetDataRow(arrCheckInobj(pos))("ID").ToString
                                            If IO.Directory.Exists(strTempPath) Then DeleteFolder(strTempPath)
                                        End If
                                    End If
                                End If
                            Else
                                blnCheckRights = False
                            End If
                        End If
                    ElseIf Fileid <> "" Then
                        XtraMessageBox.Show(MainModule.Message("A44"), CType(strDVTitleClient, String), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Next
            ' After all items, one warning is shown if any item failed. Only a scan check-in stops
            ' here with False; explorer and grid runs go on to refresh and return True.
            If blnCheckRights = False Or blnGlbCheckRights = False Or blnShowMessage = True Then
                XtraMessageBox.Show(MainModule.Message("A174"), CType(strDVTitleClient, String), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                blnCheckRights = True
                blnGlbCheckRights = True

                If blnScancheckin = True Then
                    Return False
                End If
            End If
            ' Outside the search tab, EditHashTable is given the focused node's Path when its Tag
            ' starts with "DR", and the Tag itself otherwise.
            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                If objMain.trvExplorer.FocusedNode.Tag.ToString.Substring(0, 2) = "DR" Then
                    EditHashTable(objMain.trvExplorer.FocusedNode("Path"), True)
                Else
                    EditHashTable(objMain.trvExplorer.FocusedNode.Tag, True)
                End If
            End If
            ' The menu state is refreshed for whichever view started the check-in.
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If
            ' Published for callers only after a completed run.
            blnScankeepCheckout = blnKeepCheckout
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

#End Region

#Region " Create New Version Check Event"
    ''' <summary>
    ''' This also fires while SetOption and Load set the box. Unchecking clears any typed note and
    ''' locks the note box.
    ''' </summary>
    Private Sub chkNewVersion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNewVersion.CheckedChanged
        Try
            If chkNewVersion.Checked Then
                blnCreateVersion = True
                tbxVersion.Enabled = True
                tbxVersion.Properties.ReadOnly = False
            Else
                blnCreateVersion = False
                tbxVersion.Text = ""
                tbxVersion.Enabled = False
                tbxVersion.Properties.ReadOnly = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Delete check in files"
    ''' <summary>
    ''' Delete and keep-checkout exclude each other. Checking this box unchecks chkCheckout, which
    ''' raises that box's handler in turn.
    ''' </summary>
    Private Sub chkDelete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDelete.CheckedChanged
        Try
            If chkDelete.Checked Then
                blnChekinDel = True
                chkCheckout.Checked = False
                blnCheckout = False
            Else
                blnChekinDel = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Cancel Button Click"
    ''' <summary>
    ''' The shared version flag and note are cleared so a cancelled dialog leaves nothing behind for
    ''' the next check-in.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            blnCreateVersion = False
            strVersionNote = ""
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Keep checkout file event"
    ''' <summary>
    ''' Checking keep-checkout clears delete. Unchecking it leaves blnCheckout as it was;
    ''' btnOk_Click recomputes both flags from the boxes in any case.
    ''' </summary>
    Private Sub chkCheckout_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCheckout.CheckedChanged
        Try
            If chkCheckout.Checked Then
                blnCheckout = True
                chkDelete.Checked = False
                blnChekinDel = False
            Else
                blnChekinDel = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region " SubFolder Event"
    ''' <summary>
    ''' Mirrors the box into blnSubFld. OK recomputes this flag before Checkin passes it to
    ''' SetCheckinParameter.
    ''' </summary>
    Private Sub ChkSubFolders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSubFolders.CheckedChanged
        Try
            If ChkSubFolders.Checked Then
                blnSubFld = True
            Else
                blnSubFld = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

End Class
End Namespace
