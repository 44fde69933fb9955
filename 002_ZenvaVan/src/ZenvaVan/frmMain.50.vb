' Handles main-form events for the profile panel, PDF page reordering, page navigation, file
' relations and shortcuts, the bottom-panel popup menu and version notes. Most handlers read the
' focused row of gvActiveView, check the CREATEVERSION right through FileFolderRight, and then
' either run SQL or a stored procedure through objDB or open a modal dialog. Reordering a PDF
' follows a fixed order: check out, load into AxVSPDFEditmain, reorder, then either save and check
' in or undo the checkout. Relation and shortcut changes remove their cached table from dsInfo and
' call TabInformation so the tab reloads. Caught errors are logged with WriteLog and shown only
' when show_error is set.
#Region "Imports"
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports System.Environment
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DVPIPE = DVProIPC
Imports Microsoft.SqlServer.Smo
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop
Imports DvPlugInServices
Imports DvPlugInServices.Interfaces
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports System.Runtime.InteropServices

#End Region

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Profile"

    ''' <summary>
    ''' Discards pending edits in ProfPropRightPanel and returns it to read-only, then disables and
    ''' hides the save and cancel buttons since nothing is left to commit.
    ''' </summary>
    Private Sub cmdcancelprof_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancelprof.Click
        Try
            ProfPropRightPanel.Cancel_prop()
            ProfPropRightPanel.AllowEdit = False
            objMain.cmdcancelprof.Enabled = False
            objMain.cmdsaveprof.Enabled = False
            ProfPropRightPanel.Show_lkpProfile = False
            objMain.cmdsaveprof.Visible = False
            objMain.cmdcancelprof.Visible = False

            ' The caption comes from tmpProfiletable when it has a row, otherwise from the panel's
            ' dtProp; if both are empty the caption is left unchanged.
            If tmpProfiletable.Rows.Count > 0 Then
                ' Ampersands are doubled because WinForms treats a single & as a mnemonic marker;
                ' a profile named "R&D" becomes "R&&D" and displays as R&D.
                grpProfile.Text = "Profile: " & Replace(tmpProfiletable.Rows(0).Item("ProfileName"), "&", "&&")
                ToolTipCtlProfile.SetToolTip(objMain.grpProfile, Replace(tmpProfiletable.Rows(0).Item("ProfileName"), "&", "&&"))
            Else
                If objMain.ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                    objMain.grpProfile.Text = "Profile: " & Replace(objMain.ProfPropRightPanel.dtProp.Rows(0).Item("ProfileName"), "&", "&&")
                    ToolTipCtlProfile.SetToolTip(objMain.grpProfile, Replace(objMain.ProfPropRightPanel.dtProp.Rows(0).Item("ProfileName"), "&", "&&"))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the PDF assembly dialog modally; its result is not acted on, and the form is disposed
    ''' once it closes.
    ''' </summary>
    Private Sub miPDFAssembly_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miPDFAssembly.ItemClick
        Try
            Dim objPDF As New frmPDFAssembly
            If objPDF.ShowDialog() = Windows.Forms.DialogResult.OK Then
            End If
            objPDF.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user reorder the pages of the focused PDF file: it is checked out, loaded into
    ''' AxVSPDFEditmain and edited in frmPDFReorderAdv, then checked in only when OK was chosen and
    ''' the document changed; a missing password, a cancelled dialog or an unchanged document undoes
    ''' the checkout instead.
    ''' </summary>
    Private Sub popReorderGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popReorderGrid.ItemClick
        Dim fpathArr() As String
        Dim path As String
        Dim frmreorder As frmPDFReorderAdv
        Try
            ' Only IDs starting with "FL" are handled; other rows fall through with no message. An
            ' ID shorter than two characters makes Substring throw, which lands in the Catch.
            Dim ID As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            Dim idpart As String = ID.Substring(0, 2)
            If idpart = "FL" Then
                ' GetPath returns a ">"-separated string; a first segment of "False" is treated as
                ' failure, and the second segment is used as the file name.
                path = GetPath(ID, "N")
                If path.Split(">")(0) = "False" Then
                    Exit Sub
                End If
                fpathArr = path.Split(">")
                ' The CREATEVERSION right on the row's security entry and owner is required,
                ' because the save path ends in CheckIn.
                If MainModule.FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), RIGHT.CREATEVERSION, Nothing, Nothing) Then
                    If fpathArr(1).ToLower.EndsWith(".pdf") Then
                        clsFile.CheckOut(True)
                        ' Nothing past this point runs unless blnCheckoutScan is True after the
                        ' checkout call.
                        If blnCheckoutScan = True Then
                            Dim fileloc, Fpath As String
                            fileloc = getXml("CheckoutPath")

                            Fpath = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path")
                            ' The local working copy is the configured CheckoutPath folder plus
                            ' the file name, e.g. a CheckoutPath of C:\Out and a name a.pdf give
                            ' C:\Out\a.pdf.
                            strfladrs_pdf = fileloc & "\" & fpathArr(1)

                            ' Clearing attributes such as read-only lets SaveEx write over this
                            ' file later.
                            System.IO.File.SetAttributes(strfladrs_pdf, System.IO.FileAttributes.Normal)

                            ' A nonzero result from Load is treated as a failure to open, and
                            ' open_pswdDFile is called to ask for a password; the code then reads
                            ' blnpswd_notGiven to decide whether to go on.
                            If AxVSPDFEditmain.Load(strfladrs_pdf, "") <> 0 Then
                                open_pswdDFile()
                            End If
                            ' Without a password the editor is reset and the checkout undone; the
                            ' flag is set back to False on both paths so the next call starts
                            ' clean.
                            If blnpswd_notGiven = True Then
                                blnpswd_notGiven = False
                                AxVSPDFEditmain.New()
                                clsFile.UndoCheckOut()
                                Exit Sub
                            End If
                            blnpswd_notGiven = False

                            frmreorder = New frmPDFReorderAdv(True)
                            If frmreorder.ShowDialog() = DialogResult.OK Then
                                ' Only a changed document is saved and checked in with
                                ' OpenMode.Reorder; the editor is reset with New before CheckIn
                                ' runs.
                                If AxVSPDFEditmain.Changed Then
                                    AxVSPDFEditmain.SaveEx(strfladrs_pdf, 1)
                                    AxVSPDFEditmain.New()
                                    clsFile.CheckIn(False, True, Nothing, clsFile.OpenMode.Reorder, "")

                                Else
                                    AxVSPDFEditmain.New()
                                    clsFile.UndoCheckOut()
                                End If

                            Else
                                AxVSPDFEditmain.New()
                                clsFile.UndoCheckOut()
                            End If
                            frmreorder.Dispose()

                        End If
                    End If
                Else
                    XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on every exit, including the early Exit Sub paths, so the cursor is restored
            ' and the editor is reset each time.
            DefaultCursorSB()
            AxVSPDFEditmain.New()
        End Try
    End Sub


    ''' <summary>
    ''' get_page takes False for the next page and True for the previous one.
    ''' </summary>
    Private Sub cmdNextPg_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNextPg.Click
        Try
            get_page(False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdPrevPg_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrevPg.Click
        Try
            get_page(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Paints both gradient colours of each flag cell with the panel background, so the cells blend
    ''' into pnlGenRight.
    ''' </summary>
    Private Sub vgdFlag_RecordCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraVerticalGrid.Events.GetCustomRowCellStyleEventArgs) Handles vgdFlag.RecordCellStyle
        e.Appearance.BackColor = pnlGenRight.BackColor
        e.Appearance.BackColor2 = pnlGenRight.BackColor
    End Sub


    ''' <summary>
    ''' Links the focused file or folder to items chosen in the vault dialog by inserting rows into
    ''' filefolderrelations, skipping the item itself, .lnk entries and relations that already
    ''' exist, then reloads the relation tab if it is showing.
    ''' </summary>
    Private Sub createrelation()
        Dim strfileName As String
        Dim strLastID As String
        Dim strRelatedID As String
        Try

            ' With a grid selection the ID column is used, except for IDs starting with "DR",
            ' where the Path column is used; with a tree selection the file-name part of the
            ' node's Path is the ID.
            If blnClickOnGrid Then
                strLastID = Me.gvActiveView.GetRowCellValue(Me.gvActiveView.FocusedRowHandle, Me.gvActiveView.Columns("ID"))
                If strLastID.StartsWith("DR") Then
                    strLastID = Me.gvActiveView.GetRowCellValue(Me.gvActiveView.FocusedRowHandle, Me.gvActiveView.Columns("Path"))
                End If
            Else
                strLastID = System.IO.Path.GetFileName(trvExplorer.FocusedNode("Path").ToString)
            End If

            frmOpVault = New OpenVault.frmOpenvault(strUserId, "RELATION", "", False, "*.msg", "DV", False, False)

            If frmOpVault.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' arrIDPath and arrNamePath are read with the same index, so item i of one is
                ' paired with item i of the other.
                For i As Integer = 0 To frmOpVault.arrIDPath.Count - 1
                    ' The related ID is the 10 characters right after the last backslash: for
                    ' "X\ABCDEFGHIJ.pdf" it is "ABCDEFGHIJ". Fewer than 10 characters there makes
                    ' Substring throw and ends the loop in the Catch.
                    strRelatedID = frmOpVault.arrIDPath(i).ToString.Substring(frmOpVault.arrIDPath(i).ToString.LastIndexOf("\") + 1, 10)
                    ' A selection equal to the current item would relate it to itself, so it is
                    ' skipped.
                    If strRelatedID = strLastID Then
                        Continue For
                    End If
                    If frmOpVault.arrNamePath(i).ToString.ToLower.EndsWith(".lnk") Then
                        Continue For
                    Else
                        Dim qry As IEnumerable(Of DataRow)
                        ' On the relation tab the cached Relation table is reused; elsewhere it is
                        ' loaded with GETALL (INTID 5) for strLastID and the current user before
                        ' checking for duplicates.
                        If TabInfo.SelectedTabPage.Name = "TPRELATION" Then
                            qry = From realtiontable In dsInfo.Tables("Relation")
                                  Where realtiontable.Field(Of String)("FILEFOLDERBELONGSTO") = strRelatedID

                        Else
                            arrParam = New ArrayList
                            arrValue = New ArrayList
                            arrParam.Add("INTID")
                            arrValue.Add(5)
                            arrParam.Add("FID")
                            arrValue.Add(strLastID)
                            arrParam.Add("UID")
                            arrValue.Add(strUserId)
                            objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "Relation", Nothing)
                            qry = From realtiontable In dsInfo.Tables("Relation")
                                  Where realtiontable.Field(Of String)("FILEFOLDERBELONGSTO") = strRelatedID
                        End If
                        ' The LINQ query runs here; a related ID already present in
                        ' FILEFOLDERBELONGSTO is not inserted again. Single quotes are doubled so
                        ' IDs containing ' stay inside the SQL string literals.
                        If qry.Count <= 0 Then
                            strfileName = frmOpVault.arrNamePath(i).ToString
                            objDB.cmdExecuteNonQuery("insert filefolderrelations (filefolderid,filefolderbelongsto) values('" & Replace(strLastID, "'", "''") & "','" & Replace(strRelatedID, "'", "''") & "')", Nothing, Nothing, Nothing, Nothing)
                        End If

                    End If
                Next
                ' Dropping the cached Relation table makes the next TabInformation call load fresh
                ' rows, including those just inserted.
                If dsInfo.Tables("Relation") IsNot Nothing AndAlso dsInfo.Tables.Contains("Relation") Then
                    dsInfo.Tables.Remove("Relation")
                End If
                If TabInfo.SelectedTabPage.Name.ToUpper = "TPRELATION" Then
                    TabInformation("TPRELATION", "")
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the bottom-panel link according to the selected info tab: the relation tab creates
    ''' relations, the shortcuts tab links the focused file to a file picked in the vault dialog,
    ''' and other tabs do nothing.
    ''' </summary>
    Private Sub btnBtmPnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hypbtmpnl.OpenLink
        Dim sname, snote, strfileID As String
        Dim intShortcutPgcnt As Integer
        Dim intOldID As String
        Dim strsearch As String

        Try

            strsearch = TabInfo.SelectedTabPage.Name.ToUpper
            If strsearch = "TPRELATION" Then
                createrelation()
                Exit Sub
            End If

            If strsearch = "TPSHORTCUTS" Then


                intOldID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("ID"))

                ' Shortcuts are only made from file rows, whose IDs start with "FL".
                If intOldID.Substring(0, 2) <> "FL" Then
                    Exit Sub
                End If
                ' CREATEVERSION is required on the source here and again on the chosen destination
                ' below; failing either check shows message A49.
                If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), RIGHT.CREATEVERSION, Nothing, Nothing) = True Then
                    sname = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Name"))
                    If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Notes")) IsNot DBNull.Value Then
                        snote = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Notes"))
                    End If
                    If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("PageCount")) IsNot DBNull.Value Then
                        intShortcutPgcnt = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("PageCount"))
                    End If

                    frmOpVault = New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, False)

                    If frmOpVault.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' LastID is the destination picked in the vault dialog; its own SecurityID
                        ' and OwnerID drive the second rights check.
                        strfileID = frmOpVault.LastID

                        If FileFolderRight(frmOpVault.SecurityID, frmOpVault.OwnerID, RIGHT.CREATEVERSION, Nothing, Nothing) Then
                            Dim arrParam As New ArrayList
                            Dim arrValue As New ArrayList
                            arrParam.Add("SRCFID")
                            arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                            arrParam.Add("DESTFID")
                            arrValue.Add(strfileID)
                            ' CREATE_LINK receives the focused row ID as source and the picked
                            ' file as destination; EditHashTable is then called for the
                            ' destination.
                            objDB.storeProcedureNonQuery("CREATE_LINK", arrParam, arrValue)
                            EditHashTable(strfileID, True)

                            ' The cached Shortcuts table is cleared and removed so TabInformation
                            ' rebuilds it with the new link.
                            If dsInfo.Tables.Contains("Shortcuts") Then
                                dsInfo.Tables("Shortcuts").Clear()
                                dsInfo.Tables("Shortcuts").Columns.Clear()
                                dsInfo.Tables.Remove("Shortcuts")
                            End If

                            TabInformation("TPSHORTCUTS", "")

                        Else
                            XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    frmOpVault.Dispose()
                Else
                    XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

	Private Sub gvRelation_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvRelation.DoubleClick
		Try

		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub

	Private Sub DockPanelProfile_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DockPanelProfile.VisibleChanged
		Try
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub

	''' <summary>
	''' Runs for each value cell painted, so change_skin is called on every repaint of the grid.
	''' </summary>
	Private Sub vgdFlag_CustomDrawRowValueCell(ByVal sender As Object, ByVal e As DevExpress.XtraVerticalGrid.Events.CustomDrawRowValueCellEventArgs) Handles vgdFlag.CustomDrawRowValueCell
		change_skin()
	End Sub

	''' <summary>
	''' Shows or hides bottom-panel popup items for the named grid; names are matched exactly, so
	''' any other name leaves every item unchanged. The GDRELATION branch does not set CheckIn or
	''' UndoCheckout, so they keep whatever state they had.
	''' </summary>
	Private Sub visibility_PopBtmPnl(ByVal gridname As String)
		Try

			If gridname = "GDVERSION" Then
				popbtmCopyVer.Visibility = BarItemVisibility.Always
				popbtmDel.Visibility = BarItemVisibility.Always
				popbtmDelShrt.Visibility = BarItemVisibility.Never
				popbtmEditVerNt.Visibility = BarItemVisibility.Always
				popbtmMkCrnt.Visibility = BarItemVisibility.Always
				popbtmOpenLoc.Visibility = BarItemVisibility.Never

				popbtmview.Visibility = BarItemVisibility.Always
				popbtmCheckout.Visibility = BarItemVisibility.Never
				popbtmRmvRel.Visibility = BarItemVisibility.Never
				popbtmCheckIn.Visibility = BarItemVisibility.Never
				popbtmUndoCheckout.Visibility = BarItemVisibility.Never
				popbtmProperties.Visibility = BarItemVisibility.Never


			ElseIf gridname = "GDRELATION" Then
				popbtmCopyVer.Visibility = BarItemVisibility.Never
				popbtmDel.Visibility = BarItemVisibility.Never
				popbtmDelShrt.Visibility = BarItemVisibility.Never
				popbtmEditVerNt.Visibility = BarItemVisibility.Never
				popbtmMkCrnt.Visibility = BarItemVisibility.Never
				popbtmOpenLoc.Visibility = BarItemVisibility.Always

				popbtmview.Visibility = BarItemVisibility.Never
				popbtmCheckout.Visibility = BarItemVisibility.Always
				popbtmRmvRel.Visibility = BarItemVisibility.Always
				popbtmProperties.Visibility = BarItemVisibility.Always

			ElseIf gridname = "GDSHORTCUTS" Then
				popbtmCopyVer.Visibility = BarItemVisibility.Never
				popbtmDel.Visibility = BarItemVisibility.Never
				popbtmDelShrt.Visibility = BarItemVisibility.Always
				popbtmEditVerNt.Visibility = BarItemVisibility.Never
				popbtmMkCrnt.Visibility = BarItemVisibility.Never
				popbtmOpenLoc.Visibility = BarItemVisibility.Always

				popbtmview.Visibility = BarItemVisibility.Never
				popbtmCheckout.Visibility = BarItemVisibility.Never
				popbtmRmvRel.Visibility = BarItemVisibility.Never
				popbtmCheckIn.Visibility = BarItemVisibility.Never
				popbtmUndoCheckout.Visibility = BarItemVisibility.Never
				popbtmProperties.Visibility = BarItemVisibility.Never

			End If

		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub

	''' <summary>
	''' Saves an edited version note: the note of the highest version is stored in Container, that
	''' of any older version in fileversion, and the note column is locked again afterwards.
	''' </summary>
	Private Sub gvVersion_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvVersion.CellValueChanged
		Dim value As Integer
		Dim maxversion As Object
		Dim note As String
		Dim sqlstr As String
		Try

			' Quotes are doubled before measuring, so a note of 249 characters with two
			' apostrophes counts as 251 and is rejected. Replace gives Nothing for an empty value,
			' which the next lines turn into an empty string.
			note = Replace(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSIONNOTE")), "'", "''")
			If note Is Nothing Then
				note = ""
			End If


			' An over-long note is cut to its first 249 characters, written back with quotes
			' restored, and not saved; the Exit Sub also skips locking the column, so the user can
			' keep editing.
			If note.Length > 250 Then
				XtraMessageBox.Show(Message("A11"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
				note = note.Substring(0, 249)
				gvVersion.SetFocusedRowCellValue(gvVersion.Columns("VERSIONNOTE"), Replace(note, "''", "'"))
				Exit Sub
			Else
				' The highest versnumber in the cached VERSION table marks the current version; an
				' empty table makes Max return Nothing, and value stays 0.
				maxversion = (From versiontbl In dsInfo.Tables("VERSION") Select versiontbl("versnumber")).Max
				If maxversion IsNot Nothing Then
					value = CInt(maxversion)
				End If

				' With versions 1, 2 and 3, editing row 3 updates Container by FILEID, while
				' editing row 2 updates the fileversion row whose version is 2.
				If gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, "VERSION") = value Then
					sqlstr = "Update Container set " & " versionnote =" & "'" & note & "'" & " where " & "Fileid" & " = " & "'" & Replace(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID")).ToString.Trim, "'", "''") & "'"
					objDB.cmdExecuteNonQuery(sqlstr, Nothing, Nothing, Nothing, Nothing)
				Else
					' This branch reads VERSIONNOTE from the grid again and doubles its quotes
					' itself, and formats the version with the invariant culture so the number
					' carries no culture-specific separators.
					sqlstr = "Update fileversion set " & " versionnote =" & "'" & Replace(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSIONNOTE")), "'", "''") & "'" & " where " & "Fileid" & " = " & "'" & Replace(Convert.ToString(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID"))), "'", "''") & "' and version = " & CLng(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSION"))).ToString(Globalization.CultureInfo.InvariantCulture)
					objDB.cmdExecuteNonQuery(sqlstr, Nothing, Nothing, Nothing, Nothing)
				End If


			End If
			Me.gvVersion.Columns("VERSIONNOTE").OptionsColumn.AllowEdit = False
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub

End Class
End Namespace
