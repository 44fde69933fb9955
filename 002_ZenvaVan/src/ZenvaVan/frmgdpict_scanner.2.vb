' Sets up and drives parts of the scanner form: the in-memory ADR table, switching between the
' simple and batch scan panels, clearing the working folders and closing the window. It also
' builds custom mouse cursors from images, scaled to the current viewer zoom and released through
' Win32 icon calls. On close it asks for confirmation while scanned rows remain in the Master
' table. It then packs the window bounds and maximized flag into the comma-separated ScannerSize
' string.
Imports System.IO
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports DVProIPC
Imports GalbeRio
Imports DevExpress.XtraTreeList.Columns

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Gives dtADR five columns and makes ADRID its key, so rows can be looked up or rejected by
    ''' ID. Calling it a second time on the same table makes Columns.Add fail on the duplicate
    ''' names, and that error is only logged.
    ''' </summary>
    Private Sub createTableADR()
        Try
            Dim ADRbln As New DataColumn("ADRbln", System.Type.GetType("System.Boolean"))
            Dim ADRID As New DataColumn("ADRID", System.Type.GetType("System.String"))
            Dim ADRName As New DataColumn("ADRName", System.Type.GetType("System.String"))
            Dim ADRImg As New DataColumn("ADRImg", System.Type.GetType("System.Object"))
            Dim ADRDelete As New DataColumn("ADRDelete", System.Type.GetType("System.Object"))
            dtADR.Columns.Add(ADRbln)
            dtADR.Columns.Add(ADRID)
            dtADR.Columns.Add(ADRName)
            dtADR.Columns.Add(ADRImg)
            dtADR.Columns.Add(ADRDelete)
            Dim primarykeyscanS(1) As DataColumn
            ' Index 1 is ADRID, the second column added above.
            primarykeyscanS(0) = dtADR.Columns(1)
            dtADR.PrimaryKey = primarykeyscanS
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub rdgScanner_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdgScanner.SelectedIndexChanged
        Try
            ' Index 0 shows the simple panel and index 1 the batch panel. Any other index changes
            ' nothing.
            If rdgScanner.SelectedIndex = 0 Then
                pnlSimpleScan.Visible = True
                pnlbatchscan.Visible = False
                btnFileDocs.Visible = False
                btnSimImport.Visible = True
                ' Settings are reapplied only when the simple and batch lookups hold different
                ' values. The row is found by the primary key of the first settings table.
                If lkpSimScanSettings.EditValue <> lkpBatScanSettings.EditValue Then
                    Dim dr As DataRow = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                    SetScannerSettings("Simple", dr)
                End If

                ' Collapsing the advanced group resets both toggle buttons and blnshow together,
                ' so the next click opens the group again whichever panel is shown.
                If grpAdvancedOptions.Visible Then
                    grpAdvancedOptions.Visible = False
                    btnOptBatch.Text = "&Other Options >>"
                    btnsimopt.Text = "&Other Options >>"
                    blnshow = False
                End If
            ElseIf rdgScanner.SelectedIndex = 1 Then
                pnlbatchscan.Visible = True
                pnlSimpleScan.Visible = False
                btnFileDocs.Visible = True
                ' The batch profile control is created and docked only once. Later switches to
                ' batch just reload its lookup data for strfolderid and re-enable editing.
                If profpropbat Is Nothing Then
                    profpropbat = New ProfileProperties
                    grpbatProfile.Controls.Add(profpropbat)
                    profpropbat.Dock = DockStyle.Fill
                    profpropbat.createDSFl_prof()
                End If
                profpropbat.GetLookupData(strfolderid, False)
                profpropbat.AllowEdit = True
                btnSimImport.Visible = False

                If lkpBatScanSettings.EditValue <> lkpSimScanSettings.EditValue Then
                    Dim dr As DataRow = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                    SetScannerSettings("Batch", dr)
                End If

                If grpAdvancedOptions.Visible Then
                    grpAdvancedOptions.Visible = False
                    btnOptBatch.Text = "&Other Options >>"
                    btnsimopt.Text = "&Other Options >>"
                    blnshow = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#Region "Clean Folders"
    Private Sub setFolders()
        Try
            ' Each folder is deleted recursively and recreated, so both start empty. An error on
            ' the first folder skips the second entirely.
            If Directory.Exists(strScanFolderName) Then
                Directory.Delete(strScanFolderName, True)
            End If
            Directory.CreateDirectory(strScanFolderName)
            If Directory.Exists(strAdrFoldername) Then
                Directory.Delete(strAdrFoldername, True)
            End If
            Directory.CreateDirectory(strAdrFoldername)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

    Private Function CreateCursor(ByVal image As image, ByVal move As Boolean) As Cursor
        Try
            ' The cursor size follows the eraser's on-screen size. For example, zoom 2 and
            ' erasersize 10 give a diameter of 20 and a 22×22 bitmap. The extra 2 pixels keep the
            ' edge of the drawn shape inside the bitmap. On any error the caller gets Nothing.
            Dim diameter As Single = GdViewer1.Zoom * erasersize
            Using map As New Bitmap(image, CInt(diameter) + 2, CInt(diameter) + 2)
                Using g As Graphics = Graphics.FromImage(map)
                    Return CreateCursorNoResize(map)
                End Using
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            Return Nothing
        End Try
    End Function
    Private Function CreateCursorNoResize(ByVal bmp As Bitmap) As Cursor
        Try
            Dim handle As IntPtr, ptr As IntPtr
            Dim info As New IconInfo()
            ' The hotspot comes from _gHotSpotPt, and fIcon = False makes Windows treat the result
            ' as a cursor rather than an icon.
            info.xHotspot = _gHotSpotPt.X
            info.yHotspot = _gHotSpotPt.Y
            info.fIcon = False
            ' GetHbitmap creates new GDI bitmaps that use a fully transparent background colour.
            ' They must be freed with DeleteObject further down, or each cursor built would leak
            ' two GDI handles.
            info.hbmMask = bmp.GetHbitmap(Color.FromArgb(0, 0, 0, 0))
            info.hbmColor = bmp.GetHbitmap(Color.FromArgb(0, 0, 0, 0))
            ' CreateIconIndirect takes a pointer, so the structure is copied into unmanaged
            ' memory. That buffer is freed right after the call.
            ptr = Marshal.AllocHGlobal(Marshal.SizeOf(info))
            Marshal.StructureToPtr(info, ptr, True)

            handle = CreateIconIndirect(ptr)

            Marshal.FreeHGlobal(ptr)
            DeleteObject(info.hbmMask)
            DeleteObject(info.hbmColor)

            Return New Cursor(handle)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    Private Sub GDPIc_scanner_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim intWindowState As Int16
            'intWindowstate defines the Windowstate of the new form to open. 1 if the form is maximized
            'If this Windowstate is 1 then the form is maximized
            If dsscan.Tables("Master").Rows.Count > 0 Then
                If XtraMessageBox.Show(Me, Message("A158"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If Me.WindowState = FormWindowState.Maximized Then
                intWindowState = 1
            Else
                intWindowState = 0
            End If
            ' A minimized window is skipped so its off-screen geometry is never saved.
            If Not (Me.WindowState = FormWindowState.Minimized) Then
                If intWindowState = 1 Then
                    ' When maximized, the stored width, height and position are kept and only the
                    ' flag changes. For example, "800,600,10,20,0" becomes "800,600,10,20,1", so
                    ' the restored size is not replaced by the maximized one.
                    ScannerSize = ScannerSize.Split(",")(0).ToString & "," & ScannerSize.Split(",")(1).ToString & "," & ScannerSize.Split(",")(2).ToString & "," & ScannerSize.Split(",")(3).ToString & "," & intWindowState
                Else
                    ScannerSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & intWindowState
                End If

            End If
            ' blnfillPage asks the main form to rebuild its tab page once this form is closing.
            If blnfillPage Then
                objMain.FillTabPage()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
