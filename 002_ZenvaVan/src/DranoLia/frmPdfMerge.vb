' Dialog that lets the user pick a document from the vault, count its pages and choose a page
' range and an insert position, which the caller reads from the public fields after
' DialogResult.OK. Picking a file copies the stored document to a temp path, loads it with
' VSPDFDoc and stores the page count in p. Leaving the range box runs chk_pg_range, which only
' checks the text's shape and shows a message. OK then checks each number against p, so a file
' must be loaded before a range can pass.
Imports DevExpress.XtraEditors
Imports VSPDFEditorX

Namespace DranoLia
Public Class frmPdfMerge
    ''' <summary>
    ''' Set only by the Boolean constructor; Load uses it to decide which insert-position items
    ''' radgrpPos shows.
    ''' </summary>
    Dim blnFromMain1 As Boolean = False
    Dim strfilename As String

    ''' <summary>
    ''' Index of the chosen radgrpPos item, set on OK; what each index means depends on the item
    ''' list Load installed.
    ''' </summary>
    Public intInsertPos As Integer
    Public strPgRng As String
    ''' <summary>
    ''' Holds the range text split into single numbers; every exit from btnOk_Click clears it, so
    ''' repeated clicks start empty.
    ''' </summary>
    Dim arrPgno As New ArrayList
    ''' <summary>
    ''' Temp path the chosen document is copied to and loaded from.
    ''' </summary>
    Public strfladrs As String
    ''' <summary>
    ''' Page count of the loaded document; it stays 0 until a file is loaded.
    ''' </summary>
    Dim p As Integer
    Dim strtemp() As String
    Dim strtemp1() As String
    Dim strFileId As String
    Dim str1 As String
    Dim str As String
    Dim item As Object = New Object()
    Dim objopenvault As Openvault.frmOpenvault

