' Builds the PDF editor window, sizing it from the shared PDFEditorSize string, and on closing
' asks whether to save edits and what to do with the checked-out document before storing the
' window layout. The constructor reads PDFEditorSize in the same five-field format (width, height,
' X, Y and a maximized flag) that frmMain_FormClosing writes, so the two must change together.
' Closing also stores settings through editXml under PrintOptions and pdfeditprofile. The form
' then removes itself from hstfrmPdfEditor, keyed by the file-name part of strFullParentIDPath.
Imports System.IO
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Namespace ZenvaVan
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' strfleid is kept as strFullParentIDPath, whose last segment later serves as the
    ''' hstfrmPdfEditor key and the document ID for undoing a checkout. strflname is the file that
    ''' edits are saved over. Every state flag is cleared before the window is sized.
    ''' </summary>
    Public Sub New(ByVal strfleid As String, ByVal strflname As String, Optional ByVal blnLink As Boolean = False, Optional ByVal strfleIdLnk As String = "")
        'Changes to get the Proper Screen size on load

        donotrun = False
        Me.blnLink = False
        blnPswdProt = False
        blnfrmfind = False
        blnfrmFlProp = False
        blnfrmGoto = False
        blnNavigation = False
        IsCloseByCheckIn = False
        blnCamera = False
        blnAllPageStamp = False
        ClickSaveButton = False
        blnNewStamp = False
        strfladrs = strflname
        strFullParentIDPath = strfleid
        blnIsLink = blnLink
        strFullParentIDPathLnk = strfleIdLnk
        ' An empty setting becomes all zeros, which the check below turns into a maximized window.
        If PDFEditorSize = "" Then
            PDFEditorSize = "0,0,0,0,0"
        End If

        Dim PdfEditor_size() As String = PDFEditorSize.Split(",")
        ' Fields are compared as numbers through VB's implicit string conversion, so PDFEditorSize
        ' must hold at least five fields. For example, "0,0,0,0,0" maximizes, while
        ' "1024,768,100,50,0" opens a normal 1024 by 768 window at (100, 50).
        If PdfEditor_size(4) = 1 OrElse (PdfEditor_size(0) = 0 And PdfEditor_size(1) = 0) Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Normal
            Me.Size = New System.Drawing.Size(CInt(PdfEditor_size(0)), CInt(PdfEditor_size(1)))
            Me.Location = New System.Drawing.Point(CInt(PdfEditor_size(2)), CInt(PdfEditor_size(3)))
        End If
        Application.DoEvents()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Handles both the menu and toolbar reorder buttons. The reorder dialog is shown modally and
    ''' disposed whatever its result, and errors are logged and shown only when show_error is set.
    ''' </summary>
    Private Sub btnreorder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnreorder.ItemClick, tbtnReorder.ItemClick
        Try

            Dim fg As New frmPDFReorderAdv(False)
            If fg.ShowDialog = Windows.Forms.DialogResult.OK Then

            End If
            fg.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' When opening was cancelled, the save and checkout prompts are skipped, but the form
            ' is still unregistered and its layout saved below.
            If blnOpenCancelled = False Then
                Dim getsetting As Boolean = getXml("KeepCheckout")

                ' ClickSaveButton with no unsaved changes skips the save prompt, yet still opens
                ' the close dialog in its True mode.
                If AxVSPDFEdit1.Changed = True Or ClickSaveButton = True Then
                    If AxVSPDFEdit1.Changed = True Then
                        Dim DR As System.Windows.Forms.DialogResult
                        ' Cancel is offered only on an ordinary close. During exit or logout the
                        ' prompt is Yes/No, so the close cannot be stopped.
                        If Not blnExit Then
                            If Not objMain.blnLogOut Then
                                DR = XtraMessageBox.Show(Message("A197"), strDVTitleClient, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                            Else
                                DR = XtraMessageBox.Show(Message("A197"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                        Else
                            DR = XtraMessageBox.Show(Message("A197"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                        ' No falls through, discarding the edits and going on to the checkout
                        ' choice.
                        If DR = System.Windows.Forms.DialogResult.Yes Then
                            Try
                                ' Saves over strfladrs, the file the editor was opened from, using
                                ' save mode 1.
                                AxVSPDFEdit1.SaveEx(strfladrs, CType(1, VSPDFEditorX.TxVSPDFSaveMode))
                            Catch ex As Exception
                                WriteLog(ex.ToString)
                                If GalbeRio.ModMain.show_error = True Then
                                    MessageBox.Show(ex.ToString)
                                End If
                                ' The editor stays open to save again, unless exiting or logging out.
                                If Not blnExit AndAlso Not objMain.blnLogOut Then
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            End Try

                        ElseIf DR = System.Windows.Forms.DialogResult.Cancel Then
                            ' This Exit Sub, like the other cancel paths, skips unregistering and
                            ' saving the layout, because the form stays open.
                            e.Cancel = True
                            Exit Sub
                        End If


                    End If
                    ' The checkout dialog appears only when the KeepCheckout setting is off and
                    ' the close did not come from a check-in.
                    If getsetting = False And IsCloseByCheckIn = False Then
                        Dim frmshow As New frmPDFEditorClose(True)

                        If frmshow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' Option 0 checks the document in, and option 2 empties the editor and
                            ' undoes the checkout. Any other option closes the form and leaves the
                            ' checkout as it is.
                            If frmshow.rdoOption.SelectedIndex = 0 Then
                                CheckInFromPDF()
                            ElseIf frmshow.rdoOption.SelectedIndex = 2 Then
                                AxVSPDFEdit1.New()
                                Application.DoEvents()
                                OptimizeMemory()
                                Dim objtblGetParentGroup As New DataTable
                                Dim objclsFol As New clsCheckInCheckout(False, "", "")
                                objtblGetParentGroup.Columns.Add("ID")
                                objtblGetParentGroup.Columns.Add("path")
                                objtblGetParentGroup.Columns.Add("Name")
                                objtblGetParentGroup.Columns.Add("SEID")
                                objtblGetParentGroup.Columns.Add("OWNERID")
                                ' The row uses the table's schema only to carry five named values
                                ' into UndoCheckout. ID is the last segment of
                                ' strFullParentIDPath, and path is the text before the first ">"
                                ' in GetPath's result, so "A>B" gives "A".
                                Dim objDrow As DataRow = objtblGetParentGroup.NewRow
                                objDrow("ID") = System.IO.Path.GetFileName(strFullParentIDPath)
                                Dim strPth() As String = GetPath(objDrow("ID"), "N").Split(">")
                                objDrow("path") = strPth(0)
                                objDrow("Name") = System.IO.Path.GetFileName(strfladrs)
                                objDrow("SEID") = SEID
                                objDrow("OWNERID") = OWNERID

                                objclsFol.UndoCheckout(objDrow)
                                Undocheckouticon()
                            End If
                            frmshow.Dispose()
                        Else
                            frmshow.Dispose()
                            ' Dismissing the close dialog without OK keeps the form open.
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                Else
                    If getsetting = False And IsCloseByCheckIn = False Then
                        Dim frmshow As New frmPDFEditorClose(False)
                        ' With no changes, the dialog opens in its False mode. OK always empties
                        ' the editor, and option 1 also undoes the checkout, inside its own error
                        ' handler so that a failure there does not stop the close.
                        If frmshow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            AxVSPDFEdit1.New()
                            Application.DoEvents()
                            OptimizeMemory()
                            If frmshow.rdoOption.SelectedIndex = 1 Then
                                Try
                                    Dim objtblGetParentGroup As New DataTable
                                    Dim objclsFol As New clsCheckInCheckout(False, "", "")
                                    objtblGetParentGroup.Columns.Add("ID")
                                    objtblGetParentGroup.Columns.Add("path")
                                    objtblGetParentGroup.Columns.Add("Name")
                                    objtblGetParentGroup.Columns.Add("SEID")
                                    objtblGetParentGroup.Columns.Add("OWNERID")
                                    Dim objDrow As DataRow = objtblGetParentGroup.NewRow
                                    objDrow("ID") = System.IO.Path.GetFileName(strFullParentIDPath)
                                    Dim strPth() As String = GetPath(objDrow("ID"), "N").Split(">")
                                    objDrow("path") = strPth(0)
                                    objDrow("Name") = System.IO.Path.GetFileName(strfladrs)
                                    objDrow("SEID") = SEID
                                    objDrow("OWNERID") = OWNERID

                                    objclsFol.UndoCheckout(objDrow)
                                    Undocheckouticon()
                                Catch ex As Exception
                                    WriteLog(ex.ToString)
                                    If GalbeRio.ModMain.show_error = True Then
                                        MessageBox.Show(ex.ToString)
                                    End If
                                End Try

                            End If

                            frmshow.Dispose()
                        Else
                            frmshow.Dispose()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If


                End If
                ' The print options are stored and any open find form is closed only when opening
                ' was not cancelled.
                editXml("PrintOptions", blnPrintOptions.ToString, False)
                If blnfrmfind = True Then
                    objFrmFind.Close()
                End If
            End If
            ' Runs on every close that was not cancelled, including when opening was cancelled.
            hstfrmPdfEditor.Remove(System.IO.Path.GetFileName(strFullParentIDPath))
            ' Two characters record profile and document-notes visibility, for example "10" when
            ' only the profile window shows. They are then prefixed with H, A or V from the dock
            ' panel state, giving for example "V10".
            Dim strProfileBar As String = IIf(ProfileWindow.Visible = True, "1", "0") & IIf(DocNotesWindow.Visible = True, "1", "0")
            If dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                editXml("pdfeditprofile", "H" & strProfileBar, False)
            ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                ' An auto-hidden panel is made visible and the flags are read again, so the stored
                ' "A" value can differ from the first reading.
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                strProfileBar = IIf(ProfileWindow.Visible = True, "1", "0") & IIf(DocNotesWindow.Visible = True, "1", "0")
                editXml("pdfeditprofile", "A" & strProfileBar, False)
            ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                editXml("pdfeditprofile", "V" & strProfileBar, False)
            End If
            '****saving Profile and Pdfeditor Window status****
            Dim blnMax As Integer
            If Me.WindowState = FormWindowState.Maximized Then
                blnMax = 1
            Else
                blnMax = 0
            End If

            ' A minimized window leaves PDFEditorSize unchanged. A normal window stores its
            ' current bounds. A maximized window keeps the previous bounds and sets the flag, so
            ' "1024,768,100,50,0" becomes "1024,768,100,50,1", and the constructor later maximizes
            ' but still holds those normal bounds.
            If Me.WindowState <> FormWindowState.Minimized Then
                If blnMax = 1 Then
                    PDFEditorSize = PDFEditorSize.Split(",")(0).ToString & "," & PDFEditorSize.Split(",")(1).ToString & "," & PDFEditorSize.Split(",")(2).ToString & "," & PDFEditorSize.Split(",")(3).ToString & "," & blnMax
                Else
                    PDFEditorSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & blnMax
                End If
            End If

        Catch ex As Exception
            ' Any failure during closing is logged, and the close goes ahead unless e.Cancel was
            ' already set.
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try



    End Sub

End Class
End Namespace
