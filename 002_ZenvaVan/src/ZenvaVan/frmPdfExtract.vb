' Dialog that gathers options for extracting pages from a PDF: either a page list or range (mode
' 0) or a split count (mode 1), an output file name, and a destination vault folder. The page
' count passed to the constructor bounds both the page numbers and the split spinner.
' btnsave_ButtonClick picks the folder, storing its ID path in strfldrnm and its display path in
' btnsave.Text. txtpgrng_EditValueChanging filters keystrokes, and btnOK_Click re-validates every
' input in order, ending the dialog with OK only when all checks pass.
Imports OpenVault
Imports DevExpress.XtraEditors
Imports GalbeRio
Namespace ZenvaVan
Public Class frmPdfExtract
    Public strfldrnm As String
    Private WithEvents frmopVault As frmOpenvault
    Dim iPgCnt As Integer
    ''' <summary>
    ''' Filled by btnOK_Click with the page tokens parsed from txtpgrng, and cleared only when one
    ''' of those tokens fails validation.
    ''' </summary>
    Dim arrpgno As New ArrayList
    Dim strtemp2() As String
    Dim strtemp1() As String
    Dim str1 As String
    ''' <summary>
    ''' str and item are form-level fields reused as loop variables in btnOK_Click rather than
    ''' locals.
    ''' </summary>
    Dim str As String, item As New Object()
Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

