' Dialog that lets the user pick a PDF from the vault, downloads it to the temp folder, counts its
' pages, and collects which pages to use and where to insert them. Loading the form opens the file
' picker at once. A successful pick sets strfladrs and the page count p, which btnOk_Click later
' uses to bound the typed page numbers. txtPgRng_EditValueChanging filters keystrokes to digits,
' "-" and ",", and btnOk_Click checks the finished range before closing with OK. intInsertPos,
' strPgRng and strfladrs are public fields for the code that shows the dialog.
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors
Namespace ZenvaVan
Public Class frmPdfMerge

    ''' <summary>
    ''' Set from the constructor; Load uses it to choose which insert-position options the radio
    ''' group offers.
    ''' </summary>
    Dim blnFromMain1 As Boolean = False
    Dim strfilename As String
    ''' <summary>
    ''' Index of the chosen item in radgrpPos at OK time; its meaning depends on which item list
    ''' Load put in place.
    ''' </summary>
    Public intInsertPos As Integer
    ''' <summary>
    ''' Filled in btnOk_Click when the whole document is chosen.
    ''' </summary>
    Public strPgRng As String
    ''' <summary>
    ''' Page numbers parsed from txtPgRng on OK; because it is a field, every exit from btnOk_Click
    ''' clears it so numbers do not pile up across clicks.
    ''' </summary>
    Dim arrPgno As New ArrayList
    ''' <summary>
    ''' Temp-folder path the downloaded file is written to and read back from for page counting.
    ''' </summary>
    Public strfladrs As String
    ''' <summary>
    ''' Page count of the loaded file; stays 0 until a file loads, and is the upper bound for page
    ''' numbers in btnOk_Click.
    ''' </summary>
    Dim p As Integer
    Dim strtemp(), strtemp1(), strFileId, str1, str As String
    Dim item As New Object
    ''' <summary>
    ''' WithEvents so the picker's NewCabinetFolder event reaches the handler at the end of the
    ''' form.
    ''' </summary>
    Private WithEvents objopenvault As OpenVault.frmOpenvault
    Dim defaultPath As String
  
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' The picker box is only filled after a successful download and load, so an empty box
            ' means there is no usable file.
            If (btnfilename.Text.Trim = "") Then
                XtraMessageBox.Show(Me, Message("A125"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If (RdgPgRng.SelectedIndex = 1) Then
                If chk_pg_range(txtPgRng.Text.Trim()) = False Then Exit Sub
                ' Example: "1-3,5" splits into "1-3" and "5", and "1-3" is split again on "-",
                ' giving arrPgno {1,3,5}. Only range endpoints are stored, so with p = 4 the 5
                ' triggers the A195 message while 2 is never checked on its own.
                strtemp = txtPgRng.Text.Split(",")
                For Each str In strtemp
                    If InStr(str, "-") <> 0 Then
                        strtemp1 = str.Split("-")
                        For Each str1 In strtemp1
                            arrPgno.Add(str1)
                        Next
                    Else
                        arrPgno.Add(str)
                    End If
                Next
                ' Each stored number must lie in 1..p; the first failure shows a message,
                ' refocuses the box and clears arrPgno.
                For Each item In arrPgno
                    If CInt(item.ToString()) > p Then
                        XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPgRng.Focus()
                        txtPgRng.SelectAll()
                        arrPgno.Clear()
                        Exit Sub

                    ElseIf CInt(item.ToString()) <= 0 Then
                        XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPgRng.Focus()
                        txtPgRng.SelectAll()
                        arrPgno.Clear()
                        Exit Sub
                    End If
                Next

            Else
                ' Whole document chosen: the range covers every page, e.g. "1-12" when p is 12.
                strPgRng = "1" & "-" & p
            End If
            arrPgno.Clear()
            intInsertPos = radgrpPos.SelectedIndex
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            arrPgno.Clear()
            ' Errors are logged, and the full exception is shown only when show_error is set; the
            ' other handlers follow the same pattern.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnfilename_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnfilename.ButtonClick
        Try
            ' A new picker is created on each click and starts at the stored default location; the
            ' Finally block disposes it whatever happens.
            objopenvault = New OpenVault.frmOpenvault(strUserId, "APPEND_PDF_VISAGE", "", False, "*.msg", "DV", False, False)
            objopenvault.DefaultLocation = defaultPath
            If objopenvault.ShowDialog = Windows.Forms.DialogResult.OK Then
                strfilename = objopenvault.arrNamePath(0)
                strFileId = objopenvault.arrIDPath(0)
                ' The read right is checked against the picked item's security and owner IDs
                ' before anything is downloaded.
                If FileFolderRight(objopenvault.SecurityID, objopenvault.OwnerID, MainModule.RIGHT.READ, Nothing, Nothing) Then
                    Dim blnFileExist As Boolean = False
                    If IsFileFolderExist(IO.Path.GetFileName(strFileId)) Then
                        blnFileExist = True
                    End If
                    If blnFileExist = True Then
                        strfladrs = IO.Path.GetTempPath & strfilename
                        ' The selection and page label are cleared before the download, so a
                        ' failed download leaves the box empty and OK refuses to proceed.
                        btnfilename.Text = ""
                        lblTlPgs.Text = "Total pages: "
                        ' Requests the file by its ID with a ".pdf" suffix, then DownloadFile
                        ' fetches it; the path given to strFileNamePath starts at the first
                        ' backslash of the picked name.
                        mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strFileId.ToString & ".pdf" & ">")
                        mySocket.strSourcePhysicalPath = strFileId.ToString & ".pdf"
                        mySocket.strFileNamePath = objopenvault.arrNamePath(0).ToString.Substring(objopenvault.arrNamePath(0).ToString.IndexOf("\"))
                        If mySocket.DownloadFile(False, False) = False Then
                            btnfilename.Text = ""
                            lblTlPgs.Text = "Total pages: "
                            Exit Sub
                        End If
                        Dim objPdf As VSPDFEditorX.VSPDFDoc
                        objPdf = New VSPDFEditorX.VSPDFDoc
                        ' The page count is read from the downloaded copy at strfladrs, and only
                        ' after that succeeds do the box and label show the file.
                        objPdf.loadFromFile(strfladrs, "")
                        p = objPdf.getPageCount
                        btnfilename.Text = objopenvault.arrNamePath(0)
                        lblTlPgs.Text = "Total pages: " & p.ToString
                    Else
                        XtraMessageBox.Show("File" & Message("A43"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
          
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objopenvault.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Stores whether the form was opened from the main screen and the folder the picker starts in;
    ''' the parameterless New leaves both unset.
    ''' </summary>
    Public Sub New(ByVal blnFromMain As Boolean, ByVal DefaultLoc As String)
        InitializeComponent()
        blnFromMain1 = blnFromMain
        defaultPath = DefaultLoc
    End Sub

    Private Sub frmAddPdf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            If blnFromMain1 = True Then
                radgrpPos.Properties.Items.Clear()
                ' Callers from the main screen get four positions with "after last page"
                ' preselected (index 1); other callers keep the designer's items with index 0.
                radgrpPos.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Insert pages after first page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages after last page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages before first page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages before last page")})
                radgrpPos.SelectedIndex = 1
            Else
                radgrpPos.SelectedIndex = 0
            End If
            ' The picker opens as soon as the form loads; Nothing is passed for both arguments
            ' because the handler does not use them.
            btnfilename_ButtonClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub txtPgRng_EditValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles txtPgRng.EditValueChanging
        Dim strNewValue As String
        Try
            ' Empty box: a leading "-" or "," is refused, since a range must start with a digit.
            If e.OldValue = Nothing Then
                strNewValue = e.NewValue
                If strNewValue = "-" Then
                    XtraMessageBox.Show(Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPgRng.Focus()
                    e.Cancel = True
                    Exit Sub
                ElseIf strNewValue = "," Then
                    XtraMessageBox.Show("," & Message("A203"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPgRng.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
            ElseIf (e.OldValue <> Nothing) AndAlso e.NewValue.ToString.Length > e.OldValue.ToString.Length Then
                strNewValue = txtPgRng.Text.Substring(e.OldValue.ToString.Length, 1)
            Else
                strNewValue = ""
            End If
            If (e.OldValue <> Nothing) Then
                ' Two separators in a row are refused, e.g. going from "1-" to "1-," or from "2,"
                ' to "2,-".
                If (((e.OldValue.ToString.EndsWith(",") Or e.OldValue.ToString.EndsWith("-")) And (e.NewValue.ToString.EndsWith(",") Or e.NewValue.ToString.EndsWith("-")))) Then
                    XtraMessageBox.Show(strNewValue & Message("A196") & " at this position", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPgRng.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' Whitelist: an empty value passes unchecked, digits, "-" and "," are accepted, and
            ' anything else is refused with A196.
            If strNewValue = "" Then

            ElseIf strNewValue = "0" Then
                e.Cancel = False
            ElseIf strNewValue = "1" Then
                e.Cancel = False
            ElseIf strNewValue = "2" Then
                e.Cancel = False
            ElseIf strNewValue = "3" Then
                e.Cancel = False
            ElseIf strNewValue = "4" Then
                e.Cancel = False
            ElseIf strNewValue = "5" Then
                e.Cancel = False
            ElseIf strNewValue = "6" Then
                e.Cancel = False
            ElseIf strNewValue = "7" Then
                e.Cancel = False
            ElseIf strNewValue = "8" Then
                e.Cancel = False
            ElseIf strNewValue = "9" Then
                e.Cancel = False
            ElseIf strNewValue = "-" Then
                e.Cancel = False
            ElseIf strNewValue = "," Then
                e.Cancel = False
            Else
                XtraMessageBox.Show(strNewValue & Message("A196"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPgRng.Focus()
                e.Cancel = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub RdgPgRng_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdgPgRng.SelectedIndexChanged
        Try
            ' Index 0 (whole document) disables and clears the box so no stale range remains;
            ' index 1 enables typing.
            If (RdgPgRng.SelectedIndex = 0) Then
                txtPgRng.Enabled = False
                txtPgRng.Text = ""
            ElseIf (RdgPgRng.SelectedIndex = 1) Then
                txtPgRng.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnfilename_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles btnfilename.EditValueChanged

    End Sub
    Private Sub objopenvault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles objopenvault.NewCabinetFolder
        Try
            ' Forwards the picker's new-folder request to the shared NewCabinetFolder routine,
            ' passing True as the third argument.
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
