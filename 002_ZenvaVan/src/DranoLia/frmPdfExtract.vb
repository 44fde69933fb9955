' Dialog that collects options for extracting pages from, or splitting, a PDF whose page count is
' passed to the constructor. The user gives either a page range or a split page, plus an output
' file name and a save-to folder chosen through frmOpenvault. btnOK_Click validates the chosen
' mode's input, the file name and the joined path, and closes with DialogResult OK only after
' every check passes; each failed check shows a message and leaves the dialog open. The range text
' is checked when it is validated by txtpgrng_ChkRange, and again on OK by chk_pg_range before
' being parsed into arrpgno.
#Region "Impots"
Imports System.IO
Imports System.Data.OleDb
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Openvault
Imports DevExpress.XtraEditors
#End Region

Namespace DranoLia
Public Class frmPdfExtract
    ''' <summary>
    ''' Full ID path of the folder chosen in the vault dialog, set by btnsave_ButtonClick, while
    ''' btnsave.Text keeps the matching name path.
    ''' </summary>
    Public strfldrnm As String
    ''' <summary>
    ''' Declared WithEvents so frmOpVault_NewCabinetFolder is wired to whichever instance this field
    ''' holds; btnsave_ButtonClick replaces the instance on every click.
    ''' </summary>
    Private WithEvents frmOpVault As New frmOpenvault
    ''' <summary>
    ''' Page count of the source document from the second constructor, the upper bound for every
    ''' page number checked in btnOK_Click and the spinner maximum set on load; the parameterless
    ''' constructor leaves it at 0, so any entered page then exceeds it.
    ''' </summary>
    Dim iPgCnt As Integer
    ''' <summary>
    ''' Page numbers, kept as strings, collected from the range text by btnOK_Click; range ends
    ''' become separate entries, so "1-3,5" gives 1, 3 and 5.
    ''' </summary>
    Dim arrpgno As New ArrayList
    ''' <summary>
    ''' Scratch fields for the comma and hyphen splitting loop in btnOK_Click.
    ''' </summary>
    Dim strtemp2() As String
    Dim strtemp1() As String
    Dim str1, str As String
    Dim item As New Object

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Stores the page count before Load uses it for the spinner range.
    ''' </summary>
    Sub New(ByVal ipg As Integer)
        MyBase.New()
        InitializeComponent()
        iPgCnt = ipg
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Mode 0 with range option 1 means a custom range typed into txtpgrng; an empty entry
            ' is rejected before any parsing.
            If rdgSplt.SelectedIndex = 0 Then
                If rgppgrng.SelectedIndex = 1 Then
                    If txtpgrng.Text = "" Then
                        XtraMessageBox.Show("Please enter the page range", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If

            ' chk_pg_range admits only digits, commas and hyphens, so after splitting each entry
            ' is either a digit string or empty.
            If rdgSplt.SelectedIndex = 0 Then
                If rgppgrng.SelectedIndex = 1 Then
                    If chk_pg_range(txtpgrng.Text.Trim) = False Then 'Checks whether the enrty for the page range adhers to the expected format
                        Exit Sub
                    End If
                    ' Example: "1-3,5" splits on commas into "1-3" and "5"; the first is split
                    ' again on the hyphen, adding "1" and "3". A trailing hyphen such as "3-"
                    ' passes chk_pg_range but yields an empty entry here.
                    strtemp2 = txtpgrng.Text.Split(","c)
                    For Each str In strtemp2
                        If InStr(str, "-") <> 0 Then
                            strtemp1 = str.Split("-"c)
                            For Each str1 In strtemp1
                                arrpgno.Add(str1)
                            Next
                        Else
                            arrpgno.Add(str)
                        End If
                    Next

                    ' Checks run in order: empty, above the page count, then not positive. Val
                    ' reads the string as a Double, so a number too large for Integer fails the
                    ' page-count check before CInt can overflow, while "0" passes it and is caught
                    ' by the next check. arrpgno is cleared on each rejection so the next attempt
                    ' starts empty.
                    For Each item In arrpgno
                        If item.ToString = "" Then
                            XtraMessageBox.Show(Me, "Invalid page range", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.txtpgrng.Focus()
                            Me.txtpgrng.SelectAll()
                            arrpgno.Clear()
                            Exit Sub
                        ElseIf Val(item.ToString) > iPgCnt Then
                            XtraMessageBox.Show(Me, Message("A195"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.txtpgrng.Focus()
                            Me.txtpgrng.SelectAll()
                            arrpgno.Clear()
                            Exit Sub
                        ElseIf CInt(item.ToString) <= 0 Then
                            XtraMessageBox.Show(Me, Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.txtpgrng.Focus()
                            Me.txtpgrng.SelectAll()
                            arrpgno.Clear()
                            Exit Sub
                        End If
                    Next
                End If
            End If

            ' Split mode needs a spinner value that does not exceed the page count.
            If rdgSplt.SelectedIndex = 1 Then
                If spnSplit.EditValue Is Nothing OrElse spnSplit.EditValue.ToString = "" Then
                    XtraMessageBox.Show("Specify page number to split at.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.spnSplit.Focus()
                    spnSplit.SelectAll()
                    Exit Sub
                ElseIf CInt(spnSplit.EditValue) > iPgCnt Then
                    XtraMessageBox.Show(Me, Message("A195"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.spnSplit.Focus()
                    spnSplit.SelectAll()
                    Exit Sub
                End If
            End If
            ' File name rules: not blank, none of the characters passed to Checkstring, .pdf
            ' appended when missing, at most 50 characters after trimming including that
            ' extension, and no leading dot.
            If Trim(txtFileName.Text) = "" Then
                XtraMessageBox.Show(Me, Message("A37"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                If Checkstring(txtFileName.Text.Trim, "/\:*?""<>|") Then
                    XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    ' The test is case-insensitive, so "Report.PDF" is kept as is, while "report"
                    ' becomes "report.pdf", whose added extension counts toward the 50-character
                    ' limit.
                    If txtFileName.Text.ToLower.EndsWith(".pdf") = False Then
                        txtFileName.Text = txtFileName.Text.Trim & ".pdf"
                    End If
                    If txtFileName.Text.Trim.Length > 50 Then
                        XtraMessageBox.Show(Me, Message("A99") & " File name should not be more than 50 characters", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    ElseIf Trim(txtFileName.Text).StartsWith(".") Then
                        XtraMessageBox.Show(Me, Message("A98"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If
            Dim strcageOpPath As String
            ' The output path joins the save-to name path and the file name with a backslash; the
            ' 250-character limit applies to the joined string.
            strcageOpPath = btnsave.Text.Trim & "\" & txtFileName.Text.Trim
            If strcageOpPath.Length > 250 Then
                XtraMessageBox.Show(Message("A99") & " The 'Save To' path should not be more than 250 characters", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' A blank save-to path keeps the dialog open; otherwise the form closes and reports OK
            ' to its caller.
            If Trim(btnsave.Text) = "" Then
                XtraMessageBox.Show(Me, Message("A38"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                Me.Close()
                DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Scans the trimmed range text character by character and returns True when it holds only
    ''' digits, commas and hyphens, does not start with a hyphen or comma, has no comma following
    ''' another comma without a digit between, and has at most one hyphen between commas. Each
    ''' failure shows a message and returns False; an exception also yields False, the function's
    ''' default value.
    ''' </summary>
    Private Function chk_pg_range(ByVal strPg As String) As Boolean
        Dim i As Char
        Dim blncomma As Boolean
        Dim blnhypen As Boolean
        Try
            If strPg.StartsWith("-") Then
                XtraMessageBox.Show(Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtpgrng.Focus()
                Return False
            End If
            If strPg.StartsWith(",") Then
                XtraMessageBox.Show("," & Message("A203"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtpgrng.Focus()
                Return False
            End If


            For Each i In strPg
                If i <> "0" And i <> "1" And i <> "2" And i <> "3" And i <> "4" And i <> "5" And i <> "6" And i <> "7" And i <> "8" And i <> "9" And i <> "," And i <> "-" Then
                    XtraMessageBox.Show(i & Message("A196"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.txtpgrng.Focus()
                    Return False
                End If

                ' A digit clears the comma flag, so "1,2,3" passes while "1,,2" fails on the
                ' second comma.
                If Char.IsDigit(i) Then
                    blncomma = False
                End If
                If i = "," Then
                    If blncomma = True Then
                        XtraMessageBox.Show("Invalid page range", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blncomma = False
                        Return False
                    Else
                        ' A comma starts a new segment and resets the hyphen flag, so "1-2,3-4"
                        ' passes, but "1-2-3" fails because no comma comes between its hyphens.
                        blncomma = True
                        blnhypen = False
                    End If
                End If

                If i = "-" Then
                    If blnhypen = True Then
                        XtraMessageBox.Show("Invalid page range", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnhypen = False
                        Return False
                    Else
                        blnhypen = True
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reports Cancel to the caller without running any validation.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Option 1 is the custom range; only then can txtpgrng be edited.
    ''' </summary>
    Private Sub rgppgrng_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgppgrng.SelectedIndexChanged
        Try
            If rgppgrng.SelectedIndex = 1 Then
                txtpgrng.Enabled = True
            Else
                txtpgrng.Enabled = False
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens a fresh vault dialog on each click, disposing the previous one first. On OK it takes
    ''' the first selected entry, checks through IsFileFolderExist the part after its last
    ''' backslash, and stores the ID path in strfldrnm and the name path in btnsave.Text, which
    ''' btnOK_Click uses to build the output path.
    ''' </summary>
    Private Sub btnsave_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnsave.ButtonClick
        Try
            If frmOpVault IsNot Nothing Then
                frmOpVault.Dispose()
            End If
            ' Assigning to the WithEvents field moves the NewCabinetFolder handler onto the new
            ' instance.
            frmOpVault = New frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False)
            If frmOpVault.ShowDialog = Windows.Forms.DialogResult.OK Then
                If IsFileFolderExist(frmOpVault.arrIDPath(0).ToString.Substring(frmOpVault.arrIDPath(0).ToString.LastIndexOf("\") + 1)) Then
                    strfldrnm = frmOpVault.arrIDPath(0)
                    btnsave.Text = frmOpVault.arrNamePath(0)
                Else
                    XtraMessageBox.Show(Message("A103"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mode 0 is page-range extraction and mode 1 is split-at-page; switching to mode 1 also clears
    ''' the range text.
    ''' </summary>
    Private Sub rdgSplt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdgSplt.SelectedIndexChanged
        Try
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
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Limits the spinner to 1 through iPgCnt, the page count given to the constructor.
    ''' </summary>
    Private Sub frmPdfExtract_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            spnSplit.Properties.MinValue = 1
            spnSplit.Properties.MaxValue = iPgCnt
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Passes the vault dialog's new cabinet or folder event on to NewCabinetFolder with False as
    ''' the third argument.
    ''' </summary>
    Private Sub frmOpVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOpVault.NewCabinetFolder
        NewCabinetFolder(blnIsFolder, strpath, False)
    End Sub
    ''' <summary>
    ''' Check run when txtpgrng is validated: empty text passes; otherwise the text must not start
    ''' or end with a hyphen or comma, must begin with a digit, may hold only digits, hyphens and
    ''' commas, and may not have two separators in a row. A failure shows a message and leaves
    ''' through Exit Try, so the function returns its default False.
    ''' </summary>
    Private Function txtpgrng_ChkRange() As Boolean
        Dim iterate As Integer = 0
        Dim i As Integer 'Counts number of hyphens in the page range
        Dim j As Integer 'Counts num,ber of commas in the page range

        Try
            If Me.txtpgrng.Text.Trim = "" Then 'If the page range entry is empty, no need to check the range
                Return True
            End If

            If Me.txtpgrng.Text.Trim.StartsWith("-") = True Then 'If the range starts with a hyphen
                XtraMessageBox.Show(Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtpgrng.Focus()
                Exit Try
            End If

            If Me.txtpgrng.Text.Trim.StartsWith(",") = True Then 'If the range starts with a comma
                XtraMessageBox.Show(Message("A203"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtpgrng.Focus()
                Exit Try
            End If

            'It checks whether page range has end with a hyphen and a comma, while  
            'also it doesnt comtain space, alphabets and special characters
            If (Me.txtpgrng.Text.Trim.EndsWith(",") = True) OrElse (Me.txtpgrng.Text.Trim.EndsWith("-") = True) Then 'If the range ends with a hyphen or a comma, the range is quite invalid
                XtraMessageBox.Show("Invalid range.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtpgrng.Focus()
                Exit Try
            End If

            While iterate < Me.txtpgrng.Text.Trim.Length 'Test each character of the entry of page range text box for (number(or)-(or),)
                Select Case Me.txtpgrng.Text.Trim.Substring(iterate, 1)
                    Case "-"
                        i = i + 1

                    Case ","
                        j = j + 1

                End Select

                If Me.txtpgrng.Text.Trim.Length = 1 Then 'Checks the length of the total string in the text box is equal to 1
                    If IsNumeric(Me.txtpgrng.Text.Trim) = False Then 'Checks whether the single character is number
                        XtraMessageBox.Show(Me.txtpgrng.Text.Trim.Substring(iterate, 1) & Message("A196"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.txtpgrng.Focus()
                        Exit Try
                    End If
                ElseIf iterate <> 0 Then 'It checks whether successful character after the second one, is equal to a hyphen or comma
                    ' Example: in "1,-2" the hyphen at index 2 follows a comma, so the text is
                    ' rejected.
                    Select Case Me.txtpgrng.Text.Trim.Substring(iterate - 1, 1)
                        Case ",", "-"
                            Select Case Me.txtpgrng.Text.Trim.Substring(iterate, 1)
                                Case ",", "-"
                                    XtraMessageBox.Show("Invalid range.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Me.txtpgrng.Focus()
                                    Exit Try
                            End Select
                    End Select
                    If IsNumeric(Me.txtpgrng.Text.Trim.Substring(iterate, 1)) = False Then
                        If Not "-" = Me.txtpgrng.Text.Trim.Substring(iterate, 1) Then
                            If Not "," = Me.txtpgrng.Text.Trim.Substring(iterate, 1) Then
                                XtraMessageBox.Show(Me.txtpgrng.Text.Trim.Substring(iterate, 1) & Message("A196"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.txtpgrng.Focus()
                                Exit Try
                            End If
                        End If
                    End If
                Else
                    ' Index 0 must be a digit, which catches any leading character the start
                    ' checks above do not cover.
                    If Not IsNumeric(Me.txtpgrng.Text.Trim.Substring(iterate, 1)) Then
                        XtraMessageBox.Show(Me.txtpgrng.Text.Trim.Substring(iterate, 1) & Message("A196"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.txtpgrng.Focus()
                        Exit Try
                    End If
                End If
                iterate = iterate + 1
            End While
            ' With more hyphens than commas there must be exactly one more: "1-3,5-7" has 2
            ' hyphens and 1 comma and passes, while "1-3-5" has 2 and 0 and fails. When hyphens do
            ' not outnumber commas, no count check applies.
            If i > j Then
                If i <> j + 1 Then
                    XtraMessageBox.Show("Invalid range.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If
            End If
            Return True
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs txtpgrng_ChkRange for its messages; btnOK_Click repeats the range checks on its own
    ''' through chk_pg_range.
    ''' </summary>
    Private Sub txtpgrng_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpgrng.Validated
        Try
            txtpgrng_ChkRange()
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