End Sub
''' <summary>
''' Stores the document's page count; the parameterless constructor leaves iPgCnt at 0.
''' </summary>
Public Sub New(ByVal ipg As Integer)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    iPgCnt = ipg
End Sub


    ''' <summary>
    ''' Checks run in a fixed order: range text, split count, file name, path length, folder, then
    ''' the vault right on the focused row. The first failure shows a message and returns, leaving
    ''' the dialog open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If rdgSplt.SelectedIndex = 0 Then
                If (rgppgrng.SelectedIndex = 1) Then
                    If txtpgrng.Text = "" Then
                        XtraMessageBox.Show(Message("A314"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If
            If rdgSplt.SelectedIndex = 0 Then
                If (rgppgrng.SelectedIndex = 1) Then
                    If chk_pg_range(txtpgrng.Text.Trim) = False Then
                        txtpgrng.Focus()
                        Exit Sub
                    End If
                    ' The text is split on commas, then on hyphens, so only range endpoints are
                    ' collected, not the pages between them. For example, "1-3,5" gives
                    ' {"1-3","5"} and then arrpgno {"1","3","5"}.
                    strtemp2 = txtpgrng.Text.Split(",")
                    For Each str In strtemp2

                        ' InStr returns the 1-based position of the hyphen or 0, so any nonzero
                        ' position counts as True here.
                        If InStr(str, "-") Then
                            strtemp1 = str.Split("-")
                            For Each str1 In strtemp1
                                arrpgno.Add(str1)
                            Next
                        Else
                            arrpgno.Add(str)
                        End If
                    Next
                    For Each item In arrpgno
                        ' An empty token comes from adjacent or trailing separators, e.g. "1,,3"
                        ' or "4-".
                        If item.ToString = "" Then
                            XtraMessageBox.Show(Me, "Invalid page range", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtpgrng.Focus()
                            txtpgrng.SelectAll()
                            arrpgno.Clear()
                            Exit Sub
                        End If
                        ' Val reads leading digits, so with iPgCnt = 10 a token "12" is rejected
                        ' as beyond the last page.
                        If Val(item.ToString) > iPgCnt Then
                            XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtpgrng.Focus()
                            txtpgrng.SelectAll()
                            arrpgno.Clear()
                            Exit Sub
                        End If
                        ' CInt throws on text that is not numeric, which lands in the Catch below
                        ' instead of showing a message.
                        If CInt(item.ToString) <= 0 Then
                            XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtpgrng.Focus()
                            txtpgrng.SelectAll()
                            arrpgno.Clear()
                            Exit Sub
                        End If
                    Next
                End If
            End If
            If rdgSplt.SelectedIndex = 1 Then
                ' CInt(Nothing) yields 0, so an empty spinner passes this check and is caught by
                ' the Nothing test that follows.
                If CInt(spnSplit.EditValue) > iPgCnt Then
                    XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    spnSplit.Focus()
                    spnSplit.SelectAll()
                    Exit Sub
                End If
            End If
            If rdgSplt.SelectedIndex = 1 Then
                If spnSplit.EditValue Is Nothing OrElse spnSplit.EditValue.ToString = "" Then
                    XtraMessageBox.Show(Message("A315"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    spnSplit.Focus()
                    spnSplit.SelectAll()
                    Exit Sub
                End If
            End If
            If Trim(txtFileName.Text) = "" Then
                XtraMessageBox.Show(Me, Message("A37"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' Names that contain a path-reserved character, as tested by Checkstring, or that
                ' begin with a dot are refused.
                If (Checkstring(txtFileName.Text.Trim, "/\:*?""<>|")) OrElse (Trim(txtFileName.Text).StartsWith(".")) Then
                    XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' The comparison is lowercased, so "Report.PDF" is kept as is while "report" becomes
            ' "report.pdf".
            If txtFileName.Text.ToLower.EndsWith(".pdf") = False Then
                txtFileName.Text = txtFileName.Text.Trim + ".pdf"
            End If
            ' Joins the folder display path with the file name. This length check runs before the
            ' empty-folder check, so an empty folder plus a long name reports the length message.
            Dim s As String = btnsave.Text.Trim + "\" + txtFileName.Text.Trim
            If s.Length > 256 Then
                XtraMessageBox.Show(Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If Trim(btnsave.Text) = "" Then
                XtraMessageBox.Show(Me, Message("A38"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                If rdgSplt.SelectedIndex = 0 Then
                    ' The right is checked against the row focused in objMain's active grid view.
                    ' Range extraction needs READ, while splitting needs CREATEVERSION.
                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), RIGHT.READ, Nothing, Nothing) = False Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Else
                    If rdgSplt.SelectedIndex = 1 Then
                        If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), RIGHT.CREATEVERSION, Nothing, Nothing) = False Then
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    End If
                End If
                ' Reached only after every check above has passed.
                Me.Close()
                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            ' Any exception is logged, and shown in full only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            ' Setting DialogResult on a modally shown form closes it.
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

   
    Private Sub rgppgrng_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgppgrng.SelectedIndexChanged
        Try
            ' The range text box is editable only when the custom-range option (index 1) is
            ' chosen.
            If rgppgrng.SelectedIndex = 1 Then
                txtpgrng.Enabled = True
            Else
                txtpgrng.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnsave_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnsave.ButtonClick
        Try
            ' The previous picker is disposed before a new one is made. Because the field is
            ' WithEvents, its NewCabinetFolder handler moves to the new instance.
            If frmopVault IsNot Nothing Then frmopVault.Dispose()
            frmopVault = New frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, False)
            If frmopVault.ShowDialog = DialogResult.OK Then

                ' Takes the text after the last backslash of the first selected ID path, e.g.
                ' "a\b\123" gives "123", and checks that this item still exists.
                If (IsFileFolderExist(frmopVault.arrIDPath(0).ToString.Substring(frmopVault.arrIDPath(0).ToString.LastIndexOf("\") + 1))) Then
                    If FileFolderRight(frmopVault.SecurityID, frmopVault.OwnerID, RIGHT.NEWFILE, Nothing, Nothing) Then
                        ' strfldrnm keeps the ID path for later use, while btnsave.Text shows the
                        ' readable name path that btnOK_Click measures.
                        strfldrnm = frmopVault.arrIDPath(0)
                        btnsave.Text = frmopVault.arrNamePath(0)
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    XtraMessageBox.Show(Message("A103"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub txtpgrng_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles txtpgrng.EditValueChanging
        Try
            Dim sTxt As String

            ' With no prior value, the first character typed cannot be a separator, so a leading
            ' "-" or "," is refused and an emptied box is accepted.
            If e.OldValue = Nothing Then

                sTxt = e.NewValue
                Select Case sTxt
                    Case "-"
                        XtraMessageBox.Show(Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtpgrng.Focus()
                        e.Cancel = True
                        Exit Sub
                    Case ","
                        XtraMessageBox.Show("," & Message("A203"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtpgrng.Focus()
                        e.Cancel = True
                        Exit Sub
                    Case ""
                        Exit Sub
                End Select
            ElseIf e.OldValue <> Nothing Then
                ' When the text grew, the character at the old length of txtpgrng.Text is treated
                ' as the newly typed one. Shorter or equal text, such as a deletion, leaves sTxt
                ' empty.
                If e.NewValue.ToString.Length > e.OldValue.ToString.Length Then
                    sTxt = txtpgrng.Text.Substring(e.OldValue.ToString.Length, 1)
                Else
                    sTxt = ""
                End If

            Else
                sTxt = ""
            End If


            ' Blocks two separators in a row. For example, an old value "1-" followed by a new
            ' value "1-," is rejected.
            If e.OldValue IsNot Nothing AndAlso (((e.OldValue.ToString.EndsWith(",")) Or (e.OldValue.ToString.EndsWith("-"))) And _
            ((e.NewValue.ToString.EndsWith(",")) Or (e.NewValue.ToString.EndsWith("-")))) Then
                XtraMessageBox.Show(sTxt & Message("A196") & " at this position", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtpgrng.Focus()
                e.Cancel = True
                Exit Sub
            End If

            ' Deletions and unchanged lengths skip the character filter.
            If sTxt = "" Then Exit Sub
            Select Case sTxt

                Case "0"
                    e.Cancel = False
                Case "1"
                    e.Cancel = False
                Case "2"
                    e.Cancel = False
                Case "3"
                    e.Cancel = False
                Case "4"
                    e.Cancel = False
                Case "5"
                    e.Cancel = False
                Case "6"
                    e.Cancel = False
                Case "7"
                    e.Cancel = False
                Case "8"
                    e.Cancel = False
                Case "9"
                    e.Cancel = False
                Case "-"
                    e.Cancel = False
                Case ","
                    e.Cancel = False
                ' Any character other than a digit, hyphen or comma, such as a letter or a space,
                ' cancels the edit.
                Case Else
                    XtraMessageBox.Show(sTxt & Message("A196"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtpgrng.Focus()
                    e.Cancel = True


            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub rdgSplt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdgSplt.SelectedIndexChanged
        Try
            ' Mode 0 enables the range inputs and locks the spinner. Any other mode does the
            ' reverse and clears the range text so stale pages are not validated.
            If rdgSplt.SelectedIndex = 0 Then
                rgppgrng.Enabled = True
                txtpgrng.Enabled = True
                spnSplit.Enabled = False
            Else
                rgppgrng.Enabled = False
                txtpgrng.Enabled = False
                txtpgrng.Text = ""
                spnSplit.Enabled = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmPdfExtract_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Limits the split count to between 1 and the document's page count.
            spnSplit.Properties.MinValue = 1
            spnSplit.Properties.MaxValue = iPgCnt

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the picker's request to create a cabinet or folder on to NewCabinetFolder, always
    ''' with True as the third argument.
    ''' </summary>
    Private Sub frmopVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmopVault.NewCabinetFolder
        Try
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