#Region "Submit data"
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If btnfilename.Text.Trim = "" Then
                XtraMessageBox.Show(Me, MainModule.Message("A125"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                If RdgPgRng.SelectedIndex = 1 Then
                    If txtPgRng.Text = "" Then
                        XtraMessageBox.Show(Me, MainModule.Message("A202"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        ' Splits on commas, then splits hyphenated parts into their two ends, so
                        ' "1-3,5" gives "1", "3" and "5". Only these numbers are range-checked,
                        ' not the pages between the ends.
                        strtemp = txtPgRng.Text.Split(CType(",", Char))
                        For Each str In strtemp
                            If InStr(str, "-") <> 0 Then
                                strtemp1 = str.Split(CType("-", Char))
                                For Each str1 In strtemp1
                                    arrPgno.Add(str1)
                                Next
                            Else
                                arrPgno.Add(str)
                            End If
                        Next

                        ' Each number must lie in 1..p; with p = 4, "2-6" fails on "6" with A195.
                        ' A non-numeric token makes CInt throw, and the Catch clears the list and
                        ' keeps the dialog open.
                        For Each item In arrPgno
                            If CInt(item.ToString) > p Then
                                XtraMessageBox.Show(Me, MainModule.Message("A195"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtPgRng.Focus()
                                txtPgRng.SelectAll()
                                arrPgno.Clear()
                                Exit Sub
                            ElseIf CInt(item.ToString) <= 0 Then
                                XtraMessageBox.Show(Me, MainModule.Message("A200"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtPgRng.Focus()
                                txtPgRng.SelectAll()
                                arrPgno.Clear()
                                Exit Sub
                            End If
                        Next
                    End If
                Else
                    ' With "all pages" selected the range becomes the whole document, e.g. "1-12"
                    ' for a 12-page file.
                    strPgRng = "1-" & p
                End If
            End If
            arrPgno.Clear()
            ' Saves the position index just before closing with OK.
            intInsertPos = radgrpPos.SelectedIndex
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            arrPgno.Clear()
            WriteLog(ex.ToString())
            If Show_Error = True Then MsgBox(ex.ToString())
        End Try
    End Sub
#End Region

#Region "Page Range Validation"
    ''' <summary>
    ''' Reads txtPgRng directly; the strPg argument is not used. Exit Function and the Catch both
    ''' return the Boolean default, False, so only empty or well-formed text reaches True.
    ''' </summary>
    Private Function chk_pg_range(ByVal strPg As String) As Boolean
        Dim index As Integer
        Dim intComma As Integer, intHypen As Integer
        Try
            index = 0
            If txtPgRng.Text.Trim() <> "" Then
                ' Rejects text that begins with "-" or "," or ends with either, before the
                ' character scan.
                If txtPgRng.Text.Trim().StartsWith("-") Then
                    XtraMessageBox.Show(MainModule.Message("A200"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPgRng.Focus()
                    Exit Function
                ElseIf txtPgRng.Text.Trim().StartsWith(",") Then
                    XtraMessageBox.Show(MainModule.Message("A203"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPgRng.Focus()
                    Exit Function
                ElseIf txtPgRng.Text.Trim().EndsWith(",") OrElse txtPgRng.Text.Trim().EndsWith("-") Then
                    XtraMessageBox.Show("Invalid range.", MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPgRng.Focus()
                    Exit Function
                End If
                ' Scans one character at a time, counting hyphens and commas. The first character
                ' must be a digit. Later characters must be a digit or a separator, and two
                ' separators may not touch, so ",,", ",-", "-," and "--" are all rejected.
                While (index < txtPgRng.Text.Trim().Length)
                    Dim temp As String
                    temp = txtPgRng.Text.Trim().Substring(index, 1)
                    Select Case temp
                        Case "-"
                            intHypen = intHypen + 1
                        Case ","
                            intComma = intComma + 1
                    End Select
                    ' A one-character entry must be a number.
                    If txtPgRng.Text.Trim().Length = 1 Then
                        If Not (IsNumeric(txtPgRng.Text.Trim())) Then
                            XtraMessageBox.Show(temp & MainModule.Message("A196"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtPgRng.Focus()
                            Exit Function
                        End If
                    Else
                        If Not (index = 0) Then

                            Dim bef As String = txtPgRng.Text.Trim().Substring(index - 1, 1)
                            If (bef = "," AndAlso temp = ",") OrElse (bef = "," AndAlso temp = "-") OrElse (bef = "-" AndAlso temp = ",") OrElse (bef = "-" AndAlso temp = "-") Then
                                XtraMessageBox.Show("Invalid range.", MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtPgRng.Focus()
                                Exit Function
                            ElseIf (Not (IsNumeric(temp))) AndAlso temp <> "-" AndAlso temp <> "," Then
                                XtraMessageBox.Show(temp & MainModule.Message("A196"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtPgRng.Focus()
                                Exit Function
                            End If
                        Else
                            If (Not (IsNumeric(temp))) Then
                                XtraMessageBox.Show(temp & MainModule.Message("A196"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtPgRng.Focus()
                                Exit Function
                            End If
                        End If
                    End If
                    index = index + 1
                End While
                ' If there are more hyphens than commas, there must be exactly one more. "1-3-5"
                ' (2 hyphens, 0 commas) fails, while "1-3" (1, 0) and "1-3-5,7" (2, 1) pass.
                If (intHypen > intComma) AndAlso intHypen <> intComma + 1 Then
                    XtraMessageBox.Show("Invalid range.", MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPgRng.Focus()
                    Exit Function
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MsgBox(ex.ToString())
        End Try
    End Function
#End Region

#Region "Close Form"
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Open Vault"
    ''' <summary>
    ''' Opens the vault picker and uses only the first selected item: its name path for display and
    ''' the temp copy, and its ID path to find the stored file.
    ''' </summary>
    Private Sub btnfilename_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnfilename.ButtonClick
        Try
            objopenvault = New Openvault.frmOpenvault(MainModule.strUserId, "APPEND_PDF_VISAGE", "", False, "*.msg", "DV", False)
            If objopenvault.ShowDialog = Windows.Forms.DialogResult.OK Then
                strfilename = CStr(objopenvault.arrNamePath.Item(0))
                strFileId = CStr(objopenvault.arrIDPath.Item(0))
                ' Checks existence using only the last segment of the ID path.
                If MainModule.IsFileFolderExist(System.IO.Path.GetFileName(strFileId)) Then
                    ' Keeps the name path from its first backslash onward under a "Melranex"
                    ' folder in the temp directory. A name path with no backslash makes Substring
                    ' throw, which goes to the outer Catch.
                    strfladrs = System.IO.Path.GetTempPath() & "Melranex\" & objopenvault.arrNamePath(0).ToString.Substring(objopenvault.arrNamePath(0).ToString.IndexOf("\"))
                    ' Clears the name and page label first, so a failed copy or load leaves no
                    ' stale file name or count.
                    btnfilename.Text = ""
                    lblTlPgs.Text = "Total pages: "
                    If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strfladrs)) = False Then
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strfladrs))
                    End If
                    Try
                        ' The stored document is named by its file ID plus the lower-cased
                        ' extension of the display name; the copy overwrites any earlier temp
                        ' copy.
                        If MainModule.IsFileFolderPhysicallyExist(MainModule.strDocsPath & "\" & strFileId & System.IO.Path.GetExtension(strfilename).ToLower) Then
                            IO.File.Copy(MainModule.strDocsPath & "\" & strFileId & System.IO.Path.GetExtension(strfilename).ToLower, strfladrs, True)
                        Else
                            btnfilename.Text = ""
                            lblTlPgs.Text = "Total pages: "
                            XtraMessageBox.Show(MainModule.Message("A43"), MainModule.strDVTitle, MessageBoxButtons.OK)
                            Exit Sub
                        End If
                    Catch ex As Exception
                        btnfilename.Text = ""
                        lblTlPgs.Text = "Total pages: "
                        Exit Sub
                    End Try
                    ' The file name is shown only after the load and page count succeed, so
                    ' btnOk's non-empty file-name check means p holds this file's page count.
                    Dim objPdfDocument As New VSPDFDoc
                    objPdfDocument.loadFromFile(strfladrs, "")
                    p = objPdfDocument.getPageCount()
                    btnfilename.Text = CStr(objopenvault.arrNamePath.Item(0))
                    lblTlPgs.Text = "Total pages: " + p.ToString
                Else
                    XtraMessageBox.Show(MainModule.Message("A43"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MsgBox(ex.ToString())
        Finally
            ' Runs on every path out of the handler, including the early Exit Sub branches.
            objopenvault.Dispose()
        End Try
    End Sub
#End Region

#Region "File Checkout"
    ''' <summary>
    ''' Checks out one file. It builds a one-row table with ID (last segment of strIDPath), path and
    ''' Name columns and passes the row to clsCheckInCheckout.Checkout. It returns False if the file
    ''' is missing or already checked out, and the Catch also returns False.
    ''' </summary>
    Private Function flchkout(ByVal strIDPath As String, ByVal strFileName As String) As Boolean
        Dim chkout As clsCheckInCheckout
        Dim arr() As String
        Dim strpath As String
        Try
            Dim dRow As DataRow
            Dim dt As DataTable
            strpath = System.IO.Path.GetFileName(strIDPath)
            chkout = New clsCheckInCheckout(False)
            chkout.SetCheckoutParameter(False, False, False)
            If strpath.ToString() <> "" AndAlso MainModule.IsFileFolderExist(strpath.ToString()) = True Then
                If MainModule.IsCheckOut(strpath.ToString()) = False Then
                    dt = New DataTable
                    dt.Columns.Add("ID")
                    dt.Columns.Add("path")
                    dt.Columns.Add("Name")

                    dRow = dt.NewRow()
                    dRow.Item("ID") = strpath
                    dRow.Item("Name") = strFileName
                    dRow.Item("path") = strIDPath

                    chkout.Checkout(dRow)
                Else
                    XtraMessageBox.Show("File" & MainModule.Message("A94"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            Else
                XtraMessageBox.Show(MainModule.Message("A43"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            chkout = Nothing
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Function
#End Region

    Sub New()
        InitializeComponent()
    End Sub

#Region "Open Vault"
    ''' <summary>
    ''' Pass True to get the four insert-position items in Load instead of the designer's items.
    ''' </summary>
    Sub New(ByVal blnFromMain As Boolean)
        InitializeComponent()
        blnFromMain1 = blnFromMain
    End Sub
#End Region

#Region "Form Load"
    ''' <summary>
    ''' When opened from main, replaces the position items with four insert choices and selects
    ''' "after last page" (index 1). Otherwise it keeps the designer items and selects index 0.
    ''' </summary>
    Private Sub frmAddPdf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If blnFromMain1 = True Then
                radgrpPos.Properties.Items.Clear()
                radgrpPos.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Insert pages after first page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages after last page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages before first page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages before last page")})
                radgrpPos.SelectedIndex = 1
            Else
                radgrpPos.SelectedIndex = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MsgBox(ex.ToString())
        End Try
    End Sub
#End Region

#Region "Select All Page"
    ''' <summary>
    ''' Index 0 means all pages: the box is disabled and emptied. Index 1 enables it for a custom
    ''' range.
    ''' </summary>
    Private Sub RdgPgRng_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdgPgRng.SelectedIndexChanged
        Try
            If RdgPgRng.SelectedIndex = 0 Then
                txtPgRng.Enabled = False
                txtPgRng.Text = ""
            ElseIf RdgPgRng.SelectedIndex = 1 Then
                txtPgRng.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MsgBox(ex.ToString())
        End Try
    End Sub
#End Region

#Region "Valid Page Range"
    ''' <summary>
    ''' Runs after focus leaves the range box. The result is not used here, so a bad range only
    ''' shows a message and refocuses the box; btnOk_Click does its own number checks.
    ''' </summary>
    Private Sub txtPgRng_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPgRng.Validated
        Try
            chk_pg_range(txtPgRng.Text.Trim())
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MsgBox(ex.ToString())
        End Try
    End Sub
#End Region

End Class
End Namespace
