' A form that lists the stored versions of one container file and lets the user open, copy,
' delete, annotate or promote an older version to current. Loading resolves the file's stored path
' and calls Fill_Version, which combines the fileversion rows with one built row for the
' container's current version and binds them to the grid. Mouse, focus, selection and popup
' handlers enable the buttons and popup items by comparing the focused row's VERSION with maxVerNo
' and by reading chkOutflg. SetasCurrent, cmdDelete_Click and the note editing write to the
' database and the document store, then call Fill_Version to rebuild the grid. The fields
' verFileid, strpath and ext are scratch values that each handler overwrites before it uses them.
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DranoLia.MainModule
Namespace DranoLia
Public Class frmVersionViewer
    ''' <summary>
    ''' Container id of the file whose history is shown. Version rows belong to it when the first 10
    ''' characters of their fileid equal it, so a row whose id is exactly 10 characters long is the
    ''' container's own current row.
    ''' </summary>
    Public FileID As String
    ''' <summary>
    ''' Scratch values shared by the handlers: verFileid is a row's fileid, strpath a folder taken
    ''' from filepath, and ext a file extension including its dot.
    ''' </summary>
    Dim strcolname, verFileid, strpath, ext As String
    Private dsVersion As DataSet
    Private blnEditflag As Boolean
    Private boldblclick As Boolean
    ''' <summary>
    ''' Compared against "0" and "1" as strings, which Visual Basic converts to numbers. At 0 the
    ''' current-version rules below apply; at 1 double-click opens only stored versions.
    ''' </summary>
    Private chkOutflg As Int16
    Private sqlStr As String
    ''' <summary>
    ''' Value of Container.versions read by Fill_Version. The grid row whose VERSION equals it is
    ''' treated as the current file, so delete and promote are disabled for it.
    ''' </summary>
    Dim maxVerNo As Integer
    ''' <summary>
    ''' filepath is the first '&gt;'-separated part of GetPath for FileID. Its directory and its
    ''' last segment are used to build document-store paths.
    ''' </summary>
    Dim filepath, logoPath As String

    Public Sub New(ByVal FID As String)
        FileID = FID

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Wraps a value in single quotes for inline SQL and doubles any embedded quote, so O'Neil
    ''' becomes 'O''Neil'. Convert.ToString turns Nothing into an empty string, giving ''.
    ''' </summary>
    Private Shared Function QuoteText(ByVal value As Object) As String
        Return "'" & Convert.ToString(value).Replace("'", "''") & "'"
    End Function
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Promotion is refused with message A149 while IsCheckOut reports the file as checked out.
    ''' Otherwise the focused row is promoted.
    ''' </summary>
    Private Sub cmdCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCurrent.Click
        Try
            If IsCheckOut(FileID.ToString()) = True Then
                XtraMessageBox.Show(Message("A149"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                SetasCurrent()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The title set here is replaced by Fill_Version with one that contains the file name.
    ''' </summary>
    Private Sub frmVersionViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Version History"
            ' Only the first segment after splitting on '>' is kept. A path with no '>' is used
            ' whole.
            Dim arrContPath() As String = GetPath(FileID, "N").Split(">"c)
            filepath = arrContPath(0)
            Fill_Version()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds dsVersion from scratch on every call, which is how the grid picks up changes made
    ''' by promotion, deletion or note edits.
    ''' </summary>
    Private Sub Fill_Version()
        Dim dr As DataRow
        dsVersion = New DataSet
        ' Clearing the columns lets the grid create them again from the new table when DataSource
        ' is set further down. All later formatting addresses those columns by position.
        gvVersion.Columns.Clear()
        Dim dr1 As FbDataReader
        Dim daversion As New FbDataAdapter
        Dim flg As Boolean = False
        ' Popup items stay disabled until a right-click on a row, or popVersion_BeforePopup,
        ' enables them again.
        popCurrent.Enabled = False
        PopDelete.Enabled = False
        Try

            ' Column positions matter here. 0 is fileid, 1 is filename, 2 is the container size, 3
            ' is the version size as text, 4 is the created date, 5 is version, 6 is the version
            ' note, 7 is the container note, 8 is username and 9 is userid.
            sqlStr = "select fv.fileid,fc.filename,fc.FILESIZE,cast(fv.FILESIZE as varchar(1000)) ,fv.filecreatedate," & _
                                          "fv.version,fv.versionnote,fc.versionnote,u.username,fv.userid from fileversion fv," & _
                                          "container fc,usermaster u where fv.userid=u.userid and substring(fv.fileid from 1 for 10)=fc.fileid" & _
                                          " and  substring(fv.fileid from 1 for 10) =" & QuoteText(FileID)
            objDB.cmdDataset(sqlStr, dsVersion, "Details")


            sqlStr = "select versions from Container where fileid  =" & QuoteText(FileID)
            ' CInt fails on a NULL value, and the exception is caught and logged by the handler at
            ' the end.
            maxVerNo = CInt(objDB.cmdExecuteScalar(sqlStr))
            ' With one version or fewer, nothing can be deleted or promoted. The row count tested
            ' here is read before the rebuilt table is bound, so it reflects the grid's earlier
            ' binding, which is zero on first load.
            If maxVerNo <= 1 Then
                cmdDelete.Enabled = False
                cmdCurrent.Enabled = False
            ElseIf gvVersion.RowCount > 2 Then
                cmdDelete.Enabled = True
                cmdCurrent.Enabled = True
            Else
                cmdDelete.Enabled = False
                cmdCurrent.Enabled = False
            End If
            ' Reads the container's own record to add a row for the current version. This row
            ' carries maxVerNo as its version and the container size in both size columns.
            sqlStr = "select fc.fileid,fc.filename, fc.FILESIZE ,fc.filecreateddate,fc.versionnote,u.username,u.userid " _
                            & " from container fc,usermaster u where fc.fileid =" & QuoteText(FileID) & " and fc.versionowner =u.userid"
            dr1 = objDB.cmdExecuteReader(sqlStr)
            ' Only the first container row is used, because of the Exit While. If no row is
            ' returned, flg stays False and the method returns before binding.
            While dr1.Read
                dr = dsVersion.Tables("Details").NewRow
                dr("fileid") = dr1("FILEID")
                dr("Filename") = dr1("FILENAME")
                Me.Text = " Version History - " & dr1("FILENAME")
                dr(2) = dr1("filesize")
                dr(3) = dr1("filesize")
                dr("filecreatedate") = dr1("filecreateddate")
                dr("versionnote") = dr1("versionnote")
                dr("username") = dr1("username")
                dr("version") = maxVerNo
                dr("userid") = dr1("userid")
                dsVersion.Tables("Details").Rows.Add(dr)
                flg = True
                Exit While
            End While
            If flg = False Then
                Exit Sub
            End If
            Dim i As Integer
            Dim refsize As String
            ' Column 2 receives the numeric byte count parsed from the text in column 3, and
            ' column 3 is then replaced by a KB label.
            For i = 0 To dsVersion.Tables("Details").Rows.Count - 1
                dsVersion.Tables("Details").Rows(i)(2) = Val(dsVersion.Tables("Details").Rows(i)(3))
                refsize = dsVersion.Tables("Details").Rows(i)(2).ToString
                ' The size is divided by 1024 and CInt rounds half to even. 1536 bytes gives 1.5,
                ' which becomes "2 KB". 512 bytes gives 0.5, which rounds to 0 and is shown as "1
                ' KB".
                refsize = CInt(Val(refsize) / 1024).ToString()
                If refsize = "0" Then
                    dsVersion.Tables("Details").Rows(i)(3) = "1 KB"
                Else
                    dsVersion.Tables("Details").Rows(i)(3) = refsize.ToString + " KB"
                End If
            Next
            gdVersion.DataSource = dsVersion.Tables(0)
            gvVersion.OptionsView.ColumnAutoWidth = False

            gvVersion.Columns(4).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gvVersion.Columns(4).DisplayFormat.FormatString = "g"
            gvVersion.Columns(1).Caption = "File Name"
            gvVersion.Columns(3).Caption = "Size"
            gvVersion.Columns(4).Caption = "Created"
            gvVersion.Columns(5).Caption = "Ver#"
            gvVersion.Columns(6).Caption = "Version Notes"
            gvVersion.Columns(8).Caption = "Version Owner"
            gvVersion.Columns(9).Caption = "UserId"

            ' A VisibleIndex of -1 hides a column. The columns left visible appear in the order
            ' Ver#, Size, Created, Version Notes.
            gvVersion.Columns(0).VisibleIndex = -1
            gvVersion.Columns(1).VisibleIndex = -1
            gvVersion.Columns(2).VisibleIndex = -1

            gvVersion.Columns(3).VisibleIndex = 2
            gvVersion.Columns(5).VisibleIndex = 1
            gvVersion.Columns(4).VisibleIndex = 3
            gvVersion.Columns(6).VisibleIndex = 4
            gvVersion.Columns(7).VisibleIndex = -1
            gvVersion.Columns(8).VisibleIndex = -1
            gvVersion.Columns(9).VisibleIndex = -1

            gvVersion.Columns(3).Width = 65
            gvVersion.Columns(4).Width = 145
            gvVersion.Columns(5).Width = 60
            gvVersion.Columns(6).Width = 388
            gvVersion.Columns(3).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
            gvVersion.Columns(5).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            gvVersion.Columns(0).OptionsColumn.AllowEdit = False
            gvVersion.Columns(1).OptionsColumn.AllowEdit = False
            gvVersion.Columns(2).OptionsColumn.AllowEdit = False
            gvVersion.Columns(3).OptionsColumn.AllowEdit = False
            gvVersion.Columns(5).OptionsColumn.AllowEdit = False
            gvVersion.Columns(4).OptionsColumn.AllowEdit = False
            gvVersion.Columns(6).OptionsColumn.AllowEdit = False
            gvVersion.Columns(7).OptionsColumn.AllowEdit = False
            gvVersion.Columns(8).OptionsColumn.AllowEdit = False
            ' Sorting ascending by version puts the highest number last. Focusing the last row
            ' therefore starts the view on the current version.
            gvVersion.Columns(5).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            gvVersion.FocusedRowHandle = gvVersion.RowCount - 1
        Catch ex As Exception
            ' A reader error with exactly this text ends the method silently without logging.
            If Err.Description = "There are no data to read." Then Exit Sub
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Note editing unlocks only column 6, the version note, and opens the editor on the focused
    ''' cell. Editing is switched off again when the value is saved or the focused row
    ''' changes.
    ''' </summary>
    Private Sub popEditNotes_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditNotes.ItemClick
        Try
            gvVersion.OptionsBehavior.Editable = True
            Dim i As Int16
            For i = 0 To 6
                gvVersion.Columns(i).OptionsColumn.AllowEdit = False
            Next
            gvVersion.Columns(6).OptionsColumn.AllowEdit = True
            ' The grid must have focus before ShowEditor can open the in-place editor on the
            ' focused note cell.
            gvVersion.FocusRectStyle = Views.Grid.DrawFocusRectStyle.RowFocus
            gvVersion.FocusedColumn = gvVersion.Columns(6)
            strcolname = CStr(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(6)))
            gdVersion.Focus()
            gvVersion.ShowEditor()
            blnEditflag = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub Delete_Data()
        Try
            If XtraMessageBox.Show(Message("A56"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim i As Int16
                Dim selrowhandles() As Integer = gvVersion.GetSelectedRows()
                For i = 0 To selrowhandles.Length - 1
                    verFileid = CStr(gvVersion.GetRowCellValue(selrowhandles(i), gvVersion.Columns(0)))
                    ' strpath keeps its trailing backslash. For example, "Docs\Sub\a.pdf" gives
                    ' "Docs\Sub\".
                    strpath = filepath.Substring(0, filepath.LastIndexOf("\") + 1)
                    ext = CStr(gvVersion.GetRowCellValue(selrowhandles(i), gvVersion.Columns(1)))
                    ' The extension is taken from the last dot, so "report.v2.pdf" gives ".pdf",
                    ' and a name with no dot gives "".
                    If InStr(ext, ".") > 0 Then
                        ext = ext.Substring(ext.LastIndexOf("."))
                    Else
                        ext = ""
                    End If
                Next

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Promotes the focused version. The container's present file is archived as a new version, the
    ''' chosen version's file is copied into the container's place, and the container record takes
    ''' on that version's size, thumbnail, page count and a new note.
    ''' </summary>
    Private Sub SetasCurrent()
        If gvVersion.RowCount <= 0 Then Exit Sub
        Dim currentCursor As System.Windows.Forms.Cursor
        Dim tran_flg As Boolean
        Try
            ' The previous cursor is captured here and restored on every exit path: the
            ' note-length exit, success and failure.
            currentCursor = System.Windows.Forms.Cursor.Current
            Me.Cursor = Cursors.WaitCursor
            ext = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(1))
            verFileid = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(0))
            strpath = Path.GetDirectoryName(filepath)
            ext = Path.GetExtension(ext)
            Dim verfileobj As New clsVer_Audit
            Dim prevNote, prevDesc As String
            sqlStr = "select filesize,versionnote,filecreateddate,filedesc from container where fileid=" & QuoteText(FileID)
            Dim prevsize As Double
            Dim prevCreateDate As DateTime
            Dim dr As FbDataReader = objDB.cmdExecuteReader(sqlStr)
            If dr.Read = True Then
                prevsize = dr("filesize")
                prevNote = dr("versionnote")
                prevCreateDate = dr("filecreateddate")
                prevDesc = dr("filedesc")
            End If
            dr.Close()
            ' tran_flg records whether this method opened the transaction. When objDB.blnTran is
            ' already True, commit and rollback are left to whoever opened that transaction.
            If objDB.blnTran Then
                tran_flg = False
            Else
                tran_flg = True
                objDB.BeginTran()

            End If
            'Move container file to new versionid
            Dim verid As String
            ' The id returned by Addversion names the file into which the present container file
            ' is moved below. The existing note is passed as an empty string.
            verid = verfileobj.Addversion(filepath.Substring(filepath.LastIndexOf("\") + 1), strpath + "\" + filepath.Substring(filepath.LastIndexOf("\") + 1), CDbl(prevsize), prevCreateDate, False, "", "")
            Dim newSize As Double
            ' The new container size comes from the fileversion row of the version being promoted.
            newSize = CDbl(objDB.cmdExecuteScalar("select filesize from fileversion where fileid=" & QuoteText(verFileid)))
            Dim frmSave As New frmSaveSearch(1)
            frmSave.Text = "New version notes"
            frmSave.CancelButton = frmSave.SimpleButton2
            frmSave.lblMesg.Text = "Please enter notes for this version:"
            frmSave.btnOK.Left = frmSave.SimpleButton2.Left
            frmSave.SimpleButton2.Width = frmSave.btnOK.Width
            frmSave.SimpleButton2.Left = frmSave.btnOK.Left
            frmSave.btnOK.BringToFront()
            frmSave.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
            frmSave.AcceptButton = frmSave.btnOK
            ' MaxLength stops typing beyond 250 characters. The check after the dialog rolls back
            ' the transaction this method owns and exits if longer text still got in.
            frmSave.tbxSavesearch.Properties.MaxLength = 250
            frmSave.tbxSavesearch.Focus()
            frmSave.ShowDialog()
            If frmSave.tbxSavesearch.Text.Length > 250 Then
                XtraMessageBox.Show("Version notes should be less then 250 characters!", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Cursor = currentCursor
                frmSave.Dispose()
                If tran_flg Then
                    objDB.RollbackTran()
                End If
                Exit Sub
            End If

            ' All paths are built as strDocsPath\strpath\id+ext. The current file FileID+ext is
            ' first moved to verid+ext, and only then is the selected version's file placed under
            ' FileID+ext. This order keeps the old content from being overwritten.
            mySocket.FileMove(strDocsPath & "\" & strpath & "\" & FileID & ext, strDocsPath & "\" & strpath & "\" & verid & ext)
            mySocket.uploadfile(strDocsPath & "\" & strpath & "\" & verFileid & ext, strDocsPath & "\" & strpath & "\" & FileID & ext)
            Dim verThumb As Object
            sqlStr = "select thumbnail from fileversion where fileid=" & QuoteText(verFileid)
            ' The thumbnail and page count are copied from the promoted version so the container
            ' record describes the file now stored under FileID.
            verThumb = objDB.cmdExecuteScalar(sqlStr, True)

            Dim pagecount As Integer
            sqlStr = "select PageCount from fileversion where fileid=" & QuoteText(verFileid)
            pagecount = CInt(objDB.cmdExecuteScalar(sqlStr, True))

            ' Each date is formatted as MM-dd-yyyy H:mm:ss from GetServerDateTime. indexflg is set
            ' to N for the replaced content.
            sqlStr = "update container set filesize='" & newSize & "',filecreateddate = '" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',indexflg='N',"
            sqlStr &= "filemodifieddate = '" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',versionnote =" & QuoteText(frmSave.tbxSavesearch.Text) & ",versionowner=" & QuoteText(strUserId)
            ' The thumbnail is binary, so it is passed as the @blob_field parameter rather than
            ' written into the SQL text.
            sqlStr &= " ,PAGECOUNT = " & pagecount & ", thumbnail = @blob_field where fileid =" & QuoteText(FileID)
            Dim arrParams As New ArrayList
            Dim arrValues As New ArrayList
            arrParams.Add("blob_field")
            arrValues.Add(verThumb)
            objDB.cmdExecuteNonQuery(sqlStr, arrParams, arrValues)

            'VERSION AUDIT
            frmSave.Dispose()
            ' The audit event is added before the commit, so it is committed or rolled back
            ' together with the update when this method owns the transaction.
            AddEvent(FileID, AuditEvent.VersionCurrent)
            If tran_flg Then
                objDB.CommitTran()
            End If
            Me.Cursor = currentCursor

            ' The grid is reloaded only after the commit, so it shows the renumbered history and
            ' the new current row.
            Fill_Version()
            EditHashTable(Path.GetFileName(strpath), True)
            objMain.FillTabPage()

        Catch ex As Exception
            ' Any failure after BeginTran rolls back the transaction only when this method opened
            ' it. Files already moved by mySocket are not restored here.
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Me.Cursor = currentCursor
            If tran_flg Then
                objDB.RollbackTran()
            End If
        Finally
            gdVersion.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the row under the pointer and sets boldblclick, which gvVersion_DoubleClick needs
    ''' before it opens anything. A click outside any row clears boldblclick.
    ''' </summary>
    Private Sub gvVersion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvVersion.MouseUp
        Dim hitinfo As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Try
            hitinfo = gvVersion.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
            ' HitTest names are compared as text. Only a data cell or the row indicator counts as
            ' a row hit.
            If hitinfo.HitTest.ToString = "RowCell" Or hitinfo.HitTest.ToString = "RowIndicator" Then
                gvVersion.FocusedRowHandle = hitinfo.RowHandle
                boldblclick = True
                ' On right-click the delete and promote items are disabled for the current version
                ' (VERSION equal to maxVerNo) and whenever chkOutflg is not 0.
                ' popVersion_BeforePopup then copies the buttons' states over these items.
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    If chkOutflg = "0" Then
                        If gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSION")) = maxVerNo Then
                            PopDelete.Enabled = False
                            popCurrent.Enabled = False

                        Else
                            PopDelete.Enabled = True
                            popCurrent.Enabled = True

                        End If


                    Else
                        PopDelete.Enabled = False
                        popCurrent.Enabled = False
                    End If
                    popVersion.ShowPopup(System.Windows.Forms.Control.MousePosition)
                End If
            Else
                boldblclick = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Because rows are sorted ascending, the last row is the highest version. Selecting it, or
    ''' selecting every row, disables both buttons. Selecting several older rows keeps delete
    ''' enabled but disables promotion. For example, with four rows and rows 0 and 1 selected,
    ''' delete is on and promote is off.
    ''' </summary>
    Private Sub gvVersion_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles gvVersion.SelectionChanged
        Try
            If gvVersion.IsRowSelected(gvVersion.RowCount - 1) Then
                cmdCurrent.Enabled = False
                cmdDelete.Enabled = False
            Else
                cmdCurrent.Enabled = True
                cmdDelete.Enabled = True
            End If
            If gvVersion.SelectedRowsCount = gvVersion.RowCount Then
                cmdCurrent.Enabled = False
                cmdDelete.Enabled = False
            End If
            If gvVersion.SelectedRowsCount > 1 Then
                cmdCurrent.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves an edited version note. The current version's note is stored in Container, and an
    ''' older version's note is stored in the fileversion row that matches both fileid and version.
    ''' </summary>
    Private Sub gvVersion_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvVersion.CellValueChanged
        ' Quotes are doubled before the length test, so each apostrophe counts twice toward the
        ' 250 limit. Replace returns Nothing for an empty cell, which the next line turns into "".
        Dim versionNote As String = Replace(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSIONNOTE")), "'", "''")
        If versionNote Is Nothing Then versionNote = ""
        ' Text that is too long is cut to 249 characters, un-doubled, written back to the cell,
        ' and not saved in this pass.
        If versionNote.Length > 250 Then
            XtraMessageBox.Show(Message("A11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            versionNote = versionNote.Substring(0, 249)
            gvVersion.SetFocusedRowCellValue(gvVersion.Columns("VERSIONNOTE"), Replace(versionNote, "''", "'"))
            Exit Sub
        End If
        Try
            Dim dr As FbDataReader
            ' For the current row, the already doubled text is placed between quotes by hand. The
            ' older-row branch instead passes the raw cell value to QuoteText, which does its own
            ' doubling.
            If gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSION")) = maxVerNo Then
                sqlStr = "Update Container set " & " versionnote ='" & versionNote & "'"
                sqlStr &= " where Fileid = " & QuoteText(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID")))
                objDB.cmdExecuteNonQuery(sqlStr)

                sqlStr = "select * from container where fileid=" & QuoteText(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID")))
                dr = objDB.cmdExecuteReader(sqlStr)
                Dim arrPath(1) As String
                arrPath = GetPath(CStr(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID"))), "N").Split(">"c)
                Dim dsVersion As DataSet = Schema_dataset()
                Dim dr1 As DataRow
                While dr.Read()
                    dr1 = dsVersion.Tables("Container").NewRow
                    dr1(dsVersion.Tables("Container").Columns("fileid")) = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID"))
                    dr1(dsVersion.Tables("Container").Columns("filename")) = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(1))
                    dr1(dsVersion.Tables("Container").Columns("fileDesc")) = dr("FileDesc")
                    dr1(dsVersion.Tables("Container").Columns("VERSIONNOTE")) = versionNote
                End While
                dr.Close()
            Else
                ' The version number in the WHERE clause tells apart fileversion rows that share a
                ' fileid prefix.
                sqlStr = "Update fileversion set " & " versionnote =" & QuoteText(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSIONNOTE")))
                sqlStr &= " where Fileid = " & QuoteText(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID"))) & " and version = " & CInt(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSION")))
                objDB.cmdExecuteNonQuery(sqlStr)
            End If
            ' The note column is locked again after every save attempt that reaches this point.
            gvVersion.Columns("VERSIONNOTE").OptionsColumn.AllowEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same current-version rule as the right-click menu. A grid with a single row has
    ''' nothing to delete or promote, and setting Editable to False ends any open note edit when the
    ''' focus moves.
    ''' </summary>
    Private Sub gvVersion_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvVersion.FocusedRowChanged
        Try
            If chkOutflg = "0" Then
                If gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("VERSION")) = maxVerNo Then
                    cmdDelete.Enabled = False
                    cmdCurrent.Enabled = False
                Else
                    cmdCurrent.Enabled = True
                    cmdClose.Enabled = True
                    cmdDelete.Enabled = True
                End If
                If gvVersion.RowCount = 1 Then
                    cmdCurrent.Enabled = False
                    cmdDelete.Enabled = False
                End If


            End If
            ' This runs for every focus change, whatever chkOutflg holds.
            gvVersion.OptionsBehavior.Editable = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


    Private Sub popCurrent_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCurrent.ItemClick
        Try
            If IsCheckOut(FileID.ToString()) Then
                XtraMessageBox.Show(Message("A149"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                SetasCurrent()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the double-clicked version. A 10-character id is the container's own file, and a
    ''' longer id is a stored version. The file path is strDocsPath\strpath\verFileid+ext.
    ''' </summary>
    Private Sub gvVersion_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvVersion.DoubleClick

        Try
            ' boldblclick is set only when the preceding MouseUp landed on a row, so double-clicks
            ' on headers or empty space are ignored.
            If boldblclick = True Then
                If gvVersion.RowCount <= 0 Then Exit Sub
                If gvVersion.SelectedRowsCount > 1 Then Exit Sub
                ext = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(1))
                verFileid = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(0))
                strpath = Path.GetDirectoryName(filepath)
                Dim arrcontPath() As String = GetPath(FileID, "N").Split(">"c)
                ext = Path.GetExtension(ext)
                ' When chkOutflg is 1, only stored versions with ids longer than 10 characters
                ' open. When it is 0, every row opens.
                If (chkOutflg = "1" And verFileid.Length > 10) Or chkOutflg = "0" Then
                    Dim img As Byte()
                    If verFileid.Length = 10 Then
                        ' A scalar result whose text is "-1" is treated as no thumbnail. IIf
                        ' evaluates both branches, so the query runs in each of them.
                        img = IIf(objDB.cmdExecuteScalar("Select Thumbnail from CONTAINER WHERE FILEID =" & QuoteText(verFileid), False).ToString = "-1", Nothing, objDB.cmdExecuteScalar("Select Thumbnail from CONTAINER WHERE FILEID =" & QuoteText(verFileid), False))
                    Else
                        img = IIf(objDB.cmdExecuteScalar("Select Thumbnail from FILEVERSION WHERE FILEID =" & QuoteText(verFileid), False).ToString = "-1", Nothing, objDB.cmdExecuteScalar("Select Thumbnail from FILEVERSION WHERE FILEID =" & QuoteText(verFileid), False))
                    End If

                    ' Without a thumbnail, or when useDVPDFView is False, the file goes to
                    ' clsFile.FileOpen instead of the PDF preview dialog.
                    If img Is Nothing Or useDVPDFView = False Then
                        clsFile.FileOpen(strDocsPath & "\" & strpath & "\" & verFileid & ext, False, True, "")
                    Else
                        Dim objfile As New frmPreviewPdf(strDocsPath & "\" & strpath & "\" & verFileid & ext, 0, True)
                        Try
                            objfile.ShowDialog()
                        Catch ex As Exception
                            ' A failure inside the preview is logged. OptimizeMemory runs and
                            ' the dialog is still disposed.
                            WriteLog(ex.ToString())
                            OptimizeMemory()
                        End Try
                        objfile.Dispose()
                    End If

                    'VERSION AUDIT

                    If verFileid.Length = 10 Then AddEvent(FileID, AuditEvent.VersionView)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Puts an empty DataObject on the clipboard and records one path, the file's directory plus
    ''' the focused row's fileid with no extension, in arrCutCopyList, with strCutorCopy set to
    ''' "Copy".
    ''' </summary>
    Private Sub PopCopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PopCopy.ItemClick
        Try
            If gvVersion.RowCount < 0 Then Exit Sub
            Dim data As DataObject = New DataObject()
            Clipboard.SetDataObject(data)
            arrCutCopyList = New ArrayList
            arrCutCopyList.Add(Path.GetDirectoryName(filepath) & "\" & gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(0)))
            strCutorCopy = "Copy"
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub PopDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PopDelete.ItemClick
        cmdDelete_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Deletes every selected version after the A106 confirmation. For each row, the fileversion
    ''' record is deleted by fileid and then its file is removed from the document store.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim rowhandles() As Integer
        Dim deleteSql As String
        Try
            rowhandles = gvVersion.GetSelectedRows()
            Dim i As Int16
            'Deleting the selected version(s) 
            If XtraMessageBox.Show(Message("A106"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The selection is read again after the dialog closes, so rows selected while the
                ' prompt was open are included.
                Dim selrowhandles() As Integer = gvVersion.GetSelectedRows()
                For i = 0 To selrowhandles.Length - 1
                    verFileid = gvVersion.GetRowCellValue(selrowhandles(i), gvVersion.Columns(0))
                    ' strpath ends in a backslash here, so the file path joins strpath and the
                    ' fileid without a separator. For example, Docs\Sub\ plus an id and ".pdf"
                    ' gives Docs\Sub\<id>.pdf.
                    strpath = filepath.Substring(0, filepath.LastIndexOf("\") + 1)
                    ext = gvVersion.GetRowCellValue(selrowhandles(i), gvVersion.Columns(1))
                    If InStr(ext, ".") > 0 Then
                        ext = ext.Substring(ext.LastIndexOf("."))
                    Else
                        ext = ""
                    End If
                    deleteSql = "delete from fileversion where fileid=" & QuoteText(gvVersion.GetRowCellValue(selrowhandles(i), gvVersion.Columns(0)))
                    objDB.cmdExecuteNonQuery(deleteSql)
                    mySocket.FileDelete(strDocsPath & "\" & strpath & gvVersion.GetRowCellValue(selrowhandles(i), gvVersion.Columns(0)) & ext)
                Next
                Fill_Version()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
            ' The grid is reloaded after a failure too, so rows deleted before the error no longer
            ' appear.
            Fill_Version()
        End Try
    End Sub

    ''' <summary>
    ''' The popup items mirror the toolbar buttons, whose states the focus and selection handlers
    ''' have already set.
    ''' </summary>
    Private Sub popVersion_BeforePopup(ByVal sender As Object, ByVal e As EventArgs) Handles popVersion.BeforePopup
        Try
            PopDelete.Enabled = cmdDelete.Enabled
            popCurrent.Enabled = cmdCurrent.Enabled
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


End Class
End Namespace
