' Handlers for the main form's popup menus. One opens the focused PDF row in an editor dialog
' after a check-out. One rebuilds the flag submenu from FLAGMASTER each time it opens. One assigns
' the clicked flag to every selected grid row by replacing its FLAGASSIGN rows. All three work on
' gvActiveView and objDB. popFlag_Popup creates a button per flag and wires it to
' popCustomiseFlag_ItemClick, which finds the flag again by the button's caption, so menu captions
' must match FLGNAME values.
Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports DevExpress.XtraBars
Imports System.IO
Imports System.IO.File
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports System.ComponentModel.Design
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports FirebirdSql.Data.FirebirdClient
Imports System.Object
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System
Imports DevExpress.XtraGrid.Views.Base

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "



    Private Sub popEditpdfgrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditpdfgrid.ItemClick
        ' Declared outside the Try so the Finally block can dispose it whether or not the dialog
        ' was ever created.
        Dim pdfViewer As frmPdfEditor
        Try
            Dim temp As String
            Dim arrPath() As String
            Dim strTmpPdfFilePath As String

            temp = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            ' The first two characters of the row ID choose the handling; only "FL" rows act, and
            ' any other prefix falls through and does nothing.
            Select Case temp.Substring(0, 2)
                Case "FL"
                    temp = GetPath(temp, "N")
                    ' GetPath returns ">"-separated fields; a first field of "False" means the
                    ' lookup failed, so nothing is opened.
                    If temp.Split(">")(0) = "False" Then
                        Exit Sub
                    End If
                    arrPath = temp.Split(">")
                    ' The second field is the file name; only names ending in ".pdf" (any case)
                    ' open, others get message A122.
                    If arrPath(1).ToLower.EndsWith(".pdf") Then

                        ' The editor opens only when the check-out reports success.
                        If clsFile.CheckOut(True) = True Then
                            strTmpPdfFilePath = getXml("CheckoutPath")
                            ' The working copy is the configured CheckoutPath folder joined with
                            ' the file name, e.g. "C:\co" and "a.pdf" give "C:\co\a.pdf".
                            strTmpPdfFilePath = strTmpPdfFilePath & "\" & arrPath(1)

                            pdfViewer = New frmPdfEditor(arrPath(0), strTmpPdfFilePath, False, "")
                            pdfViewer.ShowDialog()

                            ' Runs after the modal dialog closes so the tab page reflects whatever
                            ' the editor changed.
                            FillTabPage()
                        End If

                    Else
                        XtraMessageBox.Show(Message("A122"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If

                Case Else
            End Select


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            If pdfViewer IsNot Nothing Then pdfViewer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Also receives clicks from the flag buttons built in popFlag_Popup, so e.Item.Caption is
    ''' either a customize caption or a flag name.
    ''' </summary>
    Private Sub popCustomiseFlag_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCustomiseFlag.ItemClick, popCustomizeFlag.ItemClick
        Try
            Dim j As Short
            Dim strfileId() As Integer
            Dim dtrdr As FbDataReader
            Dim flgImageId As Integer
            Dim strSql As String
            Dim flagId As String

            ' The customize items only open the flag maintenance dialog and return without
            ' touching any selection.
            If e.Item.Caption = popCustomiseFlag.Caption.ToString Or e.Item.Caption = "Customize &Flag..." Then
                Dim frmFlags As New frmFlag
                frmFlags.ShowDialog()
                frmFlags.Dispose()
                Exit Sub
            End If

            ' GetSelectedRows gives row handles, not data, so each value below is read through the
            ' view per handle.
            strfileId = objMain.gvActiveView.GetSelectedRows

            For j = 0 To strfileId.Length - 1
                ' Rows whose ID is empty are skipped entirely.
                If objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString <> "" Then
                    ' If several flags share this name, the last row read wins. If none match,
                    ' flagId stays Nothing and the row is skipped, keeping its flag.
                    dtrdr = objDB.cmdExecuteReader("select FLAGID,FLAGIMAGEID from FLAGMASTER where FLGNAME ='" & e.Item.Caption.Replace("'", "''") & "'")

                    While (dtrdr.Read())
                        flagId = dtrdr.Item("FLAGID")
                        flgImageId = dtrdr.Item("FLAGIMAGEID")
                    End While
                    dtrdr.Close()
                    If flagId Is Nothing Then Continue For


                    ' "DR" rows are keyed by their Path value in FOLDERID; the existing assignment
                    ' is deleted first so the row ends with only the new one.
                    If objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "DR" Then
                        objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("Path")).ToString.Replace("'", "''") & "'", Nothing, Nothing)
                        strSql = "Insert into FLAGASSIGN (FLAGID,FOLDERID) values('" & flagId.ToString & "','" & objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("Path")).ToString.Replace("'", "''") & "')"
                        objDB.cmdExecuteNonQuery(strSql, Nothing, Nothing)
                    Else
                        ' "FD" rows use their ID as FOLDERID, with the same delete-then-insert
                        ' replacement.
                        If objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FD" Then
                            objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString.Replace("'", "''") & "'", Nothing, Nothing)
                            strSql = "Insert into FLAGASSIGN (FLAGID,FOLDERID) values('" & flagId.ToString & "','" & objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString.Replace("'", "''") & "')"
                            objDB.cmdExecuteNonQuery(strSql, Nothing, Nothing)
                        Else
                            ' Every other row is treated as a file and keyed by FILEID.
                            objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FILEID ='" & objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString.Replace("'", "''") & "'", Nothing, Nothing)
                            strSql = "Insert into FLAGASSIGN (FLAGID,FILEID) values('" & flagId.ToString & "','" & objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString.Replace("'", "''") & "')"
                            objDB.cmdExecuteNonQuery(strSql, Nothing, Nothing)
                            ' A non-empty LinkTo value gets the same flag, so the linked file
                            ' shows the same flag.
                            If objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("LinkTo")).ToString <> "" Then
                                objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FILEID ='" & objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("LinkTo")).ToString.Replace("'", "''") & "'", Nothing, Nothing)
                                strSql = "Insert into FLAGASSIGN (FLAGID,FILEID) values('" & flagId.ToString & "','" & objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("LinkTo")).ToString.Replace("'", "''") & "')"
                                objDB.cmdExecuteNonQuery(strSql, Nothing, Nothing)
                            End If
                        End If
                    End If
                    ' Grid cells are updated directly so the new icon and name appear without
                    ' reloading the view.
                    objMain.gvActiveView.SetRowCellValue(strfileId(j), "FLAGICON", flgImageId)
                    objMain.gvActiveView.SetRowCellValue(strfileId(j), "FLAGNAME", e.Item.Caption)
                    ' The status caption shows the flag just applied; with several rows it is set
                    ' once per row to the same text.
                    objMain.BarStaticblnk.Caption = "Flag: " & e.Item.Caption
                    ' In thumbnail mode the thumbnail is redrawn, passing Path with "DR" for those
                    ' rows and the ID otherwise.
                    If blnthumbnail Then
                        If objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "DR" Then
                            ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("Path")).ToString, "2", strfileId(j), 0, "DR")
                        Else
                            ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(strfileId(j), objMain.gvActiveView.Columns("ID")).ToString, "2", strfileId(j), 0, "")
                        End If
                    End If

                End If

            Next


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' The menu is rebuilt on every popup, so flags added or renamed through frmFlag appear the
    ''' next time it opens.
    ''' </summary>
    Private Sub popFlag_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles popFlag.Popup
        Try
            Dim indx As Integer
            Dim j As Integer
            Dim dtrFlag As FbDataReader

            ' Clearing first keeps links from earlier popups from piling up before the two fixed
            ' items are re-added.
            popFlag.ItemLinks.Clear()

            popFlag.AddItem(popupClearFlag)
            popFlag.AddItem(popCustomiseFlag)

            dtrFlag = objDB.cmdExecuteReader("Select FlgName,FLAGIMAGEID from flagMaster order by upper(FLGNAME)")
            indx = 1
            ' New images are appended to imgMenu, so indexes start at its current count; with 10
            ' images already present, the first flag gets index 10 and the next 11.
            j = imgMenu.Images.Count
            While (dtrFlag.Read())

                ' FLAGIMAGEID is used as an index into ImgFlag.
                imgMenu.Images.Add(ImgFlag.Images(CInt(dtrFlag.Item(1))))
                popFlagAssign = New DevExpress.XtraBars.BarButtonItem
                popFlagAssign.Caption = dtrFlag.Item(0)
                ' Ids run 204, 205 and so on in name order.
                popFlagAssign.Id = 203 + indx
                popFlagAssign.Name = dtrFlag.Item(0)
                popFlag.AddItem(popFlagAssign)
                popFlag.Tag = dtrFlag.Item(0)
                popFlagAssign.ImageIndex = j
                j = j + 1
                ' Link 2 is the first flag after the two fixed items; BeginGroup draws a separator
                ' above it.
                If indx = 1 Then popFlag.ItemLinks(2).BeginGroup = True
                indx = indx + 1
                ' The shared handler uses the caption to find FLAGID, so the caption is set to
                ' FLGNAME.
                AddHandler popFlagAssign.ItemClick, AddressOf popCustomiseFlag_ItemClick

            End While
            dtrFlag.Close()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub


#End Region




End Class
End Namespace
