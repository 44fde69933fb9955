' Burns a list of selected files and folders to CD or DVD through the MCDBurner control, after
' checking the drive, the inserted disc and whether the selection fits. The constructor stores the
' item table, and Load adds up the selected size, fills the device list and starts tmrMediaCheck,
' which polls the media and redraws a 400-pixel capacity bar through MediaCheck and diskCheck.
' cmdBurn_Click runs chkDriveSpace, which sets TmpDir, then locks the options and starts
' StartCdburning on a worker thread. That thread sets shared fields such as strLabelMessage,
' strButtonCaption and editvalue, then calls Invoke with a dlg delegate so the UI thread copies
' them onto the controls. Once Burn starts, a threading timer polls progress; OnWriteDone either
' ends the job or starts verification, which OnVerifyDone ends. FormClosing handles cancelling and
' removes the temporary Burn folder under TmpDir.
#Region " Imports "

Imports System.Threading
Imports System.IO
Imports System.Management
Imports DevExpress.XtraEditors

#End Region

Namespace ZenvaVan
Public Class frmBurnToCD
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"

    ''' <summary>
    ''' Rows carry a Path column. In folder/file mode, a Tag of "b" marks a folder and a Name column
    ''' supplies its folder name on the disc; otherwise Size and the Path's last segment decide how
    ''' each row is measured.
    ''' </summary>
    Dim dtTable As DataTable
    Dim burnThread As Thread
    ''' <summary>
    ''' Total bytes of the selection, added up in Load. diskCheck and the verify progress bar turn
    ''' it into 2048-byte blocks, and chkDriveSpace compares it against free space on a drive.
    ''' </summary>
    Dim SelectedSize As Long
    ''' <summary>
    ''' Holds the last diskCheck result; cmdBurn_Click refuses to start unless it is True.
    ''' </summary>
    Dim FreeSizeAvailable As Boolean
    Dim blnLCFileFolder As Boolean


    ''' <summary>
    ''' Values compared with MCDBurner.CtlState to tell idle, writing and verifying apart.
    ''' </summary>
    Private Const CS_IDLE As Integer = 0
    Private Const CS_WRITING As Integer = 1
    Private Const CS_VERIFYING As Integer = 9

    Private CancelProcess As Boolean = True


    ''' <summary>
    ''' Filled only when not in folder/file mode, one entry per row, and handed to clsFile.Export.
    ''' </summary>
    Private arrPath() As String


    ''' <summary>
    ''' Created only after MCDBurner.Burn succeeds, ticking every 500 ms on a thread-pool thread.
    ''' Change(Timeout.Infinite, ...) stops its callbacks.
    ''' </summary>
    Dim tmrProgress As System.Threading.Timer
    ''' <summary>
    ''' The worker thread and the progress timer write these fields and then Invoke the matching
    ''' delegate below, so only the UI thread touches the controls.
    ''' </summary>
    Dim strLabelMessage As String
    Dim editvalue As Integer
    Dim sp As New dlg(AddressOf dlgShowPicture)
    Dim hp As New dlg(AddressOf dlgHidePicture)
    Dim wl As New dlg(AddressOf dlgWriteLabel)
    Dim ip As New dlg(AddressOf dlgInitializeProgressbar)
    Dim up As New dlg(AddressOf dlgUpdateProgressbar)
    Dim strButtonCaption As String
    Dim cbc As New dlg(AddressOf dlgChangeButtonCaption)
    ''' <summary>
    ''' Set by chkDriveSpace to either the temp path or a bare drive such as "D:". Export, burning
    ''' and cleanup all append "\Docsvault\Burn" to it, so it must be set before StartCdburning
    ''' runs.
    ''' </summary>
    Dim TmpDir As String
    ''' <summary>
    ''' Set once burning starts so a media-check tick that is already queued does not overwrite the
    ''' labels.
    ''' </summary>
    Dim blnTimerStop As Boolean
    ''' <summary>
    ''' Parameterless delegate type used with Control.Invoke to run the dlg* helpers on the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub dlg()

#End Region

    ''' <summary>
    ''' In non-folder mode the table's default view is sorted by Size. Load reads dtTable.Rows by
    ''' index, not the view.
    ''' </summary>
    Public Sub New(ByVal Table As DataTable, ByVal IsLCFileFolder As Boolean)
        dtTable = Table
        If Not IsLCFileFolder Then
            dtTable.DefaultView.Sort = "Size"
        End If

        blnLCFileFolder = IsLCFileFolder

        InitializeComponent()
    End Sub

#Region "Event Handlers"

    ''' <summary>
    ''' A first close during a burn asks for confirmation. While the worker thread is still alive,
    ''' closing sets blnBurningCancel and keeps the form open. While the control is not idle,
    ''' closing asks for confirmation, aborts, waits for idle and switches the button to Close. Each
    ''' branch that reaches e.Cancel = True keeps the form open, so closing again is needed.
    ''' </summary>
    Private Sub frmBurnToCD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Not burnThread Is Nothing Then
                ' The completion handlers replace the "&Cancel" caption, so a finished or failed
                ' job closes without this prompt.
                If Not burnThread Is Nothing And cmdCancel.Text = "&Cancel" Then
                    If XtraMessageBox.Show(Me, Message("A175"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                If burnThread.IsAlive Then
                    blnBurningCancel = True
                    e.Cancel = True
                    Exit Sub
                End If
                If MCDBurner.CtlState <> CS_IDLE Then
                    If XtraMessageBox.Show(Me, Message("A142"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        lblMessage.Text = "Cancelling Burning..."
                        Application.DoEvents()
                        ' Stops progress polling before aborting so the timer no longer reads
                        ' burner state mid-abort.
                        tmrProgress.Change(Timeout.Infinite, 500)
                        MCDBurner.AbortOperation()
                        ' Blocks the UI thread until the control reports CS_IDLE again.
                        Do
                        Loop Until MCDBurner.CtlState = CS_IDLE
                        e.Cancel = True

                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                    lblMessage.Text = "Burning Cancelled."
                    cmdCancel.Text = "&Close"
                End If
            End If
            ' The abort branch also reaches this deletion, so the exported copy is removed even
            ' though the form stays open.
            If Directory.Exists(TmpDir + "\Docsvault\Burn") Then
                DeleteFolder(TmpDir + "\Docsvault\Burn")
            End If

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmBurnToCD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = GalbeRio.ModMain.strDVTitleClient & " - " & "CD/DVD Burning"

            cmdBurn.Enabled = False
            picCDBurning.Visible = False
            lblExceedSize.Visible = False

            MCDBurner.AuthorizationName = "Example Licensee"
            MCDBurner.AuthorizationKey = "YOUR_MCDB_AUTHORIZATION_KEY" ' controle l'authorisation

            For i As Int16 = 0 To MCDBurner.DeviceCount - 1
                ' Keeps the text after the first comma of each device name. With no comma, IndexOf
                ' gives -1 and the whole name is kept. Combo indexes match the control's device
                ' indexes.
                cmbDevices.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
            Next

            If MCDBurner.DeviceCount > 0 Then
                ' A stored value of -1 means no saved choice, so device 0 is used. Setting
                ' SelectedIndex also raises cmbDevices_SelectedIndexChanged.
                If getXml("BurningDevice") = -1 Then
                    MCDBurner.SelectDevice(0)
                    cmbDevices.SelectedIndex = 0
                Else
                    MCDBurner.SelectDevice(CInt(getXml("BurningDevice")))
                    cmbDevices.SelectedIndex = CInt(getXml("BurningDevice"))
                    ' A stored index that is not in the list leaves no selection; the control
                    ' falls back to device 0 and the setting is reset to -1.
                    If cmbDevices.SelectedIndex = -1 Then
                        MCDBurner.SelectDevice(0)
                        editXml("BurningDevice", "-1", False)
                    End If

                End If
            End If

            If getXml("VerifyData") = "True" Then
                cbxVerifyDisk.Checked = True
            Else
                cbxVerifyDisk.Checked = False
            End If


            ' Sized to the row count; in folder/file mode the entries stay Nothing.
            ReDim arrPath(dtTable.Rows.Count - 1)

            For i As Int16 = 0 To dtTable.Rows.Count - 1
                If blnLCFileFolder Then
                    ' Folder rows are measured on disk recursively with GetFolderSize; other rows
                    ' with FileLen.
                    If dtTable.Rows(i)("Tag") = "b" Then
                        SelectedSize += GetFolderSize(dtTable.Rows(i)("Path"))

                    Else
                        SelectedSize += FileLen(dtTable.Rows(i)("Path"))
                    End If
                Else
                    ' The two characters after the last backslash decide. "FD" or "DR" rows are
                    ' sized from the database using the next ten characters as the folder id, for
                    ' example "...\FD12345678" gives "FD12345678". Fewer than ten remaining
                    ' characters throws, and the outer Catch ends the loop. Other rows use their
                    ' Size column.
                    If dtTable.Rows(i)("Path").Substring(dtTable.Rows(i)("Path").LastIndexOf("\") + 1, 2) = "FD" Or dtTable.Rows(i)("Path").Substring(dtTable.Rows(i)("Path").LastIndexOf("\") + 1, 2) = "DR" Then
                        ' FolderSize only adds to totalSize, so it is zeroed around each call to
                        ' keep one folder's total from leaking into the next.
                        totalSize = 0
                        FolderSize(dtTable.Rows(i)("Path").Substring(dtTable.Rows(i)("Path").LastIndexOf("\") + 1, 10))
                        SelectedSize += totalSize
                        totalSize = 0
                    Else
                        SelectedSize += dtTable.Rows(i)("Size")
                    End If
                    arrPath(i) = (dtTable.Rows(i)("Path"))
                End If
                ' Re-armed after every row so the next FolderSize call also counts the top folder
                ' itself.
                blnFirstFolder = True
            Next

            ' MediaCheck enables cmdBurn only when writable media is ready, and diskCheck decides
            ' whether the selection fits.
            If MediaCheck() Then
                If diskCheck() Then
                    FreeSizeAvailable = True
                End If
            Else
                lblUsedSpace.Width = 0
                lblSelectedSpace.Width = 0
                lblExceedSize.Width = 0
            End If

            ' With ShowCDForm set to "false", a ready disc with room starts the burn at once.
            ' Otherwise a message is shown, or the form stays up, and polling continues.
            If getXml("ShowCDForm").ToLower = "false" And cmdBurn.Enabled Then
                If FreeSizeAvailable Then
                    cmdBurn.PerformClick()
                Else
                    XtraMessageBox.Show(Message("A61"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    tmrMediaCheck.Start()
                End If
            Else
                tmrMediaCheck.Start()
            End If
            CancelProcess = True
            blnBurningCancel = False

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs whether or not any database sizing took place.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Running total shared across FolderSize's recursion; the caller zeroes it and reads it
    ''' afterwards.
    ''' </summary>
    Dim totalSize As Long = 0
    Dim blnFirstFolder As Boolean = True
    ''' <summary>
    ''' Adds database-reported file sizes for a folder tree into totalSize and returns nothing
    ''' useful. Only the first call, with blnFirstFolder True, counts the top folder. Each subfolder
    ''' is counted in its parent's loop before the recursion, so each folder is counted once. With T
    ''' &gt; C &gt; G, T is counted in the first call, C in T's loop and G in C's loop.
    ''' </summary>
    Public Function FolderSize(ByVal folderId As String)
        Try
            MainModule.dsFile = New DataSet
            Dim FieldName As New ArrayList
            Dim TableValue As New ArrayList
            FieldName.Add("FID")
            TableValue.Add(folderId)
            MainModule.dsFile = MainModule.objDB.storeProcedureDataset("GET_SUBFOLDERS", FieldName, TableValue, "FOLDERS", Nothing, Nothing, Nothing)
            If blnFirstFolder Then
                ' Single quotes in the id are doubled because it is placed inside a quoted SQL
                ' literal.
                Dim dt As DataTable = objDB.cmdDataTable("SELECT * FROM DBO.[GET_FOLDERSIZE_FILECOUNT] ('" & Replace(folderId, "'", "''") & "')")
                blnFirstFolder = False
                totalSize += dt.Rows(0).Item("FILESIZE")
            End If
            If MainModule.dsFile.Tables("FOLDERS").Rows.Count > 0 Then
                ' Recursion reassigns MainModule.dsFile, but this loop keeps the rows collection
                ' it started with.
                For Each folderRow As DataRow In MainModule.dsFile.Tables("FOLDERS").Rows
                    Dim dt As DataTable = objDB.cmdDataTable("SELECT * FROM DBO.[GET_FOLDERSIZE_FILECOUNT] ('" & Replace(folderRow("FOLDERID").ToString, "'", "''") & "')")
                    totalSize += dt.Rows(0).Item("FILESIZE")
                    FolderSize(folderRow("FOLDERID"))
                Next
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Function

#End Region

#Region "Function and Procedures"

    ''' <summary>
    ''' Runs on burnThread. It exports database items to a local folder if needed, optionally brings
    ''' in earlier sessions, adds the content to the image, prepares and starts the burn. The write
    ''' finishes later in MCDBurner_OnWriteDone.
    ''' </summary>
    Private Sub StartCdburning()
        Try
            SetThreadSkin()
            If Not blnLCFileFolder Then
                Invoke(sp)
                strLabelMessage = "Preparing data for writing..."
                Invoke(wl)

                blnShowProgresbar = False
                strDupMsg = "Yes All"

                If Not clsFile.Export(arrPath, TmpDir + "\Docsvault\Burn\Docsvault", True) Then
                    ' The status text tells a user cancel, via blnBurningCancel, apart from an
                    ' export failure. The button becomes Close either way.
                    strLabelMessage = If(blnBurningCancel, "Burning cancelled.", "Preparing data failed.")
                    Invoke(hp)
                    Invoke(wl)
                    strButtonCaption = "&Close"
                    Invoke(cbc)
                    Exit Sub
                End If

                Invoke(hp)
            End If

            ' On a disc that already has sessions and can still be written, session 0 is imported
            ' at the root before new content is added. A failed import ends the job with a Close
            ' button.
            If MCDBurner.SessionsOnDisc > 0 And MCDBurner.Writable Then
                strLabelMessage = "Importing previous sessions..."
                Invoke(wl)

                If Not MCDBurner.ImportSession(0, "\") Then
                    XtraMessageBox.Show(Me, Message("A176"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    strButtonCaption = "&Close"

                    Invoke(cbc)
                    Exit Sub
                End If
            End If

            ' Read from the checkbox on this thread; the checkbox was made read-only before the
            ' thread started.
            MCDBurner.FinalizeDisc = cbxFinalizeDisk.Checked

            If blnLCFileFolder Then
                For i As Int16 = 0 To dtTable.Rows.Count - 1
                    ' Each folder becomes a root-level directory named from the Name column,
                    ' filled from its Path. Plain files go straight into the root.
                    If dtTable.Rows(i)("Tag") = "b" Then
                        MCDBurner.CreateDir("\", dtTable.Rows(i)("Name"))
                        MCDBurner.InsertDir("\" & dtTable.Rows(i)("Name"), dtTable.Rows(i)("Path"), "*.*", True, False)
                    Else
                        MCDBurner.InsertFile("\", dtTable.Rows(i)("Path"))
                    End If
                Next
            Else
                ' In export mode the exported tree's contents become the disc root.
                MCDBurner.InsertDir("\", TmpDir + "\Docsvault\Burn\Docsvault", "*.*", True, False)
            End If
            MCDBurner.Prepare()
            ' The progress bar maximum comes from ImageSize, so Prepare must run before it.
            Invoke(ip)

            ' Burn returning True only means writing started; the timer then polls progress until
            ' a completion event stops it.
            If MCDBurner.Burn Then
                tmrProgress = New System.Threading.Timer(AddressOf tmrProgress_Tick, Nothing, 0, 500)

                strLabelMessage = "Burning at " + cmbSpeed.Text + " ..."
                Invoke(wl)
            Else
                strLabelMessage = "Burning Failed. " + MCDBurner.ErrorString
                Invoke(wl)
            End If

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            ' An aborted worker thread closes the form instead of showing the error.
            If TypeOf ex Is System.Threading.ThreadAbortException Then
                Me.Close()
                Exit Sub
            End If
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The speed list is cleared because SetCDSpeed returns early while it has entries; the next
    ''' media check rebuilds it for the new device.
    ''' </summary>
    Private Sub cmbDevices_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDevices.SelectedIndexChanged
        Try
            If cmbDevices.SelectedIndex > -1 Then
                MCDBurner.SelectDevice(cmbDevices.SelectedIndex)
                cmbSpeed.Properties.Items.Clear()
            End If

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the last diskCheck said the selection fits. It needs free local space for the
    ''' export copy, hides the capacity bar, stops media polling and freezes the options before the
    ''' worker thread starts.
    ''' </summary>
    Private Sub cmdBurn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBurn.Click
        Try
            If FreeSizeAvailable Then
                ' Besides checking space, chkDriveSpace sets TmpDir, which the worker thread uses.
                If chkDriveSpace() = False Then
                    XtraMessageBox.Show(Me, Message("A177"), GalbeRio.ModMain.strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    Exit Sub
                End If

                lblUsed.Visible = False
                lblSelected.Visible = False
                lblSize.Visible = False
                gbDiskSize.Visible = False
                cmdBurn.Enabled = False
                blnTimerStop = True
                tmrMediaCheck.Stop()
                tmrMediaCheck.Enabled = False
                lblMedia.Text = ""

                'Start burning
                cmbDevices.Properties.ReadOnly = True
                cmbSpeed.Properties.ReadOnly = True
                cbxFinalizeDisk.Properties.ReadOnly = True
                cbxVerifyDisk.Properties.ReadOnly = True

                burnThread = New Thread(New ThreadStart(AddressOf StartCdburning))
                burnThread.Start()
            Else
                XtraMessageBox.Show(Message("A167"))
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbSpeed by stepping the device through speeds and keeping the labels it reports, then
    ''' selects the saved CD or DVD speed, or the nearest offered one.
    ''' </summary>
    Private Sub SetCDSpeed()
        Try
            Dim i As Int16
            Dim CDSpeed As Int16
            Dim DeviceSpeed As Integer
            Dim media As Int16
            Dim blnFlag As Boolean
            Dim s As String
            Dim tempText As String

            'Return if there is no valid burner
            If cmbDevices.Properties.Items.Count < 1 Then
                Exit Sub
            End If

            'Add the supported speeds to the Speed combo box if not previously added
            If cmbSpeed.Properties.Items.Count > 0 Then
                Exit Sub
            End If

            media = MCDBurner.DiscIs

            ' DiscIs above 4 (a DVD) divides the step count by 8 when building the labels; lower
            ' values use the step count as is.
            If media > 4 Then
                CDSpeed = 8
            Else
                CDSpeed = 1
            End If

            cmbSpeed.Properties.Items.Clear()

            ' Each step asks for i * 176.46 and reads back WriteSpeed, since the device may settle
            ' on another value. Only a label different from the previous one is added, so runs of
            ' equal speeds appear once. A WriteSpeed of 1411.68 gives 8 steps, which shows as "8x
            ' (1200 KB/s)" for a CD and "1x (150 KB/s)" for a DVD.
            For i = 1 To CInt(MCDBurner.MaxWriteSpeed / 176.46)
                MCDBurner.SetDeviceSpeed((i * 176.46), (i * 176.46))
                DeviceSpeed = MCDBurner.WriteSpeed
                s = CStr(Math.Round(Math.Round(DeviceSpeed / 176.46) / CDSpeed)) + "x (" + CStr(Math.Round(Math.Round(DeviceSpeed / 176.46) / CDSpeed) * 150) + " KB/s)"

                If tempText <> s Then
                    cmbSpeed.Properties.Items.Add(s)
                    tempText = s
                End If
            Next

            ' And binds tighter than Or, so this reads: a CD with no saved CD speed, or a DVD with
            ' no saved DVD speed, selects the first entry.
            If MCDBurner.DiscIs < 5 And getXml("CDWriteSpeed") = "" Or MCDBurner.DiscIs > 4 And getXml("DVDWriteSpeed") = "" Then
                cmbSpeed.SelectedIndex = 0
            Else
                If MCDBurner.DiscIs < 5 Then
                    ' Val reads the leading number, so a saved "8x (1200 KB/s)" becomes 8. The
                    ' list items are parsed the same way below.
                    CDSpeed = CType(Val(getXml("CDWriteSpeed")), Int16)
                Else
                    CDSpeed = CType(Val(getXml("DVDWriteSpeed")), Int16)
                End If

                blnFlag = True
                If Val(cmbSpeed.Properties.Items.Item(0)) > CDSpeed Then
                    cmbSpeed.SelectedIndex = 0
                    Exit Sub
                End If
                ' Walks neighbouring entries and picks the closer one when the saved speed falls
                ' between them; a tie goes to the lower one. With 4x, 8x, 16x, a saved 10 gives 8x
                ' (6 >= 2) and a saved 14 gives 16x. Above every entry, the last one is chosen.
                For i = 0 To cmbSpeed.Properties.Items.Count - 1
                    Dim Min As Int16
                    Dim Max As Int16

                    If i <> 0 Then
                        Min = Val(cmbSpeed.Properties.Items.Item(i - 1))
                        Max = Val(cmbSpeed.Properties.Items.Item(i))

                        If Max >= CDSpeed And Min <= CDSpeed Then
                            If Max - CDSpeed >= CDSpeed - Min Then
                                cmbSpeed.SelectedIndex = i - 1
                            Else
                                cmbSpeed.SelectedIndex = i
                            End If

                            Exit Sub
                        End If
                    End If

                Next
                cmbSpeed.SelectedIndex = cmbSpeed.Properties.Items.Count - 1
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Polls the drive until burning starts, refreshing the status label, speed list and capacity
    ''' bar as media is inserted or removed.
    ''' </summary>
    Private Sub tmrMediaCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMediaCheck.Tick
        Try
            If blnTimerStop Then Exit Sub
            If MediaCheck() Then
                If diskCheck() Then
                    FreeSizeAvailable = True
                Else
                    FreeSizeAvailable = False
                End If
            Else
                lblUsedSpace.Width = 0
                lblUsed.Text = "Used:"
                lblSelected.Text = "Selected:"
                lblSelectedSpace.Width = 0
                lblExceedSize.Visible = False
                lblSize.Text = "Total Size:"
            End If

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a listed device that is a burner, is ready and holds writable media;
    ''' that case also enables cmdBurn and builds the speed list. Every other case disables cmdBurn
    ''' and clears the speeds. With no devices, nothing returns a value, so the result is False.
    ''' </summary>
    Private Function MediaCheck() As Boolean
        Try
            If cmbDevices.Properties.Items.Count = 0 Then
                lblMedia.Text = "Device not available"
                lblMedia.ForeColor = Color.Red
            End If


            ' A non-zero count converts to True.
            If cmbDevices.Properties.Items.Count Then
                If MCDBurner.DeviceIsBurner Then

                    If MCDBurner.TestUnitReady Then
                        If Not MCDBurner.Writable Then
                            cmbSpeed.Properties.Items.Clear()
                            cmbSpeed.Text = ""
                            cmdBurn.Enabled = False

                            lblMedia.Text = "Media not writable"
                            lblMedia.ForeColor = Color.Red
                            Return False
                        End If
                        cmdBurn.Enabled = True

                        lblMedia.Text = "Ready to write"
                        lblMedia.ForeColor = Color.Green
                        SetCDSpeed()
                        Return True

                    Else
                        cmbSpeed.Properties.Items.Clear()
                        cmbSpeed.Text = ""
                        cmdBurn.Enabled = False

                        lblMedia.Text = "Media not inserted"
                        lblMedia.ForeColor = Color.Red
                        Return False
                    End If

                Else
                    cmbSpeed.Properties.Items.Clear()
                    cmbSpeed.Text = ""
                    cmdBurn.Enabled = False
                    lblMedia.Text = "Device is not a burner"
                    lblMedia.ForeColor = Color.Red
                    Return False
                End If
            End If

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Draws the used and selected parts of a 400-pixel bar and returns True only if the selection
    ''' fits. It returns False while a burn thread exists or the media is not writable. Writable is
    ''' re-read before each use of the block counts, and leaving the Try returns False.
    ''' </summary>
    Private Function diskCheck() As Boolean
        Dim SelectedSizeInBlocks As Int32
        Try
            'Check if data fits on disk
            If burnThread Is Nothing Then
                If MCDBurner.Writable Then
                    If Not MCDBurner.Writable Then Exit Try
                    ' Disc sizes are in 2 KB blocks, so blocks * 2 / 1024 gives MB; 359,847 blocks
                    ' show as 703 MB.
                    lblSize.Text = "Total Size: " + CInt(MCDBurner.TotalBlocksOnDisc * 2 / 1024).ToString + " MB"
                    If Not MCDBurner.Writable Then Exit Try
                    lblUsedSpace.Width = ((MCDBurner.TotalBlocksOnDisc - MCDBurner.FreeBlocksOnDisc) / MCDBurner.TotalBlocksOnDisc) * 400

                    If Not MCDBurner.Writable Then Exit Try
                    lblUsed.Text = "Used: " + CInt(((MCDBurner.TotalBlocksOnDisc - MCDBurner.FreeBlocksOnDisc) * 2) / 1024).ToString + " MB"
                    If lblUsedSpace.Width = 400 Then
                        lblExceedSize.Visible = True
                        lblSelectedSpace.Width = 0
                        Return False
                    End If
                    ' Bytes are rounded up to whole 2048-byte blocks: 104,857,600 bytes give
                    ' 51,200 blocks, shown as 100 MB, and a bar width of about 57 px on a
                    ' 359,847-block disc.
                    SelectedSizeInBlocks = CInt((Math.Ceiling(SelectedSize / 2048)))
                    If Not MCDBurner.Writable Then Exit Try
                    lblSelectedSpace.Width = (SelectedSizeInBlocks / MCDBurner.TotalBlocksOnDisc) * 400

                    lblSelected.Left = lblUsed.Left + lblUsed.Width + 6
                    lblSelected.Text = "Selected: " + Math.Round(((SelectedSizeInBlocks * 2) / 1024), 2).ToString + " MB"

                    ' The selected part is clipped to the space left on the bar, and the exceed
                    ' marker is shown.
                    If lblUsedSpace.Width + lblSelectedSpace.Width > 400 Then
                        lblSelectedSpace.Width = 400 - lblUsedSpace.Width
                        lblExceedSize.Visible = True
                        Return False
                    End If

                    ' A tiny selection still gets a one-pixel mark.
                    If lblSelectedSpace.Width = 0 Then
                        lblSelectedSpace.Width = 1
                    End If
                    lblSelectedSpace.Left = lblUsedSpace.Left + lblUsedSpace.Width

                    lblExceedSize.Visible = False

                    Return True
                End If
            End If

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Fills the used part of the bar with solid blue; both gradient colours are the same.
    ''' </summary>
    Private Sub lblUsedSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using lington As New System.Drawing.Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Blue, Color.Blue, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
                e.Graphics.FillRectangle(lington, e.ClipRectangle)
            End Using
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the selected part with a yellow-to-azure diagonal gradient.
    ''' </summary>
    Private Sub lblSelectedSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using lington As New System.Drawing.Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Yellow, Color.Azure, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(lington, e.ClipRectangle)
            End Using
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the exceed marker with a red-to-azure diagonal gradient.
    ''' </summary>
    Private Sub lblExceedSize_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using lington As New System.Drawing.Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Red, Color.Azure, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(lington, e.ClipRectangle)
            End Using
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a tree from the bottom up so Directory.Delete, which is not recursive here, only
    ''' meets empty folders. Attributes are reset first so read-only entries can be removed. Each
    ''' level has its own Try, so a failure below is logged and the parent's delete then fails on a
    ''' non-empty folder.
    ''' </summary>
    Private Sub DeleteFolder(ByVal dirName As String)
        Try
            Dim d As New DirectoryInfo(dirName)
            Dim dirs As DirectoryInfo() = d.GetDirectories
            For i As Int16 = 0 To dirs.Length - 1
                DeleteFolder(dirs(i).FullName)
            Next
            Dim files As FileInfo() = d.GetFiles
            For i As Int16 = 0 To files.Length - 1
                files(i).Attributes = FileAttributes.Normal
                File.Delete(files(i).FullName)

            Next
            d.Attributes = FileAttributes.Normal
            Directory.Delete(dirName)
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Parses three whole strings as Short and returns the chosen bound with "x" appended. With
    ''' value 10, Max 16 and Min 8, 6 &gt; 2 returns "16x". A string that is not a plain number
    ''' throws, and the function returns Nothing.
    ''' </summary>
    Private Function Near(ByVal value As String, ByVal Max As String, ByVal Min As String) As String
        Try

            Dim MaxNumber As Int16 = CShort(Max.Substring(0, Max.Length))
            Dim MinNumber As Int16 = CShort(Min.Substring(0, Min.Length))
            Dim currentNumber As Int16 = CShort(value.Substring(0, value.Length))

            If MaxNumber - currentNumber > currentNumber - MinNumber Then
                Return CType(MaxNumber, Integer) & "x"
            Else
                Return CType(MinNumber, Integer) & "x"
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' firstFolder marks the outermost GetFolderSize call: that call zeroes totalLenght and returns
    ''' the total, while nested calls only add to it and return 0.
    ''' </summary>
    Dim totalLenght As Long
    Dim firstFolder As String
    Private Function GetFolderSize(ByVal FolderPath) As Long
        Try
            If firstFolder = "" Then
                totalLenght = 0
                firstFolder = FolderPath
            End If
            Dim mdir As New IO.DirectoryInfo(FolderPath)
            Dim mdirs As IO.DirectoryInfo()
            Dim mfil As IO.FileInfo()
            Dim i As Int16
            mdirs = mdir.GetDirectories
            mfil = mdir.GetFiles
            For i = 0 To mfil.Length - 1
                totalLenght += mfil(i).Length
            Next
            For i = 0 To mdirs.Length - 1
                GetFolderSize(mdirs(i).FullName)
            Next

            If FolderPath = firstFolder Then
                firstFolder = ""
                Return totalLenght
            End If

        Catch ex As Exception
            ' Clearing the marker after a failure lets the next top-level call start a fresh
            ' total; the failed call returns 0.
            If FolderPath = firstFolder Then firstFolder = ""
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Handles a finished write without verification: reports failure, or on success hides the
    ''' animation, ejects, stops media polling and sets the caption to "Close".
    ''' </summary>
    Private Sub AxMCDBControl1_OnWriteDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent)
        Try
            If e.failed Then
                lblMessage.Text = "Burning Failed. " + MCDBurner.ErrorString
                Exit Sub
            End If
            picCDBurning.Visible = False
            lblMessage.Text = "Files burnt successfully."

            MCDBurner.EjectMedium()
            tmrMediaCheck.Stop()
            cmdBurn.Enabled = False
            lblMedia.Text = ""
            cmdCancel.Text = "Close"
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so the value goes through editvalue and Invoke(up). While
    ''' writing it shows BlocksWritten against the ImageSize maximum; while verifying it shows
    ''' VerifyProgress. With a maximum of 50,000 and 25,000 blocks written, the ratio rounds to 0
    ''' and the bar is updated.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal state As Object)
        Try
            If MCDBurner.CtlState = CS_WRITING Then

                editvalue = MCDBurner.BlocksWritten
                If Math.Round(editvalue / CInt(pBarProgress.Properties.Maximum)) < 100 Then
                    editvalue = MCDBurner.BlocksWritten
                    Invoke(up)
                Else
                    Exit Sub
                End If
            ElseIf MCDBurner.CtlState = CS_VERIFYING Then

                editvalue = MCDBurner.VerifyProgress
                Invoke(up)
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On failure the progress timer stops and the button keeps its caption. On success the bar is
    ''' filled. With verification on, the bar restarts against the selection's block count, and the
    ''' timer keeps running to feed VerifyProgress until OnVerifyDone. Without it, the job ends here
    ''' with an eject and a Close button.
    ''' </summary>
    Private Sub MCDBurner_OnWriteDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent) Handles MCDBurner.OnWriteDone
        Try

            If e.failed Then
                lblMessage.Text = "Burning Failed. " + MCDBurner.ErrorString
                tmrProgress.Change(Timeout.Infinite, 500)
                Exit Sub
            End If
            picCDBurning.Visible = False

            pBarProgress.EditValue = pBarProgress.Properties.Maximum
            lblMessage.Text = "Burning completed successfully."
            If cbxVerifyDisk.Checked Then
                pBarProgress.EditValue = 0
                ' The verify maximum is the selection rounded up to 2048-byte blocks, for example
                ' 104,857,600 bytes gives 51,200.
                pBarProgress.Properties.Maximum = CInt((Math.Ceiling(SelectedSize / 2048)))
                MCDBurner.VerifyDisc(True, False)
                lblVerifyMessage.Text = "Verifying data..."
            Else
                tmrProgress.Change(Timeout.Infinite, 500)
                MCDBurner.EjectMedium()
                cmdBurn.Enabled = False
                lblMedia.Text = ""
                cmdCancel.Text = "&Close"
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the verify pass either way: fills the bar, stops the timer, ejects and offers Close.
    ''' Only the verify label shows whether it passed.
    ''' </summary>
    Private Sub MCDBurner_OnVerifyDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnVerifyDoneEvent) Handles MCDBurner.OnVerifyDone
        Try
            pBarProgress.EditValue = pBarProgress.Properties.Maximum
            If e.failed Then
                lblVerifyMessage.Text = "Verification failed."
                tmrProgress.Change(Timeout.Infinite, 500)
            Else
                lblVerifyMessage.Text = "Verification completed successfully."
            End If
            tmrProgress.Change(Timeout.Infinite, 500)
            MCDBurner.EjectMedium()
            lblMedia.Text = ""
            cmdCancel.Text = "&Close"
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the bar to run from 0 up to the control's VerifyDataSize.
    ''' </summary>
    Private Sub InitializeVerifyProgressbar()
        Try
            pBarProgress.Properties.Minimum = 0
            pBarProgress.Position = 0
            pBarProgress.Properties.Maximum = MCDBurner.VerifyDataSize
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Invoked from the worker thread to show the burning animation on the UI thread.
    ''' </summary>
    Private Sub dlgShowPicture()
        Try
            picCDBurning.Visible = True
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub dlgHidePicture()
        Try
            picCDBurning.Visible = False
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies strLabelMessage, set just before Invoke by the worker thread, into the status label.
    ''' </summary>
    Private Sub dlgWriteLabel()
        Try
            lblMessage.Text = strLabelMessage
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the bar visible and sizes it to the prepared image before writing starts.
    ''' </summary>
    Private Sub dlgInitializeProgressbar()
        Try
            pBarProgress.Visible = True
            pBarProgress.Properties.Maximum = MCDBurner.ImageSize()
            pBarProgress.EditValue = 0
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the editvalue last stored by tmrProgress_Tick.
    ''' </summary>
    Private Sub dlgUpdateProgressbar()
        Try
            pBarProgress.EditValue = editvalue
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies strButtonCaption from the worker thread; "&amp;Close" ends the cancel prompt in
    ''' FormClosing.
    ''' </summary>
    Private Sub dlgChangeButtonCaption()
        Try
            cmdCancel.Text = strButtonCaption
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds a drive with more free bytes than SelectedSize for the export copy and stores it in
    ''' TmpDir. The temp path's drive is tried first, for example "C:". Otherwise the first other
    ''' drive whose WMI DriveType is 3, a local disk, and that has room wins, and TmpDir becomes its
    ''' bare two-letter root. Equal free space is not enough. With no match, or on error, the result
    ''' is False.
    ''' </summary>
    Public Function chkDriveSpace() As Boolean
        Try
            Dim drvobj As Object
            Dim tempDrive As String = IO.Path.GetTempPath().Substring(0, 2)
            Dim drives As String() = IO.Directory.GetLogicalDrives()
            drvobj = New ManagementObject("win32_logicaldisk.deviceid='" + tempDrive + "'")
            drvobj.[Get]()
            If CLng(CULng(drvobj("FreeSpace")).ToString) > SelectedSize Then
                TmpDir = IO.Path.GetTempPath()
                Return True
            Else
                For i As Int32 = 0 To drives.Length - 1

                    If drives(i).Substring(0, 2) <> tempDrive Then

                        drvobj = New ManagementObject("win32_logicaldisk.deviceid='" + drives(i).Substring(0, 2) + "'")
                        drvobj.[Get]()
                        Dim drvtype As String = drvobj("DriveType").ToString()

                        If drvtype = 3 Then
                            If CLng(CULng(drvobj("FreeSpace")).ToString) > SelectedSize Then
                                TmpDir = drives(i).Substring(0, 2)
                                Return True
                            End If
                        End If


                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

#End Region

End Class
End Namespace
