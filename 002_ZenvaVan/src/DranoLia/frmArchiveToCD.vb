' Copies the documents folder into a temporary export folder, using the real folder and file names
' from the database, and burns it to CD or DVD through the MCDBurner control. When the documents
' exceed the free space on the disc, the copy is split into Disk1, Disk2… subfolders, and each one
' goes on its own disc. Load reads the registry settings, fills the device list and starts media
' polling. cmdBurn_Click checks temp space and disc capacity, then starts BurnMedia on a worker
' thread, which exports once and burns the next DiskN folder. The write and verify events then
' call AfterCheck, which either asks for another disc and starts a new BurnMedia thread or deletes
' the export folder.
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Management
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DranoLia
Namespace DranoLia
Public Class frmArchiveToCD
    Inherits DevExpress.XtraEditors.XtraForm

    Private dtTable As DataTable
    Private SelectedSize As Long
    Private thread As System.Threading.Thread
    Dim FreeSizeAvailable As Boolean
    Private tmpPath As String
    Private splitName As String = "Disk"
    ''' <summary>
    ''' Number of DiskN folders ExportDocs has created so far. It starts at 1 because the root
    ''' export always writes into Disk1, and it is compared with splitsBurnedOnDisk to know whether
    ''' another disc is needed.
    ''' </summary>
    Private splits As Byte = 1
    ''' <summary>
    ''' Count of DiskN folders already given to the burner, so BurnMedia always burns folder
    ''' Disk(splitsBurnedOnDisk + 1) next.
    ''' </summary>
    Private splitsBurnedOnDisk As Byte
    ''' <summary>
    ''' Running byte total of the files copied into the current DiskN folder; ExportDocs resets it
    ''' to 0 each time it opens a new split folder.
    ''' </summary>
    Private filesize As Long
    ''' <summary>
    ''' Byte budget for one DiskN folder: free blocks on the disc times 2048, minus a 5 MB reserve,
    ''' set in cmdBurn_Click before the export runs.
    ''' </summary>
    Private splitSize As Long
    Private blnSplit As Boolean
    Private dtFolder As DataTable
    Private dtContainer As DataTable
    ''' <summary>
    ''' True while rbtnExportType refills the device list, so that cmbDevices_SelectedIndexChanged
    ''' does not select devices for the transient index changes.
    ''' </summary>
    Private blnMediaChanged As Boolean
    ''' <summary>
    ''' Root of the export folder chosen by chkDriveSpace: either the system temp path or a bare
    ''' drive such as "D:".
    ''' </summary>
    Private TmpDir As String
    ''' <summary>
    ''' Set by ExportDocs when a single file is larger than splitSize; MakeData then reports failure
    ''' and FormClosing deletes the partial export.
    ''' </summary>
    Private blnCancel As Boolean
    ''' <summary>
    ''' Values of MCDBurner.CtlState that this form tests: idle, writing and verifying.
    ''' </summary>
    Private Const CS_IDLE = 0
    Private Const CS_WRITING = 1
    Private Const CS_VERIFYING = 9
    Private strBurningDevice As String
    Private strFinalizeDisk As String
    Private strCDWriteSpeed As String
    Private strDVDWriteSpeed As String
    ''' <summary>
    ''' Thread-pool timer created by MakeData that polls burn progress every 500 ms; Change(-1, 500)
    ''' passes an infinite due time, which stops further ticks.
    ''' </summary>
    Private tmrProgress As System.Threading.Timer
    Private strLabelMessage As String
    Private strButtonCaption As String

    ''' <summary>
    ''' Parameterless delegates invoked with Me.Invoke from the worker and timer threads, so that
    ''' control updates run on the UI thread; values travel through strLabelMessage and editvalue.
    ''' </summary>
    Private wl As New dlg(AddressOf dlgWriteLabel)
    Private cbc As New dlg(AddressOf dlgChangeButtonCaption)
    Private hp As New dlg(AddressOf dlgHidePicture)
    Private ip As New dlg(AddressOf dlgInitializeProgressbar)
    Private editvalue As Integer
    Private up As New dlg(AddressOf dlgUpdateProgressbar)

    Private Sub frmArchiveToCD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' After an oversized-file cancel, the form closes without asking, once the partial
            ' export folder has been removed.
            If blnCancel Then
                picCDBurning.Visible = False
                lblMessage.Text = "Export aborted due to larger file size."
                If IO.Directory.Exists(TmpDir & "\Melranex\Export") Then Call DeleteFolder(TmpDir & "\Melranex\Export")
                Exit Sub
            End If
            ' Once a burn has started and the button still reads &Cancel, closing needs a Yes;
            ' answering No cancels the close.
            If thread IsNot Nothing And cmdCancel.Text = "&Cancel" Then
                If XtraMessageBox.Show(Me, Message("AR2"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If thread IsNot Nothing Then
                If tmrProgress IsNot Nothing Then tmrProgress.Change(-1, 500)
                ' While the worker is still exporting or starting the burn it is aborted;
                ' BurnMedia catches the ThreadAbortException and updates the label. The form stays
                ' open, so a second close is needed.
                If thread.ThreadState = Threading.ThreadState.Running Then
                    thread.Abort()
                    e.Cancel = True
                    Exit Sub
                ElseIf MCDBurner.CtlState <> CS_IDLE Then
                    lblMessage.Text = "Aborting export..."
                    cmdCancel.Enabled = False
                    MCDBurner.AbortOperation()
                    System.Windows.Forms.Application.DoEvents()
                    tmrProgress.Change(-1, 500)
                    Do
                    Loop Until MCDBurner.CtlState = CS_IDLE
                    lblMessage.Text = "Export aborted by user."
                    cmdCancel.Enabled = True
                    e.Cancel = True
                End If
                ' Reached when the worker has ended; the temporary export copy is deleted before
                ' the form goes.
                picCDBurning.Visible = False
                If IO.Directory.Exists(TmpDir & "\Melranex\Export") Then Call DeleteFolder(TmpDir & "\Melranex\Export")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmArchiveToCD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Must run first, because the device index and finalize flag it reads are used just
            ' below.
            GetExportSettings()
            Me.Text = strDVTitle.Trim + " - Export"
            cmdBurn.Enabled = False
            picCDBurning.Visible = False
            MCDBurner.AuthorizationName = "Example Software, Inc"
            MCDBurner.AuthorizationKey = "YOUR_AUTHORIZATION_KEY"
            ' Device names are shown from the character after the first comma; with no comma,
            ' IndexOf gives -1 and the whole name is kept.
            For i As Short = 0 To MCDBurner.DeviceCount - 1
                cmbDevices.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
            Next
            If MCDBurner.DeviceCount > 0 Then
                ' The registry string is compared numerically; -1 means no saved device, so the
                ' first one is used.
                If strBurningDevice = -1 Then
                    MCDBurner.SelectDevice(0)
                    cmbDevices.SelectedIndex = 0
                Else
                    MCDBurner.SelectDevice(CInt(strBurningDevice))
                    cmbDevices.SelectedIndex = CInt(strBurningDevice)
                    ' When the saved index selects no entry in the list, the control still gets
                    ' device 0.
                    If cmbDevices.SelectedIndex = -1 Then MCDBurner.SelectDevice(0)
                End If
            End If
            If strFinalizeDisk.ToLower = "true" Then
                cbxFinalizeDisk.Checked = True
            Else
                cbxFinalizeDisk.Checked = False
            End If
            ' One check now, then tmrMediaCheck repeats it until a burn starts.
            MediaCheck()
            tmrMediaCheck.Start()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the selected device is a burner holding a ready, writable disc of the
    ''' kind chosen in rbtnExportType; only then is Burn enabled and the speed list filled. Every
    ''' other path shows a red reason and returns False, including when there are no devices or an
    ''' exception is caught.
    ''' </summary>
    Private Function MediaCheck() As Boolean
        Try

            If cmbDevices.Properties.Items.Count = 0 Then
                lblMedia.Text = "Device not available"
                lblMedia.ForeColor = Color.Red
            End If
            If cmbDevices.Properties.Items.Count = 0 Then Exit Function
            'Device with the burner capability, not an empty drive
            If MCDBurner.DeviceIsBurner Then
                ' A drive that does not report ready is treated as having no media.
                If MCDBurner.TestUnitReady Then
                    If Not MCDBurner.Writable Then
                        cmbSpeed.Properties.Items.Clear()
                        cmbSpeed.Text = ""
                        cmdBurn.Enabled = False
                        lblMedia.Text = "Media not writable"
                        lblMedia.ForeColor = Color.Red
                        Return False
                    End If
                    ' Index 0 of rbtnExportType is CD export, which accepts DiscIs up to 4; DVD
                    ' export needs DiscIs above 4.
                    If rbtnExportType.SelectedIndex = 0 Then
                        If MCDBurner.DiscIs <= 4 Then
                            'Disk is CDR-like, specifically CD-ROM, CD-R and CD-RW
                        Else
                            lblMedia.Text = "Media is not CD"
                            lblMedia.ForeColor = Color.Red
                            Return False
                        End If
                    Else
                        If MCDBurner.DiscIs <= 4 Then
                            Me.lblMedia.Text = "Media is not DVD"
                            Me.lblMedia.ForeColor = Color.Red
                            Return False
                        End If
                    End If
                    cmdBurn.Enabled = True
                    lblMedia.Text = "Ready to write"
                    lblMedia.ForeColor = Color.Green
                    ' SetCDSpeed fills the list only when it is empty; the failure branches above
                    ' clear it, so a newly inserted disc gets a fresh probe.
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
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    Private Sub SetCDSpeed()
        Try
            Dim intTmpSpeed As Short
            Dim blnFlag As Boolean
            Dim intBefore As Short
            Dim intAfter As Short
            Dim intCurrentSpeed As Short
            Dim intDivisor As Short
            Dim dblTotalSeeds As Double
            Dim strSpeed As String
            Dim strTmpSpeed As String
            Dim I As Short
            Dim intTmpCDSpeed As Short
            ' Skips when there are no devices, or the list is already filled for the current disc,
            ' so the drive is probed only once per cleared list.
            If cmbDevices.Properties.Items.Count < 1 Then Exit Sub
            If cmbSpeed.Properties.Items.Count > 0 Then Exit Sub
            ' Holds the disc kind from DiscIs, not a speed; it only decides the divisor.
            intCurrentSpeed = MCDBurner.DiscIs
            If intCurrentSpeed > 4 Then
                'Burn as a DVD
                intDivisor = 8
            Else
                'Burn as a multispeed CD
                intDivisor = 1
            End If
            cmbSpeed.Properties.Items.Clear()
            ' Worked example: MaxWriteSpeed 8468 gives 48 steps. Each step requests a speed and
            ' reads back what the drive accepted, so entries repeat. A read-back of 2823 becomes
            ' "16x (2400 KB/s)" for a CD and "2x (300 KB/s)" when DiscIs is above 4 (divisor 8).
            dblTotalSeeds = Math.Round(MCDBurner.MaxWriteSpeed / 176.46)
            For I = 1 To CShort(dblTotalSeeds)
                MCDBurner.SetDeviceSpeed(Math.Round(I * 176.46), Math.Round(I * 176.46))
                intTmpSpeed = MCDBurner.WriteSpeed
                ' The speed read back is turned into steps of 176.46, then divided by the divisor
                ' to get the x number; each x is labelled as 150 KB/s.
                strSpeed = Math.Round(Math.Round(intTmpSpeed / 176.46) / intDivisor) & "x (" & Math.Round(Math.Round(intTmpSpeed / 176.46) / intDivisor) * 150 & " KB/s)"
                ' strTmpSpeed starts as Nothing, which VB compares equal to "", so the first
                ' probed speed is always added.
                If strTmpSpeed <> strSpeed Then
                    cmbSpeed.Properties.Items.Add(strSpeed)
                    strTmpSpeed = strSpeed
                End If
            Next
            ' With no saved speed for this disc kind, the slowest (first) entry is chosen.
            If (MCDBurner.DiscIs < 5 And strCDWriteSpeed = "") Or (MCDBurner.DiscIs > 4 And strDVDWriteSpeed = "") Then
                cmbSpeed.SelectedIndex = 0
            Else
                If MCDBurner.DiscIs < 5 Then
                    intTmpCDSpeed = Val(strCDWriteSpeed)
                Else
                    intTmpCDSpeed = Val(strDVDWriteSpeed)
                End If
                ' The list rises with the speed, and Val reads the leading number of an entry, for
                ' example 16 from "16x (2400 KB/s)". Picks the first entry whose speed is not below
                ' the saved one. If an earlier entry exists, the nearer of the two neighbours wins
                ' (the slower one on a tie); if none matches, the last (fastest) entry is used.
                blnFlag = True
                For I = 0 To cmbSpeed.Properties.Items.Count - 1
                    If Val(cmbSpeed.Properties.Items(I)) >= intTmpCDSpeed Then
                        If blnFlag = True Then
                            cmbSpeed.SelectedIndex = I
                        Else
                            intBefore = Val(cmbSpeed.Properties.Items(I - 1))
                            intAfter = Val(cmbSpeed.Properties.Items(I))
                            If (intAfter - intTmpCDSpeed) < (intTmpCDSpeed - intBefore) Then
                                cmbSpeed.SelectedIndex = I
                            Else
                                cmbSpeed.SelectedIndex = I - 1
                            End If
                        End If
                        Exit Sub
                    End If
                    blnFlag = False
                Next
                cmbSpeed.SelectedIndex = cmbSpeed.Properties.Items.Count - 1
            End If
            Exit Sub
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub cmdBurn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBurn.Click
        Try

            ' Also sets TmpDir, which the export needs, so it must succeed before anything else.
            If Not chkDriveSpace() Then
                XtraMessageBox.Show(Me, Message("AR6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Example: 300,000 free blocks is 614,400,000 bytes, less 5,242,880 leaves 609,157,120
            ' bytes. A larger document folder can be split across discs only when this disc has no
            ' earlier sessions.
            If GetFolderSize(strDocsLocation) > (MCDBurner.FreeBlocksOnDisc * 2048) - 5242880 Then
                'Blocksize is always 2048 bytes - each block is 2KB. First calculate total blocks on Media and calculate Media size(each block - 2KB on the Media)
                'do not count building blocks of 5 MB(5242880 bytes)
                If MCDBurner.TotalBlocksOnDisc <> MCDBurner.FreeBlocksOnDisc And MCDBurner.SessionsOnDisc <> 0 Then
                    XtraMessageBox.Show(Message("AR7"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    splitSize = (MCDBurner.FreeBlocksOnDisc * 2048) - 5242880
                    blnSplit = True
                End If
            End If
            ' Val reads the leading number of the label, for example 16 from "16x (2400 KB/s)".
            ' The drive takes KB/s in the steps of 176.46 that SetCDSpeed probed, eight steps to
            ' each x of a DVD (DiscIs above 4), so 16x on a CD asks for 2823.
            Dim intWriteSpeed As Integer = Math.Round(Val(cmbSpeed.Text) * IIf(MCDBurner.DiscIs > 4, 8, 1) * 176.46)
            MCDBurner.SetDeviceSpeed(intWriteSpeed, intWriteSpeed)
            MCDBurner.FinalizeDisc = cbxFinalizeDisk.Checked
            ' Recomputed for every burn, so splitSize always reflects this disc even when no split
            ' is needed.
            splitSize = (MCDBurner.FreeBlocksOnDisc * 2048) - 5242880
            ' Media polling stops so it no longer queries the control during the burn;
            ' blnTimerStop also makes any tick already queued return at once.
            tmrMediaCheck.Stop()
            tmrMediaCheck.Enabled = False
            blnTimerStop = True
            cmdBurn.Enabled = False
            pnlExportProcess.BringToFront()
            picCDBurning.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType(), "hourglass.gif"))
            picCDBurning.Visible = True
            ' The export and burn start run off the UI thread; their UI updates come back through
            ' Me.Invoke.
            thread = New System.Threading.Thread(AddressOf BurnMedia)
            thread.Start()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub rbtnExportType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnExportType.SelectedIndexChanged
        Try
            Dim intIndex1 As Short
            Dim intIndex2 As Short
            Dim intDVDindex As Short
            ' Suppresses the device selection in cmbDevices_SelectedIndexChanged while both lists
            ' are cleared and refilled.
            blnMediaChanged = True
            cmbDevices.Properties.Items.Clear()
            cmbSpeed.Properties.Items.Clear()
            If rbtnExportType.SelectedIndex = 0 Then
                For intIndex1 = 0 To MCDBurner.DeviceCount - 1
                    cmbDevices.Properties.Items.Add(MCDBurner.DeviceName(intIndex1).Substring(MCDBurner.DeviceName(intIndex1).IndexOf(",") + 1))
                Next
                If MCDBurner.DeviceCount > 0 Then
                    MCDBurner.SelectDevice(0)
                    cmbDevices.SelectedIndex = 0
                End If
            Else
                ' In DVD mode only devices whose names contain "DVD" are listed, and the first of
                ' them, in control order, is selected.
                intDVDindex = -1
                For intIndex2 = 0 To MCDBurner.DeviceCount - 1
                    If InStr(MCDBurner.DeviceName(intIndex2), "DVD", CompareMethod.Text) > 0 Then
                        cmbDevices.Properties.Items.Add(MCDBurner.DeviceName(intIndex2).Substring(MCDBurner.DeviceName(intIndex2).IndexOf(",") + 1))
                        If intDVDindex = -1 Then intDVDindex = intIndex2
                    End If
                Next
                If Not intDVDindex = -1 Then
                    MCDBurner.SelectDevice(intDVDindex)
                    cmbDevices.SelectedIndex = 0
                Else
                    MCDBurner.SelectDevice(intDVDindex)
                End If
            End If
            blnMediaChanged = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Recursion shares the two Static variables. The outermost call records its path and resets
    ''' the total, every level adds its files' lengths, and only the outermost call returns the
    ''' total and clears the marker. Inner calls return 0, which is discarded. Example: a root
    ''' holding files of 10 and 20 bytes, plus a subfolder with a 5-byte file, gives 35.
    ''' </summary>
    Private Function GetFolderSize(ByVal FolderPath) As Long
        Static strChildFolderName As String
        Static lngFolderSize As Long
        Try
            If strChildFolderName = "" Then lngFolderSize = 0 : strChildFolderName = FolderPath
            Dim objFolderInfo As New System.IO.DirectoryInfo(FolderPath)
            Dim colSubFolderNames1 As System.IO.DirectoryInfo() = objFolderInfo.GetDirectories
            Dim colSubFolderNames As System.IO.FileInfo() = objFolderInfo.GetFiles
            For I As Short = 0 To colSubFolderNames.Length - 1
                lngFolderSize += colSubFolderNames(I).Length
            Next
            For I As Short = 0 To colSubFolderNames1.Length - 1
                GetFolderSize(colSubFolderNames1(I).FullName)
            Next
            If FolderPath = strChildFolderName Then strChildFolderName = "" : Return lngFolderSize
        Catch ex As Exception
            ' Clearing the marker on the outermost failure lets the next call start a new total.
            If FolderPath = strChildFolderName Then strChildFolderName = ""
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Runs on a worker thread and burns one DiskN folder per call; after a disc swap it calls
    ''' itself again on the same thread.
    ''' </summary>
    Private Sub BurnMedia()
        Try
            Dim strMediapath As String
            Dim intStatus As Short
            Dim lngMediaFree As Long
            Dim lngFolderSize As Long
            ' MakeData exports only on its first call; for later discs it returns True straight
            ' away.
            If Not MakeData() Then
                strButtonCaption = "&Close"
                Me.Invoke(cbc)
                Exit Sub
            End If
            ' Clears any file layout left in the control from the previous disc before the new one
            ' is built.
            MCDBurner.ClearAll()
            ' Existing sessions are imported so that the new session keeps the data already on the
            ' disc; the Short status is tested against False (0).
            If MCDBurner.SessionsOnDisc > 0 And MCDBurner.Writable Then
                strLabelMessage = "Importing previous sessions..."
                Me.Invoke(wl)
                intStatus = MCDBurner.ImportSession(0, "\")
                If intStatus = False Then
                    XtraMessageBox.Show(Message("AR3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    strButtonCaption = "&Close"
                    Me.Invoke(cbc)
                    Exit Sub
                End If
            End If
            ' Free bytes on the disc are compared with the size of the next DiskN folder, using
            ' the same 2048-byte blocks as cmdBurn_Click.
            lngMediaFree = MCDBurner.FreeBlocksOnDisc * 2048
            lngFolderSize = GetFolderSize(TmpDir & "\Melranex\Export\Disk" & splitsBurnedOnDisk + 1)
            If lngMediaFree >= lngFolderSize Then
                Try
                    Dim dirInfo As New IO.DirectoryInfo(TmpDir & "\Melranex\Export\Disk" & splitsBurnedOnDisk + 1)
                Catch ex As Exception
                    IO.Directory.CreateDirectory(TmpDir & "\Melranex\Export\Disk" & splitsBurnedOnDisk + 1)
                    Dim dirInfo As New IO.DirectoryInfo(TmpDir & "\Melranex\Export\Disk" & splitsBurnedOnDisk + 1)
                End Try
                ' A single-disc export goes into a root folder named Melranex; multi-disc exports
                ' use Melranex-N, with N the number of this disc.
                If splits = 1 Then
                    strMediapath = "Melranex"
                Else
                    strMediapath = "Melranex-" & (splitsBurnedOnDisk + 1).ToString
                End If
                MCDBurner.CreateDir("\", strMediapath)
                MCDBurner.InsertDir("\" & strMediapath, TmpDir & "\Melranex\Export\Disk" & splitsBurnedOnDisk + 1, "*.*", True, False)
                ' Counted before burning, so AfterCheck, which runs after the write or verify
                ' event, already sees this disc as done.
                splitsBurnedOnDisk += 1
                MCDBurner.Prepare()
                ' Prepare must come first so that ImageSize, which becomes the progress maximum,
                ' is known.
                Me.Invoke(ip)
                If MCDBurner.Burn Then
                    Dim ds As New Display(AddressOf DisplayImage)
                    Me.Invoke(ds)
                    strLabelMessage = "Burning data at " & cmbSpeed.Text & "..."
                    Me.Invoke(wl)
                Else
                    strLabelMessage = "Burning Failed."
                    Me.Invoke(wl)
                End If
            Else
                ' The disc is too small for this folder: it is ejected and another is asked for.
                ' OK loads it, waits until it is ready and retries. Cancel asks whether to give
                ' up, and No goes back round to eject again.
                Do
                    strLabelMessage = ""
                    Me.Invoke(wl)
                    MCDBurner.EjectMedium()
                    If XtraMessageBox.Show(Me, Message("BR23"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        MCDBurner.LoadMedium()
                        System.Windows.Forms.Application.DoEvents()
                        Do
                        Loop Until MCDBurner.TestUnitReady
                        BurnMedia()
                        Exit Sub
                    End If
                Loop Until XtraMessageBox.Show(Me, Message("BR27"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
                tmrProgress.Change(-1, 500)
                strLabelMessage = "Export aborted by user."
                Me.Invoke(wl)
                strButtonCaption = "&Close"
                Me.Invoke(cbc)
                Me.Invoke(hp)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Aborts from FormClosing, and the "Export Cancelled" and "Path too long" exceptions
            ' rethrown by MakeData, end the export with a message and a Close button; other errors
            ' are only logged.
            If TypeOf (ex) Is Threading.ThreadAbortException Or ex.Message = "Export Cancelled" Or ex.Message = "Path too long" Then
                If ex.Message = "Path too long" Then
                    strLabelMessage = "Archive not performed due to long file name."
                Else
                    strLabelMessage = "Archive aborted by user."
                End If
                Me.Invoke(wl)
                strButtonCaption = "&Close"
                Me.Invoke(cbc)
                Me.Invoke(hp)
            End If
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Set when a burn starts so that the media polling tick becomes a no-op.
    ''' </summary>
    Private blnTimerStop As Boolean
    Private Sub tmrMediaCheck_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMediaCheck.Tick
        Try
            If blnTimerStop Then Exit Sub
            MediaCheck()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the documents once per form instance, guarded by the Static flag, then starts the
    ''' progress timer. Exceptions are logged and rethrown to BurnMedia.
    ''' </summary>
    Private Function MakeData() As Boolean
        Static blnDataPrepared As Boolean
        Dim colContainerKey() As DataColumn
        Dim colFolderKey(1) As DataColumn
        colContainerKey = New DataColumn(1) {}
        Dim fbAdapter As FbDataAdapter
        Dim fbCommand As FbCommand
        Try
            If blnDataPrepared Then Return True
            strLabelMessage = "Preparing files for exporting..."
            Me.Invoke(wl)
            Dim strExportPath As String = TmpDir & "Melranex\Export"
            fbAdapter = New FbDataAdapter
            fbCommand = New FbCommand
            ' Primary keys make Rows.Find look up folder and file rows by the ids that the source
            ' folders and files are named after.
            dtFolder = objDB.cmdDataTable("select folderid,foldername from folderstructure")
            colFolderKey(0) = dtFolder.Columns("folderid")
            dtFolder.PrimaryKey = colFolderKey
            dtContainer = objDB.cmdDataTable("select fileid,filename from container")
            colContainerKey(0) = dtContainer.Columns("fileid")
            dtContainer.PrimaryKey = colContainerKey
            ExportDocs(strDocsPath, strExportPath)
            Me.Invoke(hp)
            ' An oversized file stopped the export; returning False makes BurnMedia switch the
            ' button and stop.
            If blnCancel Then Return False
            blnDataPrepared = True
            ' Started only after a complete export, ticking every 500 ms on a thread-pool thread.
            tmrProgress = New System.Threading.Timer(AddressOf tmrProgress_Tick, Nothing, 0, 500)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Mirrors the documents tree into DiskN folders, renaming each id-named folder and file to its
    ''' database name. The Static strDestPath is shared by the recursion: each call appends its
    ''' folder name and removes the last segment before returning. The root call resets it to
    ''' spath\Disk1.
    ''' </summary>
    Private Sub ExportDocs(ByVal dirName As String, Optional ByVal spath As String = "")
        Dim drRow As DataRow
        Static strDestPath As String = spath & "\Docs"
        Dim dirInfo As New System.IO.DirectoryInfo(dirName)
        Dim subDirs() As System.IO.DirectoryInfo
        Dim files() As System.IO.FileInfo
        Dim I As Short
        Dim strCopiedFile As String
        Dim J As Short
        Try
            ' A subfolder whose name is not a known folder id is skipped with everything under it,
            ' before strDestPath is changed, so no trimming is needed.
            If dirName <> strDocsPath Then
                drRow = dtFolder.Rows.Find(dirName.Substring(dirName.LastIndexOf("\") + 1))
                If drRow IsNot Nothing Then
                    strDestPath &= "\" & drRow("foldername")
                Else
                    Exit Sub
                End If
            Else
                strDestPath = spath & "\Disk1"
            End If
            IO.Directory.CreateDirectory(strDestPath)
            subDirs = dirInfo.GetDirectories
            files = dirInfo.GetFiles
            For I = 0 To files.Length - 1
                ' The lookup key is the part of the name before the first dot, or the whole name
                ' when it has no dot after the first character.
                If files(I).Name.IndexOf(".") > 0 Then
                    drRow = dtContainer.Rows.Find(files(I).Name.Substring(0, files(I).Name.IndexOf(".")))
                Else
                    drRow = dtContainer.Rows.Find(files(I).Name)
                End If
                If drRow IsNot Nothing Then
                    ' Destination paths over 250 characters stop the whole export with the
                    ' exception that BurnMedia reports as a long file name.
                    If (strDestPath & "\" & drRow("filename")).ToString.Length > 250 Then
                        XtraMessageBox.Show(Message("AR1"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Throw New Exception("Path too long")
                    End If
                    ' Starting at file I, copies each following file whose name contains file I's
                    ' base name; setting J to -2 before the increment makes it -1 and ends the
                    ' loop.
                    J = I
                    Do
                        If J < files.Length AndAlso InStr(files(J).Name, IO.Path.GetFileNameWithoutExtension(files(I).Name)) > 0 Then
                            If files(J).Name.IndexOf(".") > 0 Then
                                ' With the dot at position 10, the file is copied under its plain
                                ' database name. Otherwise five characters from index 11 give a
                                ' version number, for example "00003" becomes 3, and report.pdf is
                                ' written as report_V3.pdf.
                                If files(J).Name.IndexOf(".") = 10 Then
                                    IO.File.Copy(files(J).FullName, strDestPath & "\" & drRow("filename"), True)
                                    strCopiedFile = strDestPath & "\" & drRow("filename")
                                Else
                                    IO.File.Copy(files(J).FullName, strDestPath & "\" & IO.Path.GetFileNameWithoutExtension(CStr(drRow("filename"))) & "_V" & Val(files(J).Name.Substring(11, 5)) & IO.Path.GetExtension(CStr(drRow("filename"))), True)
                                    strCopiedFile = strDestPath & "\" & IO.Path.GetFileNameWithoutExtension(CStr(drRow("filename"))) & "_V" & Val(files(J).Name.Substring(11, 5)) & IO.Path.GetExtension(CStr(drRow("filename")))
                                End If
                            ElseIf files(J).Name.Length = 10 Then
                                IO.File.Copy(files(J).FullName, strDestPath & "\" & drRow("filename"), True)
                                strCopiedFile = strDestPath & "\" & drRow("filename")
                            Else
                                IO.File.Copy(files(J).FullName, strDestPath & "\" & drRow("filename") & "_V" & Val(files(J).Name.Substring(11, 5)), True)
                                strCopiedFile = strDestPath & "\" & drRow("filename") & "_V" & Val(files(J).Name.Substring(11, 5))
                            End If
                            filesize += files(J).Length
                            If filesize > splitSize Then
                                ' One file larger than a whole disc cannot be split, so the export
                                ' is cancelled with a CD or DVD message depending on the export
                                ' type.
                                If files(J).Length > splitSize Then
                                    If rbtnExportType.SelectedIndex = 0 Then
                                        XtraMessageBox.Show(Message("AR8"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        blnCancel = True
                                        Exit Sub
                                    Else
                                        XtraMessageBox.Show(Message("AR9"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        blnCancel = True
                                        Exit Sub
                                    End If
                                End If
                                IO.File.SetAttributes(strCopiedFile, IO.FileAttributes.Normal)
                                IO.File.Delete(strCopiedFile)
                                ' Replaces only the disk number inside the destination path, which
                                ' starts with TmpDir & "Melranex\Export\Disk". Going from Disk9 to
                                ' Disk10 removes one character ("9") and inserts two ("10"), so
                                ' the subfolder part after it is kept.
                                strDestPath = strDestPath.Remove((TmpDir & "Melranex\Export\Disk").Length, CStr(splits).Length)
                                splits += 1
                                strDestPath = strDestPath.Insert((TmpDir & "Melranex\Export\Disk").Length, CStr(splits))
                                IO.Directory.CreateDirectory(strDestPath)
                                filesize = 0
                                If J = I Then
                                    I -= 1
                                    J = -2
                                Else
                                    J -= 1
                                End If
                            End If
                        Else
                            J = -2
                        End If
                        J += 1
                    Loop Until J = -1
                End If
            Next
            For I = 0 To subDirs.Length - 1
                ' After a cancel deeper in the tree, the remaining folders are not visited.
                If blnCancel Then Exit Sub
                ExportDocs(subDirs(I).FullName)
            Next
            ' Leaving this folder trims its name off the shared destination path, so the parent
            ' continues in its own folder.
            strDestPath = strDestPath.Substring(0, strDestPath.LastIndexOf("\"))
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    Private Sub cmbDevices_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDevices.SelectedIndexChanged
        Try
            If cmbDevices.SelectedIndex > -1 And Not blnMediaChanged Then
                Dim intDevice As Short = cmbDevices.SelectedIndex
                ' In CD mode the list index is used directly as the device number.
                If rbtnExportType.SelectedIndex = 1 Then
                    ' The DVD list holds only the devices whose names contain "DVD", so entry N is
                    ' the (N+1)th such device, not device N.
                    Dim intDVDCount As Short = -1
                    For intDevice = 0 To MCDBurner.DeviceCount - 1
                        If InStr(MCDBurner.DeviceName(intDevice), "DVD", CompareMethod.Text) > 0 Then intDVDCount += 1
                        If intDVDCount = cmbDevices.SelectedIndex Then Exit For
                    Next
                End If
                MCDBurner.SelectDevice(intDevice)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread and writes the control's progress into editvalue, which is
    ''' passed to the bar through Me.Invoke.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal state As Object)
        Try
            If MCDBurner.CtlState = CS_WRITING Then
                editvalue = MCDBurner.BlocksWritten
                If Math.Round(editvalue / pBarProgress.Properties.Maximum) < 100 Then
                    editvalue = MCDBurner.BlocksWritten
                    Me.Invoke(up)
                End If
            ElseIf MCDBurner.CtlState = CS_VERIFYING Then
                ' During verification the control's VerifyProgress value goes into the bar
                ' unchanged.
                editvalue = MCDBurner.VerifyProgress
                Me.Invoke(up)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread via Me.Invoke and shows whatever strLabelMessage held when it was
    ''' invoked.
    ''' </summary>
    Private Sub dlgWriteLabel()
        Try
            lblMessage.Text = strLabelMessage
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub dlgChangeButtonCaption()
        Try
            cmdCancel.Text = "&Close"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub dlgHidePicture()
        Try
            picCDBurning.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Called after Prepare, so the bar's maximum matches the prepared image size that
    ''' BlocksWritten counts towards.
    ''' </summary>
    Private Sub dlgInitializeProgressbar()
        Try
            pBarProgress.Visible = True
            pBarProgress.Properties.Maximum = MCDBurner.ImageSize
            pBarProgress.EditValue = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub dlgUpdateProgressbar()
        Try
            pBarProgress.EditValue = editvalue
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds a drive with room for a full copy of the documents and stores it in TmpDir. The temp
    ''' path's drive is tried first, then every other fixed drive in GetLogicalDrives order. Returns
    ''' False when none fits or an error occurs.
    ''' </summary>
    Public Function chkDriveSpace() As Boolean
        Try
            Dim driveMgt As Object
            Dim cdDrive As String
            Dim i As Integer
            Dim strDrives() As String
            Dim strDriveType As String
            cdDrive = System.IO.Path.GetTempPath.Substring(0, 2)
            strDrives = System.IO.Directory.GetLogicalDrives()
            ' WMI's win32_logicaldisk is queried by a device id such as "C:", and its FreeSpace is
            ' read in bytes.
            driveMgt = New ManagementObject("win32_logicaldisk.deviceid='" & cdDrive & "'")
            driveMgt.Get()
            If CLng(CULng(driveMgt("FreeSpace")).ToString) > GetFolderSize(strDocsLocation) Then
                TmpDir = System.IO.Path.GetTempPath
                Return True
            End If
            For i = 0 To strDrives.Length - 1
                If strDrives(i).Substring(0, 2) <> cdDrive Then
                    driveMgt = New ManagementObject("win32_logicaldisk.deviceid='" & strDrives(i).Substring(0, 2) & "'")
                    driveMgt.Get()
                    strDriveType = driveMgt("DriveType").ToString()
                    ' WMI's DriveType is compared with the numeric value of IO.DriveType.Fixed, so
                    ' only fixed drives are considered.
                    If strDriveType = IO.DriveType.Fixed Then
                        If CLng(CULng(driveMgt("FreeSpace")).ToString) > GetFolderSize(strDocsLocation) Then
                            ' Stores a bare drive letter with colon here, not a full temp path.
                            TmpDir = strDrives(i).Substring(0, 2)
                            Return True
                        End If
                    End If
                End If

            Next
            Return False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Function

    Private Sub DisplayImage()
        Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Invoked through the Display delegate from AfterCheck.
    ''' </summary>
    Private Sub HideImage()
        Try
            picCDBurning.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the export settings from the current user's registry. A missing key, or an empty or
    ''' missing device or finalize value, throws. That leads to ApplicationDefaultSettings and a
    ''' retry through GoTo, so it returns only once both values read.
    ''' </summary>
    Private Sub GetExportSettings()
ErrStart:
        Try
            strBurningDevice = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("BurningDevice")
            strFinalizeDisk = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("FinalizeDisk")
            strCDWriteSpeed = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("CDWriteSpeed")
            strDVDWriteSpeed = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DVDWriteSpeed")
            If strBurningDevice = Nothing Or strFinalizeDisk = Nothing Then Throw New Exception
        Catch ex As Exception
            ApplicationDefaultSettings(Modules.export)
            GoTo ErrStart
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the control when writing ends. On failure it ejects, stops progress and offers
    ''' Close. On success it verifies if asked, whose result arrives in OnVerifyDone, or goes
    ''' straight to AfterCheck.
    ''' </summary>
    Private Sub MCDBurner_OnWriteDone1(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent) Handles MCDBurner.OnWriteDone
        Try
            If e.failed Then
                ' The control's error text tells a user abort apart from other write failures.
                If MCDBurner.ErrorString = "Aborted by user." Then
                    lblMessage.Text = "Export aborted by user."
                Else
                    lblMessage.Text = "Burning Failed."
                End If
                MCDBurner.EjectMedium()
                cmdCancel.Text = "&Close"
                picCDBurning.Visible = False
                tmrProgress.Change(-1, 500)
                Exit Sub
            End If
            pBarProgress.EditValue = pBarProgress.Properties.Maximum
            lblMessage.Text = "Burning completed successfully."
            If cbxVerifyDisk.Checked Then
                MCDBurner.VerifyDisc(True, False)
                lblVerifyMessage.Text = "Verifying data..."
            Else
                AfterCheck()
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If TypeOf (ex) Is Threading.ThreadAbortException Then
                lblMessage.Text = "Export aborted by user."
                cmdCancel.Text = "&Cancel"
                picCDBurning.Visible = False
            Else
                picCDBurning.Visible = False
            End If

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' With DiskN folders still unburned, it ejects and asks for the next disc; OK loads it, waits
    ''' and starts BurnMedia on a new thread. Cancel asks whether to stop. After the last disc it
    ''' stops progress, deletes the export folder and ejects.
    ''' </summary>
    Private Sub AfterCheck()
        Try
            If splitsBurnedOnDisk < splits Then
                lblMessage.Text = ""
                MCDBurner.EjectMedium()
                Do
                    If XtraMessageBox.Show(Me, Message("AR4"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
                        MCDBurner.LoadMedium()
                        System.Windows.Forms.Application.DoEvents()
                        ' Spins on the UI thread until the drive reports ready before the next
                        ' burn starts.
                        Do
                        Loop Until MCDBurner.TestUnitReady
                        thread = New System.Threading.Thread(AddressOf BurnMedia)
                        thread.Start()
                        Exit Sub
                    End If
                Loop Until XtraMessageBox.Show(Me, Message("AR5"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
                lblMessage.Text = "Export Cancelled."
            Else
                tmrProgress.Change(-1, 500)
                If IO.Directory.Exists(TmpDir & "\Melranex\Export") Then Call DeleteFolder(TmpDir & "\Melranex\Export")
                cmdCancel.Text = "&Close"
                Dim ds As New Display(AddressOf HideImage)
                Me.Invoke(ds)
                MCDBurner.EjectMedium()
                lblMessage.Text = "Burning completed successfully."
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raised when verification ends. Failure stops progress and ejects; success fills the bar and
    ''' continues with AfterCheck, as an unverified write does.
    ''' </summary>
    Private Sub MCDBurner_OnVerifyDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnVerifyDoneEvent) Handles MCDBurner.OnVerifyDone
        Try
            If e.failed Then
                lblVerifyMessage.Text = "Verification failed."
                MCDBurner.EjectMedium()
                lblMedia.Text = ""
                cmdCancel.Text = "&Close"
                tmrProgress.Change(-1, 500)
            Else
                pBarProgress.EditValue = pBarProgress.Properties.Maximum
                lblVerifyMessage.Text = "Verification completed successfully."
                AfterCheck()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both delegate types take no arguments, so they match every handler passed to Me.Invoke here.
    ''' </summary>
    Private Delegate Sub Display()
    Private Delegate Sub dlg()
End Class
End Namespace
