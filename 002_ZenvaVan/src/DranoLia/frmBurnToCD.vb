' Burns a user's selection of files and folders to a CD or DVD through the MCDBurner control, and
' shows whether the disc has room for it. Load totals the selection's size, fills the device list
' and starts a UI timer. Each tick of that timer calls MediaCheck, SetCDSpeed and diskCheck to
' refresh the media state and the used/selected bars. cmdBurn starts a worker thread running
' StartCdburning, which may export the data to a temporary folder, queues it on the control and
' starts the burn; the worker updates the UI only by invoking parameterless delegates that read
' shared fields. A thread-pool timer polls progress until MCDBurner_OnWriteDone and
' MCDBurner_OnVerifyDone finish the job, and FormClosing confirms, aborts and removes the
' temporary folder.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Threading
Imports System.Collections
Imports FirebirdSql.Data.FirebirdClient
Imports System.Management
Imports AxMCDBXLib
Imports DevExpress.XtraEditors


Namespace DranoLia
Public Class frmBurnToCD
    Inherits DevExpress.XtraEditors.XtraForm
    'CD Burning
    Dim dtTable As DataTable
    ''' <summary>
    ''' Stays Nothing until a burn is started; diskCheck stops updating once it is set, and
    ''' FormClosing uses it to decide whether to ask for confirmation.
    ''' </summary>
    Private thread As System.Threading.Thread
    ''' <summary>
    ''' Total bytes of the selection, summed in Load; chkDriveSpace compares it with free disk
    ''' space, and diskCheck and verification turn it into 2048-byte blocks.
    ''' </summary>
    Dim SelectedSize As Long
    ''' <summary>
    ''' Result of the last diskCheck; cmdBurn_Click refuses to start while it is False.
    ''' </summary>
    Dim FreeSizeAvailable As Boolean
    ''' <summary>
    ''' True means the rows are burned directly from their paths; False means they are first
    ''' exported with clsFile.Export and the exported folder is burned.
    ''' </summary>
    Dim blnLCFileFolder As Boolean
    ''' <summary>
    ''' Values compared with MCDBurner.CtlState in FormClosing and tmrProgress_Tick.
    ''' </summary>
    Const CS_IDLE As Integer = 0
    Const CS_WRITING As Integer = 1
    Const CS_VERIFYING As Integer = 9
    Dim CancelProcess As Boolean = True
    ''' <summary>
    ''' Filled only when blnLCFileFolder is False, one Path per row, and handed to clsFile.Export.
    ''' </summary>
    Dim arrPath() As String
    ''' <summary>
    ''' Created only after Burn succeeds; Change(-1, 500) sets the due time to infinite, which stops
    ''' the callbacks.
    ''' </summary>
    Dim tmrProgress As System.Threading.Timer
    ''' <summary>
    ''' Set by the worker just before Invoke(wl), because the delegates take no arguments.
    ''' </summary>
    Dim strLabelMessage As String
    ''' <summary>
    ''' Written by the progress timer callback and read by dlgUpdateProgressbar on the UI thread.
    ''' </summary>
    Dim editvalue As Integer
    'Declare the delegates
    Dim sp As New dlg(AddressOf dlgShowPicture)
    Dim hp As New dlg(AddressOf dlgHidePicture)
    Dim wl As New dlg(AddressOf dlgWriteLabel)
    Dim ip As New dlg(AddressOf dlgInitializeProgressbar)
    Dim up As New dlg(AddressOf dlgUpdateProgressbar)
    Dim strButtonCaption As String
    Dim cbc As New dlg(AddressOf dlgChangeButtonCaption)
    ''' <summary>
    ''' Set by chkDriveSpace to either the full temp path or a bare drive such as "D:"; the export
    ''' folder and the cleanup path are built from it.
    ''' </summary>
    Dim TmpDir As String
    ''' <summary>
    ''' Set when a burn starts so tmrMediaCheck_Tick stops changing the labels and buttons.
    ''' </summary>
    Dim blnTimerStop As Boolean

    Private Delegate Sub dlg()

    ''' <summary>
    ''' In export mode the table's DefaultView is sorted on Size; the mode flag is stored before
    ''' InitializeComponent, and the size totals are computed later in Load.
    ''' </summary>
    Public Sub New(ByVal Table As DataTable, ByVal IsLCFileFolder As Boolean)
        MyBase.New()
        dtTable = Table
        If IsLCFileFolder = False Then
            dtTable.DefaultView.Sort = "Size"
        End If
        blnLCFileFolder = IsLCFileFolder
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Closing passes through three gates in order: confirm while the button still reads
    ''' "&amp;Cancel", keep the form open while the worker thread runs, and confirm and abort while
    ''' the control is busy.
    ''' </summary>
    Private Sub frmBurnToCD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not thread Is Nothing Then
                ' Once the caption has become "&Close" this question is skipped, so a finished
                ' burn closes without asking.
                If Not thread Is Nothing And cmdCancel.Text = "&Cancel" Then
                    If XtraMessageBox.Show(Me, Message("A175"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                ' The worker is still preparing data, so it is only flagged to stop and the user
                ' must close again after it exits.
                If thread.IsAlive Then
                    blnBurningCancel = True
                    e.Cancel = True
                    Exit Sub
                End If
                'Check if operation is in progress then abort
                If MCDBurner.CtlState <> CS_IDLE Then
                    If XtraMessageBox.Show(Me, Message("A142"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        lblMessage.Text = "Cancelling Burning..."
                        Application.DoEvents()
                        tmrProgress.Change(-1, 500)
                        MCDBurner.AbortOperation()
                        ' Blocks the UI thread until the control reports CS_IDLE after the abort.
                        Do While (MCDBurner.CtlState <> CS_IDLE)
                        Loop
                        ' The form stays open after an abort so the "Burning Cancelled." message
                        ' can be read; the new "&Close" caption lets the next close skip the first
                        ' question.
                        e.Cancel = True
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                    lblMessage.Text = "Burning Cancelled."
                    cmdCancel.Text = "&Close"
                End If
            End If

            ' Also reached after the abort branch above, which does not exit, so the export folder
            ' is removed there too.
            If IO.Directory.Exists(TmpDir & "\Melranex\Burn") Then
                DeleteFolder(TmpDir & "\Melranex\Burn")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the device is selected before the size totals are computed, and MediaCheck
    ''' must run before the auto-burn test, because it is what enables cmdBurn.
    ''' </summary>
    Private Sub frmBurnToCD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim al, al1 As ArrayList
        Dim dr As FbDataReader
        Dim spcomm As FbCommand
        Try
            LoadApplicationIcon(Me)
            spcomm = New FbCommand
            Me.Text = strDVTitle.Trim & " - CD/DVD Burning"
            cmdBurn.Enabled = False
            picCDBurning.Visible = False
            lblExceedSize.Visible = False
            MCDBurner.AuthorizationName = "Example Licensee Ltd"
            MCDBurner.AuthorizationKey = "YOUR_AUTHORIZATION_KEY"
            Dim i As Short
            ' Keeps the text after the first comma of each device name, so "a,b" becomes "b"; a
            ' name without a comma gets IndexOf of -1 and is kept whole.
            For i = 0 To MCDBurner.DeviceCount - 1
                cmbDevices.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
            Next
            If MCDBurner.DeviceCount > 0 Then
                ' The saved device index is -1 when none is stored; setting SelectedIndex raises
                ' cmbDevices_SelectedIndexChanged, which also selects the device.
                If getXml("BurningDevice") = -1 Then
                    MCDBurner.SelectDevice(0)
                    cmbDevices.SelectedIndex = 0
                Else
                    MCDBurner.SelectDevice(CInt(getXml("BurningDevice")))
                    cmbDevices.SelectedIndex = CInt(getXml("BurningDevice"))
                    ' A saved index that selects no item falls back to device 0 and resets the
                    ' setting to -1.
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
            ' Sized for every row even in direct mode, where the entries stay Nothing.
            ReDim arrPath(dtTable.Rows.Count - 1)
            Dim k As Short
            For k = 0 To dtTable.Rows.Count - 1
                If blnLCFileFolder = True Then
                    ' Tag "b" marks a folder, which is sized recursively; any other tag is a
                    ' single file, measured with FileLen.
                    If dtTable.Rows(k).Item("Tag") = "b" Then
                        SelectedSize += GetFolderSize(dtTable.Rows(k).Item("Path"))
                    Else
                        SelectedSize += FileLen(dtTable.Rows(k).Item("Path"))
                    End If
                Else
                    ' Entries whose name, after the last backslash, begins with "FD" or "DR" are
                    ' sized by the FOLDERSIZE procedure. If fewer than ten characters follow the
                    ' backslash, Substring throws and the Catch stops Load.
                    If dtTable.Rows(k).Item("Path").Substring(dtTable.Rows(k).Item("Path").LastIndexOf("\") + 1, 2) = "FD" Or _
                        dtTable.Rows(k).Item("Path").Substring(dtTable.Rows(k).Item("Path").LastIndexOf("\") + 1, 2) = "DR" Then
                        ' Parameter names in al are matched by position to the values in al1: the
                        ' ten-character id, then 0.0, 1 and 1.
                        al = New ArrayList
                        al1 = New ArrayList
                        al.Add("flid")
                        al.Add("size4")
                        al.Add("fdnt")
                        al.Add("flnt")
                        al1.Add(dtTable.Rows(k).Item("Path").Substring(dtTable.Rows(k).Item("Path").LastIndexOf("\") + 1, 10))
                        al1.Add(0.0)
                        al1.Add(1)
                        al1.Add(1)
                        dr = objDB.storeProcedureReader("FOLDERSIZE", al, al1)
                        dr.Read()
                        ' The size2 result is written back to the row and added to the total.
                        dtTable.Rows(k).Item("size") = dr.Item("size2")
                        SelectedSize += dr.Item("size2")
                        dr.Close()
                    Else
                        SelectedSize += dtTable.Rows(k).Item("Size")
                    End If
                    arrPath(k) = dtTable.Rows(k).Item("Path")
                End If
            Next

            ' If there is no usable medium, the bars are collapsed and FreeSizeAvailable keeps its
            ' default of False.
            If MediaCheck() = True Then
                If diskCheck() = True Then
                    FreeSizeAvailable = True
                End If
            Else
                lblUsedSpace.Width = 0
                lblSelectedSpace.Width = 0
                lblExceedSize.Width = 0
            End If
            ' With the setting "ShowCDForm" false and media ready, the burn starts at once through
            ' cmdBurn; otherwise the form keeps polling the media.
            If getXml("ShowCDForm").ToLower = "false" And cmdBurn.Enabled = True Then
                If FreeSizeAvailable = True Then
                    cmdBurn.PerformClick()
                Else
                    XtraMessageBox.Show(Message("A61"))
                    tmrMediaCheck.Start()
                End If
            Else
                tmrMediaCheck.Start()
            End If
            CancelProcess = True
            blnBurningCancel = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on success and on error alike.
            objDB.fbCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by cmdBurn_Click; each status change is set in a shared
    ''' field and pushed through Invoke.
    ''' </summary>
    Private Sub StartCdburning()
        Try
            Dim i As Short
            'Check if Burning process has to be started or it is in process
            If blnLCFileFolder = False Then
                Me.Invoke(sp)
                strLabelMessage = "Preparing data for writing..."
                Me.Invoke(wl)
                blnShowProgresbar = False
                strDupMsg = "Yes All"
                ' A False result ends the run; without the cancel flag it is shown as a failure.
                If clsFile.Export(arrPath, TmpDir & "\Melranex\Burn\Melranex", True) = False Then
                    Me.Invoke(hp)
                    If blnBurningCancel = True Then
                        strLabelMessage = "Burning cancelled."
                    Else
                        strLabelMessage = "Preparing data for writing failed."
                    End If
                    Me.Invoke(wl)
                    strButtonCaption = "&Close"
                    Me.Invoke(cbc)
                    Exit Sub
                End If
                Me.Invoke(hp)
            End If
            ' If a writable disc already holds sessions, the first one is imported at the root so
            ' the new data is added to it; a return of 0 ends the run with a message.
            If MCDBurner.SessionsOnDisc > 0 And MCDBurner.Writable = True Then
                strLabelMessage = "Importing previous sessions..."
                Me.Invoke(wl)
                If MCDBurner.ImportSession(0, "\") = 0 Then
                    XtraMessageBox.Show(Message("A176"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    strButtonCaption = "&Close"
                    Me.Invoke(cbc)
                    Exit Sub
                End If
            End If

            MCDBurner.FinalizeDisc = cbxFinalizeDisk.Checked

            'Add folders and files to be archived
            If blnLCFileFolder = True Then
                ' Direct mode: each folder gets a root directory named from its Name column, with
                ' its contents inserted below it using the "*.*" mask; each file is inserted at
                ' the root.
                For i = 0 To dtTable.Rows.Count - 1
                    If dtTable.Rows(i).Item("Tag") = "b" Then
                        MCDBurner.CreateDir("\", dtTable.Rows(i).Item("Name"))
                        MCDBurner.InsertDir("\" & dtTable.Rows(i).Item("Name"), dtTable.Rows(i).Item("Path"), "*.*", 1, 0)
                    Else
                        MCDBurner.InsertFile("\", dtTable.Rows(i).Item("Path"))
                    End If
                Next
            Else
                ' Export mode burns the whole exported folder at the disc root.
                MCDBurner.InsertDir("\", TmpDir & "\Melranex\Burn\Melranex", "*.*", 1, 0)
            End If

            'Prepaare for burning
            MCDBurner.Prepare()
            ' The bar's maximum is taken from ImageSize after Prepare, so later BlocksWritten
            ' values fill it in step.
            Me.Invoke(ip)
            ' On True, the timer below reports progress and completion is handled in
            ' MCDBurner_OnWriteDone; on False only the control's error text is shown.
            If MCDBurner.Burn() = True Then
                'Start timer to show progress
                tmrProgress = New System.Threading.Timer(AddressOf Me.tmrProgress_Tick, Nothing, 0, 500)
                strLabelMessage = "Burning at " & cmbSpeed.Text & " ..."
                Me.Invoke(wl)
            Else
                strLabelMessage = "Burning Failed. " & MCDBurner.ErrorString
                Me.Invoke(wl)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' If the worker thread is aborted, the form is closed instead of showing the error.
            If TypeOf ex Is ThreadAbortException Then
                Me.Close()
                Exit Sub
            Else
                If Show_Error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End If
        End Try
    End Sub

    Private Sub cmbDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDevices.SelectedIndexChanged
        Try
            If cmbDevices.SelectedIndex > -1 Then
                ' Clearing the speed list is what lets SetCDSpeed rebuild it, since SetCDSpeed
                ' returns early while the list has items.
                MCDBurner.SelectDevice(cmbDevices.SelectedIndex)
                cmbSpeed.Properties.Items.Clear()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdBurn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBurn.Click
        Try
            If FreeSizeAvailable = True Then
                ' VB's And does not short-circuit, so chkDriveSpace runs in both modes and always
                ' sets TmpDir, which FormClosing later uses; only export mode is stopped when no
                ' drive has room.
                If chkDriveSpace() = False And blnLCFileFolder = False Then
                    XtraMessageBox.Show(Me, Message("A177"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                lblUsed.Visible = False
                lblSelected.Visible = False
                lblSize.Visible = False
                gbDiskSize.Visible = False
                cmdBurn.Enabled = False
                ' Stops media polling and locks the options so they cannot change during the burn.
                blnTimerStop = True
                tmrMediaCheck.Stop()
                tmrMediaCheck.Enabled = False
                lblMedia.Text = ""
                cmbDevices.Properties.ReadOnly = True
                cmbSpeed.Properties.ReadOnly = True
                cbxFinalizeDisk.Properties.ReadOnly = True
                cbxVerifyDisk.Properties.ReadOnly = True
                thread = New System.Threading.Thread(AddressOf StartCdburning)
                thread.Start()
            Else
                XtraMessageBox.Show(Message("A167"))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Goes through frmBurnToCD_FormClosing, so its confirmations and abort logic apply.
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the speed list once per device or medium from the rates the drive accepts, then
    ''' preselects the saved speed or the one closest to it.
    ''' </summary>
    Private Sub SetCDSpeed()
        Try
            If cmbDevices.Properties.Items.Count < 1 Then
                Exit Sub
            End If
            If cmbSpeed.Properties.Items.Count > 0 Then
                Exit Sub
            End If
            Dim i, coeff As Short
            Dim iThisSpeed As Integer
            Dim iDiscS As Short = MCDBurner.DiscIs()
            ' Set a coeff
            ' 1 for musics and 8 for datas
            Dim strSpeed, strOldSpeed As String
            ' DiscIs results above 4 are divided by 8, the rest by 1.
            If iDiscS > 4 Then
                coeff = 8
            Else
                coeff = 1
            End If
            cmbSpeed.Properties.Items.Clear()
            ' One step per multiple of 176.46 up to the maximum; a MaxWriteSpeed of 7058 gives
            ' round(40.0) = 40 steps.
            For i = 1 To Math.Round(MCDBurner.MaxWriteSpeed() / 176.46)
                ' Asks for each step's rate and reads back the one the drive accepts. With coeff
                ' 1, a read-back of 1765 gives round(10.002) = 10 and the label "10x (1500 KB/s)";
                ' with coeff 8, 7058 gives 40/8 and "5x (750 KB/s)".
                MCDBurner.SetDeviceSpeed(Math.Round(i * 176.46), Math.Round(i * 176.46))
                iThisSpeed = MCDBurner.WriteSpeed
                strSpeed = Math.Round(Math.Round(iThisSpeed / 176.46) / coeff) & "x" & " (" & Math.Round(Math.Round(iThisSpeed / 176.46) / coeff) * 150 & " KB/s)"
                ' Only repeats of the item just added are dropped, as happens when the drive snaps
                ' several requests to the same rate.
                If strOldSpeed <> strSpeed Then
                    cmbSpeed.Properties.Items.Add(strSpeed)
                    strOldSpeed = strSpeed
                End If
            Next
            ' And binds tighter than Or, so this reads as (CD and no saved CD speed) or (DVD and
            ' no saved DVD speed). The CD/DVD split here is at 5, as for coeff above.
            If MCDBurner.DiscIs() < 5 And getXml("CDWriteSpeed") = "" Or MCDBurner.DiscIs() > 4 And getXml("DVDWriteSpeed") = "" Then
                cmbSpeed.SelectedIndex = 0
                Exit Sub
            End If
            Dim iSpeed As Short
            Dim low, high As Short
            If MCDBurner.DiscIs() < 5 Then
                ' Val reads the leading number of the saved text, so "16x (2400 KB/s)" gives 16;
                ' the list items are read the same way below.
                iSpeed = Val(getXml("CDWriteSpeed"))
            Else
                iSpeed = Val(getXml("DVDWriteSpeed"))
            End If

            Dim blnIsMatch As Boolean
            blnIsMatch = True
            ' Picks the item nearest the saved speed, with ties going to the lower one. For items
            ' 4, 8, 16 and 24: a saved 12 picks 8 (4 >= 4), and a saved 22 picks 24 (2 < 6).
            If Val(cmbSpeed.Properties.Items(0)) <= iSpeed Then
                For i = 0 To cmbSpeed.Properties.Items.Count - 1
                    If i <> 0 Then
                        low = Val(cmbSpeed.Properties.Items.Item(i - 1))
                        high = Val(cmbSpeed.Properties.Items.Item(i))
                        If high >= iSpeed And low <= iSpeed Then
                            'set low or high according to value
                            If (high - iSpeed) >= (iSpeed - low) Then
                                cmbSpeed.SelectedIndex = i - 1
                                Exit Sub
                            Else
                                cmbSpeed.SelectedIndex = i
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            Else
                cmbSpeed.SelectedIndex = 0
                Exit Sub
            End If
            ' Reached when the saved speed is above every item, so the fastest entry is chosen.
            cmbSpeed.SelectedIndex = cmbSpeed.Properties.Items.Count - 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread; it refreshes the medium state and the size bars until a burn sets
    ''' blnTimerStop.
    ''' </summary>
    Private Sub tmrMediaCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMediaCheck.Tick
        Try
            If blnTimerStop = True Then
                Exit Sub
            End If
            If MediaCheck() = True Then
                If diskCheck() = True Then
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
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True and calls SetCDSpeed only when the device is a burner, a unit is ready and the
    ''' media is writable; each failure path clears the speeds and disables cmdBurn. With no
    ''' devices, or on an exception, it returns the default False.
    ''' </summary>
    Private Function MediaCheck() As Boolean
        Try
            If cmbDevices.Properties.Items.Count = 0 Then
                lblMedia.Text = "Device not available"
                lblMedia.ForeColor = Color.Red
            End If
            If cmbDevices.Properties.Items.Count = 0 Then
                Exit Function
            End If
            If MCDBurner.DeviceIsBurner() = True Then
                If MCDBurner.TestUnitReady = True Then
                    If Not MCDBurner.Writable = True Then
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
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns False by default once the worker exists or when the disc is not writable, so
    ''' tmrMediaCheck_Tick then clears FreeSizeAvailable.
    ''' </summary>
    Private Function diskCheck() As Boolean
        Try
            Dim CDotal As Integer
            If thread Is Nothing Then
                If MCDBurner.Writable() Then
                    ' Blocks count as 2 KB each, so 359844 blocks show as CInt(702.8) = 703 MB;
                    ' the bars map a full disc to 400 pixels.
                    lblSize.Text = "Total Size: " & CInt((MCDBurner.TotalBlocksOnDisc() * 2) / 1024).ToString & " MB"
                    ' With 179922 of 359844 blocks free, the used bar is 200 pixels wide.
                    lblUsedSpace.Width = Math.Round(((MCDBurner.TotalBlocksOnDisc - MCDBurner.FreeBlocksOnDisc) / MCDBurner.TotalBlocksOnDisc) * 400)
                    lblUsed.Text = "Used: " & CInt(((MCDBurner.TotalBlocksOnDisc - MCDBurner.FreeBlocksOnDisc) * 2) / 1024).ToString & " MB"
                    ' A full bar means nothing more fits, so the selection is hidden and the red
                    ' marker shown.
                    If lblUsedSpace.Width = 400 Then
                        lblExceedSize.Visible = True
                        lblSelectedSpace.Width = 0
                        Return False
                    Else
                        ' Bytes are rounded up to whole blocks: 100,000,000 bytes gives 48829
                        ' blocks, about 54 pixels on a 359844-block disc, shown as 95.37 MB.
                        CDotal = CInt(Math.Ceiling(SelectedSize / 2048))
                        lblSelectedSpace.Width = (CDotal / MCDBurner.TotalBlocksOnDisc()) * 400
                        lblSelected.Left = lblUsed.Left + lblUsed.Width + 6
                        lblSelected.Text = "Selected: " & Math.Round(CDotal * 2 / 1024, 2).ToString & " MB"
                        ' When used plus selected exceeds the bar, or the selection exceeds the free
                        ' blocks, the selection is clipped to the remaining width and the red marker is shown.
                        If lblUsedSpace.Width + lblSelectedSpace.Width > 400 Or CDotal > MCDBurner.FreeBlocksOnDisc Then
                            lblSelectedSpace.Width = 400 - lblUsedSpace.Width
                            lblExceedSize.Visible = True
                            Return False
                        Else
                            ' Keeps a tiny selection visible as at least one pixel.
                            If lblSelectedSpace.Width = 0 Then lblSelectedSpace.Width = 1
                            lblSelectedSpace.Left = lblUsedSpace.Left + lblUsedSpace.Width
                            lblExceedSize.Visible = False
                            Return True
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    Private Sub lblUsedSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblUsedSpace.Paint
        Try
            ' The start and end colors are the same, so the used bar is filled solid blue.
            Using br As New Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Blue, Color.Blue, Drawing2D.LinearGradientMode.Horizontal)
                e.Graphics.FillRectangle(br, e.ClipRectangle)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lblSelectedSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblSelectedSpace.Paint
        Try
            ' Fills the selected part with a diagonal yellow-to-azure gradient over the area being
            ' painted.
            Using br As New Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Yellow, Color.Azure, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(br, e.ClipRectangle)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lblExceedSize_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblExceedSize.Paint
        Try
            Using br As New Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Red, Color.Azure, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(br, e.ClipRectangle)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes depth first: subfolders, then files, then the folder itself, setting attributes to
    ''' Normal before each delete so read-only items can be removed. A failure is logged, and the
    ''' parents above it then fail too.
    ''' </summary>
    Private Sub DeleteFolder(ByVal dirName As String)
        Try
            Dim dir As New DirectoryInfo(dirName)
            Dim subdirs() As DirectoryInfo = dir.GetDirectories
            Dim j As Short
            For j = 0 To subdirs.Length - 1
                DeleteFolder(subdirs(j).FullName)
            Next
            Dim Files() As FileInfo = dir.GetFiles()
            For j = 0 To Files.Length - 1
                Files(j).Attributes = FileAttributes.Normal
                IO.File.Delete(Files(j).FullName)
            Next
            dir.Attributes = FileAttributes.Normal
            IO.Directory.Delete(dirName)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each string is converted to Short as a whole, since Substring(0, Length) returns it
    ''' unchanged. It returns Max &amp; "x" when Max − value exceeds value − Min, otherwise Min
    ''' &amp; "x"; for 12, 16 and 4 that is "4x".
    ''' </summary>
    Private Function Near(ByVal value As String, ByVal Max As String, ByVal Min As String) As String
        Try
            Dim valueMax As Short = Max.Substring(0, Max.Length)
            Dim valueMin As Short = Min.Substring(0, Min.Length)
            Dim valueLocal As Short = value.Substring(0, value.Length)
            If valueMax - valueLocal > valueLocal - valueMin Then
                Return (valueMax & "x")
            Else
                Return (valueMin & "x")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' State shared across the recursion: totalFolderSize holds the path of the outermost call and
    ''' intFolderSize the running byte count.
    ''' </summary>
    Dim totalFolderSize As String
    Dim intFolderSize As Long
    ''' <summary>
    ''' Only the outermost call, whose path matches totalFolderSize, returns the total and clears
    ''' the marker; nested calls return the default 0, which is ignored. A nested failure is caught
    ''' inside that call, so the outer call still returns the bytes counted so far.
    ''' </summary>
    Private Function GetFolderSize(ByVal FolderPath) As Long
        Try
            Dim di As DirectoryInfo
            Dim subdirs() As DirectoryInfo
            Dim Files() As FileInfo
            Dim j As Short
            Dim i As Short
            If totalFolderSize = "" Then
                intFolderSize = 0
                totalFolderSize = FolderPath
            End If
            di = New DirectoryInfo(FolderPath)
            subdirs = di.GetDirectories
            Files = di.GetFiles
            For j = 0 To Files.Length - 1
                intFolderSize += Files(j).Length
            Next
            For i = 0 To subdirs.Length - 1
                GetFolderSize(subdirs(i).FullName)
            Next
            If FolderPath = totalFolderSize Then
                totalFolderSize = ""
                Return intFolderSize
            End If
        Catch ex As Exception
            ' Clears the marker if the outermost call fails, so the next call starts counting from
            ' zero; the function then returns 0.
            If FolderPath = totalFolderSize Then totalFolderSize = ""
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' On success it hides the animation, ejects and stops media polling; unlike
    ''' MCDBurner_OnWriteDone, it neither stops the progress timer nor starts verification.
    ''' </summary>
    Private Sub AxMCDBControl1_OnWriteDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent)
        Try
            If e.failed Then
                lblMessage.Text = "Burning Failed. " & MCDBurner.ErrorString
            Else
                picCDBurning.Visible = False
                lblMessage.Text = "Files burnt successfully."
                MCDBurner.EjectMedium()
                tmrMediaCheck.Stop()
                cmdBurn.Enabled = False
                lblMedia.Text = ""
                cmdCancel.Text = "Close"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. While writing it pushes BlocksWritten, unless its ratio to the
    ''' bar maximum rounds to 100 or more; while verifying it pushes VerifyProgress.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal state As Object)
        Try
            If MCDBurner.CtlState = CS_WRITING Then
                editvalue = MCDBurner.BlocksWritten()
                If Math.Round(editvalue / pBarProgress.Properties.Maximum) >= 100 Then
                Else
                    editvalue = MCDBurner.BlocksWritten()
                    Me.Invoke(up)
                End If
            ElseIf MCDBurner.CtlState = CS_VERIFYING Then
                editvalue = MCDBurner.VerifyProgress()
                Me.Invoke(up)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After a successful write with verification checked, the bar is reset to the selection's
    ''' block count and the progress timer keeps running, so its ticks now report verify progress.
    ''' Otherwise the timer is stopped and the disc ejected.
    ''' </summary>
    Private Sub MCDBurner_OnWriteDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent) Handles MCDBurner.OnWriteDone
        Try
            If e.failed Then
                lblMessage.Text = "Burning Failed. " & MCDBurner.ErrorString
                tmrProgress.Change(-1, 500)
            Else
                picCDBurning.Visible = False
                pBarProgress.EditValue = pBarProgress.Properties.Maximum
                lblMessage.Text = "Burning completed successfully."
                If cbxVerifyDisk.Checked = True Then
                    pBarProgress.EditValue = 0
                    ' Uses the same ceiling of bytes over 2048 as diskCheck.
                    pBarProgress.Properties.Maximum = CInt(Math.Ceiling(SelectedSize / 2048))
                    MCDBurner.VerifyDisc(True, False)
                    lblVerifyMessage.Text = "Verifying data..."
                Else
                    tmrProgress.Change(-1, 500)
                    MCDBurner.EjectMedium()
                    cmdBurn.Enabled = False
                    lblMedia.Text = ""
                    cmdCancel.Text = "&Close"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ends every run that was verified: the bar is filled, the timer stopped, the disc ejected,
    ''' and the caption set to "&amp;Close" so closing no longer asks for confirmation.
    ''' </summary>
    Private Sub MCDBurner_OnVerifyDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnVerifyDoneEvent) Handles MCDBurner.OnVerifyDone
        Try
            pBarProgress.EditValue = pBarProgress.Properties.Maximum
            If e.failed = True Then
                lblVerifyMessage.Text = "Verification failed."
                tmrProgress.Change(-1, 500)
            Else
                lblVerifyMessage.Text = "Verification completed successfully."
            End If
            tmrProgress.Change(-1, 500)
            MCDBurner.EjectMedium()
            lblMedia.Text = ""
            cmdCancel.Text = "&Close"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SetVerifyProgressBarRanges()
        Try
            pBarProgress.Properties.Minimum = 0
            pBarProgress.Position = 0
            ' Sets the bar's range from 0 to the control's VerifyDataSize.
            pBarProgress.Properties.Maximum = MCDBurner.VerifyDataSize()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This and the other dlg methods run on the UI thread through Invoke from the worker or the
    ''' progress timer.
    ''' </summary>
    Private Sub dlgShowPicture()
        Try
            picCDBurning.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dlgHidePicture()
        Try
            picCDBurning.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dlgWriteLabel()
        Try
            lblMessage.Text = strLabelMessage
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dlgInitializeProgressbar()
        Try
            pBarProgress.Visible = True
            pBarProgress.Properties.Maximum = MCDBurner.ImageSize()
            pBarProgress.EditValue = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the value the timer callback stored in editvalue.
    ''' </summary>
    Private Sub dlgUpdateProgressbar()
        Try
            pBarProgress.EditValue = editvalue
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dlgChangeButtonCaption()
        Try
            cmdCancel.Text = strButtonCaption
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks for a local drive with more free bytes than the selection (equal is not enough),
    ''' starting with the temp drive, and records where the export should go.
    ''' </summary>
    Public Function chkDriveSpace() As Boolean
        Dim drivetype As String
        Dim dSize As Object
        Dim intCount As Integer
        Dim tmpDrive As String
        Dim drLocal() As String
        Try
            ' The first two characters of the temp path give a drive id such as "C:", the key for
            ' the WMI Win32_LogicalDisk query.
            tmpDrive = IO.Path.GetTempPath.Substring(0, 2)
            drLocal = Directory.GetLogicalDrives()
            dSize = New ManagementObject("win32_logicaldisk.deviceid='" & tmpDrive & "'")
            dSize.Get()
            ' FreeSpace comes back as an unsigned 64-bit value and is converted to Long for the
            ' comparison.
            If CLng(CULng(dSize("FreeSpace")).ToString()) > SelectedSize Then
                ' On the temp drive the whole temp path is kept; on another drive only its letter
                ' is stored.
                TmpDir = IO.Path.GetTempPath
                Return True
            Else
                For intCount = 0 To drLocal.Length - 1
                    If Not drLocal(intCount).Substring(0, 2) = tmpDrive Then
                        dSize = New ManagementObject("win32_logicaldisk.deviceid='" & drLocal(intCount).Substring(0, 2) & "'")
                        dSize.Get()
                        drivetype = dSize("DriveType").ToString()
                        ' Only drives whose WMI DriveType is 3, local disks, are considered; the
                        ' first one with room wins.
                        If drivetype = 3 Then
                            If CLng(CULng(dSize("FreeSpace")).ToString()) > SelectedSize Then
                                TmpDir = drLocal(intCount).Substring(0, 2)
                                Return True
                            End If
                        End If
                    End If
                Next
                ' No drive has room. On an exception the function also returns False and TmpDir is
                ' left unchanged.
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
End Class
End Namespace
