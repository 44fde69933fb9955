Imports DevExpress.XtraEditors

Namespace DranoLia
' Members of frmScanner its scan code calls.
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The preview's own copy of a scanned page, so the page image can be released.
    ''' </summary>
    Private Function setImage(ByVal img As Image) As Image
        If img Is Nothing Then Return Nothing
        Return New Bitmap(img)
    End Function

    ''' <summary>
    ''' Single page scan (Scanning_Document with blnIsMultiPage False): one page from the default
    ''' source, written as the temporary _tmpScan.tif (formats 0 and 1) or _tmpScan.pdf (format 2)
    ''' and shown in the preview; Save is enabled when a page came.
    ''' </summary>
    Private Sub single_page_scan()
        Try
            EZTwain.SetHideUI(Not chkScanUI.Checked)
            EZTwain.SetMultiTransfer(False)
            If cmbFileFormat.SelectedIndex = 0 Or cmbFileFormat.SelectedIndex = 1 Then
                intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\_tmpScan.tif")
            ElseIf cmbFileFormat.SelectedIndex = 2 Then
                intptrScan = EZTwain.BeginMultipageFile(IO.Path.GetTempPath & "Melranex\_tmpScan.pdf")
            End If
            If EZTwain.OpenDefaultSource() Then
                lblSource.Text = EZTwain.DefaultSourceName.ToString()
                If chkScanUI.Checked = False Then
                    setbrithrescontra()
                End If
                If cmbFileFormat.SelectedIndex = 0 Then
                    EZTwain.SetCurrentPixelType(0)
                End If
                EZTwain.EnableDuplex(False)
                If Me.blnChkDeskew = True Then
                    EZTwain.SetAutoDeskew(1)
                Else
                    EZTwain.SetAutoDeskew(0)
                End If
                Hdib = EZTwain.Acquire(Me.Handle)
                If Hdib.Equals(IntPtr.Zero) = False Then
                    If chkScanUI.Checked = False Then
                        If cmbScanMode.SelectedIndex = 0 Then
                            EZTwain.DIB_SimpleThreshold(Hdib, intThresh)
                        Else
                            EZTwain.DIB_AdjustBC(Hdib, intbright, intContr)
                        End If
                    End If
                    Err = EZTwain.DibWritePage(Hdib)
                    intPageCount = intPageCount + 1
                    Me.BarbtnPageCount.Caption = "Total Page(s) " & intPageCount.ToString
                    If Not (Me.pbxImagePreview.Image Is Nothing) Then
                        Me.pbxImagePreview.Image.Dispose()
                    End If
                    Me.pbxImagePreview.Image = setImage(EZTwain.DibToImage(Hdib))
                    EZTwain.DIB_Free(Hdib)
                    Me.cmdSave.Enabled = True
                End If
            Else
                ' no scanner device found
                XtraMessageBox.Show(Me, Message("A35"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                EnableDisableItems(0)
                Exit Sub
            End If
            EZTwain.EndMultipageFile()
            EZTwain.CloseSource()
            intptrScan = 0
            If EZTwain.LastErrorCode <> 0 Then
                EZTwain.ReportLastError("Unable to Scan.")
            End If
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
