' Clears flags from the rows selected in the active grid, prompts for a PDF password, and checks a
' page-range string against the loaded PDF. Clearing a flag deletes FLAGASSIGN rows, then resets
' the row's flag cells and, in thumbnail mode, redraws its thumbnail. Both password prompts reuse
' the shared objfrmpswd dialog. After each wrong password they call themselves again, so the
' dialog returns until a valid password is entered or it is cancelled. Cancellation is reported
' through shared fields, not return values.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports System.Management
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports DevExpress.Data.Filtering


Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The two-letter ID prefix picks the delete key: FD matches FOLDERID to the ID, DR matches
    ''' FOLDERID to the row's Path, and FL matches FILEID to the ID and also to LinkTo when one is
    ''' set. Rows with an empty ID are skipped. There is a single Try, so an exception stops the
    ''' loop and later rows are left untouched.
    ''' </summary>
    Private Sub popupClearFlag_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupClearFlag.ItemClick
        Dim sItems As Array
        Dim item As Short
        Try
            sItems = objMain.gvActiveView.GetSelectedRows
            For item = 0 To sItems.Length - 1
                If objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString <> "" Then

                    If objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FD" Then
                        ' Single quotes are doubled so the value stays inside the SQL string
                        ' literal.
                        objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString.Replace("'", "''") & "'")
                    ElseIf objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "DR" Then
                        objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("Path")).ToString.Replace("'", "''") & "'")
                    ElseIf objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FL" Then
                        objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FILEID ='" & objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString.Replace("'", "''") & "'")
                        If objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("LinkTo")).ToString <> "" Then
                            objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FILEID ='" & objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("LinkTo")).ToString.Replace("'", "''") & "'")
                        End If
                    End If
                    ' Resets the grid cells directly so the row shows no flag without being
                    ' reloaded from the database.
                    objMain.gvActiveView.SetRowCellValue(sItems(item), "FLAGICON", -1)
                    objMain.gvActiveView.SetRowCellValue(sItems(item), "FLAGNAME", DBNull.Value)
                    objMain.BarStaticblnk.Caption = ""
                End If

                ' DR rows are identified to ChangeThumbnail by their Path, the same key their
                ' flags are deleted by above.
                If blnthumbnail = True AndAlso objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString <> "" Then
                    If objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "DR" Then
                        ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("Path")).ToString, "2", sItems(item), 0, "DR")
                    Else
                        ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(sItems(item), objMain.gvActiveView.Columns("ID")).ToString, "2", sItems(item), 0, "")
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub open_pswdDFile()
        Dim ret_val As Integer
        ' Sizes of 2 or less are taken as startup values, and the default location is kept.
        ' Example: a 1000x800 form and a 400x200 dialog give X = 500 - 200 = 300 and Y = 400 - 200
        ' - 2 = 198.
        If Me.Width > 2 AndAlso Me.Height > 2 Then ' checking for startup width and height value 
            objfrmpswd.Location = New Point(CInt(Me.Width / 2 - objfrmpswd.Width / 2), CInt(Me.Height / 2 - objfrmpswd.Height - 2)) ' im using -2 so the dialog will appear a little higher than the middle
        End If
        Select Case objfrmpswd.ShowDialog()
            Case DialogResult.OK
                ' Any nonzero result from Load is treated as a wrong password, and the dialog is
                ' shown again by recursion. The previous text is still in the box.
                ret_val = AxVSPDFEditmain.Load(strfladrs_pdf, objfrmpswd.Textbox1.Text.Trim)
                If ret_val <> 0 Then
                    XtraMessageBox.Show(Message("A211"), strDVTitle, MessageBoxButtons.OK)
                    Call open_pswdDFile()
                End If
            Case Else
                ' Cancelling sets blnpswd_notGiven so the caller can tell that no password was
                ' supplied.
                blnpswd_notGiven = True
        End Select
    End Sub

    ''' <summary>
    ''' Checks the password with IsPasswordOK without loading the file. The result goes back through
    ''' strmergepswd: the accepted password, or "#1" when the dialog is cancelled.
    ''' </summary>
    Private Function open_pswdDFile_merge(ByVal strflnm As String) As String
        Dim ret_val As Boolean
        Try
            If Me.Width > 2 AndAlso Me.Height > 2 Then ' checking for startup width and height value 
                objfrmpswd.Location = New Point(CInt(Me.Width / 2 - objfrmpswd.Width / 2), CInt(Me.Height / 2 - objfrmpswd.Height - 2)) ' im using -2 so the dialog will appear a little higher than the middle
            End If
            objfrmpswd.Textbox1.Text = ""
            Select Case objfrmpswd.ShowDialog()
                Case DialogResult.OK
                    ret_val = AxVSPDFEditmain.IsPasswordOK(strflnm, objfrmpswd.Textbox1.Text.Trim)
                    If ret_val = False Then
                        XtraMessageBox.Show(Message("A211"), strDVTitle, MessageBoxButtons.OK)
                        open_pswdDFile_merge(strflnm)
                    Else
                        strmergepswd = objfrmpswd.Textbox1.Text.Trim
                    End If
                Case Else
                    strmergepswd = "#1"
            End Select
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Collects the page numbers named in a comma-separated range and checks that each lies between
    ''' 1 and pageCount. For example, "1-3,7" gives 1, 3 and 7; with 5 pages, 7 fails and A195 is
    ''' shown, while 0 would show A200. Only the endpoints of each range are checked, and the first
    ''' failure returns False after its message.
    ''' </summary>
    Private Function Chk_page_Exists_splt(ByVal strPgRng As String)
        Dim splpg_enum As Object = New Object
        Dim pgsplt As String
        Dim objpgAL As ArrayList = New ArrayList
        Dim startsrt As String

        For Each pgsplt In strPgRng.Split(",")
            ' InStr returns the dash's position, and any nonzero position counts as True.
            If InStr(pgsplt, "-") Then
                For Each startsrt In pgsplt.Split("-")
                    objpgAL.Add(startsrt)
                Next
            Else
                objpgAL.Add(pgsplt)
            End If
        Next

        For Each splpg_enum In objpgAL
            If CInt(splpg_enum.ToString) > AxVSPDFEditmain.pageCount Then
                XtraMessageBox.Show(Me, Message("A195"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            ElseIf CInt(splpg_enum.ToString) <= 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If
        Next

        Return True
    End Function

End Class
End Namespace
