' Shows the version history of one stored file in a grid and lets the user view, copy, delete,
' annotate or restore any version. Fill_Version reads the older versions from the fileversion
' table, adds the current version from the container table, and binds and lays out the grid; most
' actions finish by calling it again to reload. File operations go over the shared socket as text
' commands whose fields end with ">", while metadata changes go through objDB. The mouse, focus
' and selection handlers decide which popup items are enabled. Fields such as verFileid, strpath
' and ext are reused as scratch values by whichever action runs.
#Region "Imports"
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports System.IO
Imports GalbeRio.ModMain
#End Region

Namespace ZenvaVan
Partial Public Class frmVersionViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Id of the file whose history is shown; queries match it against the first ten characters of
    ''' each fileversion id.
    ''' </summary>
    Public FileID As String
    ''' <summary>
    ''' Holds the note text of the focused row at the moment note editing starts.
    ''' </summary>
    Private strcolname As String
    ''' <summary>
    ''' Version id of the row being acted on, set by the copy, delete, restore and open actions.
    ''' </summary>
    Private verFileid As String
    ''' <summary>
    ''' Folder of the stored physical files. Delete builds it with a trailing backslash, while
    ''' restore and open use GetDirectoryName, which leaves the backslash off.
    ''' </summary>
    Private strpath As String
    ''' <summary>
    ''' Extension, including its dot, used to build physical file names on the storage side.
    ''' </summary>
    Private ext As String

#Region "Local Datasets"
    ''' <summary>
    ''' Grid source: table "Details" holds the older versions plus one added row for the current
    ''' version.
    ''' </summary>
    Dim dsVersion As DataSet
#End Region

#Region "Local Variables"
    ''' <summary>
    ''' Set after note editing begins in popEditNotes_ItemClick.
    ''' </summary>
    Private blnEditflag As Boolean
    ''' <summary>
    ''' True only when the last mouse-up landed on a row cell or row indicator; the double-click
    ''' handler acts only while it is set.
    ''' </summary>
    Private boldblclick As Boolean
    ''' <summary>
    ''' Compared against 0 and 1 to choose the menu-enabling rules and whether a version may be
    ''' downloaded.
    ''' </summary>
    Private chkOutflg As Int16
    Private sqlStr As String
    ''' <summary>
    ''' Current version number, read from Container.versions. A row whose Ver# equals it is the
    ''' current file rather than an archived version.
    ''' </summary>
    Private maxVerNo As Integer
    ''' <summary>
    ''' Storage path of the current file, taken from the first "&gt;"-separated part of GetPath.
    ''' </summary>
    Private filepath As String
    ''' <summary>
    ''' Security id passed to every FileFolderRight check.
    ''' </summary>
    Private StrSecurityID As String
    ''' <summary>
    ''' Owner id passed in by the caller; an owner may edit notes on any row.
    ''' </summary>
    Private strFileOwner As String
    Private logoPath As String
#End Region

    ''' <summary>
    ''' Stores the file id, security id and owner id before the designer builds the controls, so
    ''' later handlers can rely on them.
    ''' </summary>
    Public Sub New(ByVal FID As String, ByVal Secid As String, ByVal Owid As String)
        'Constructor
        MyBase.New()
        FileID = FID
        StrSecurityID = Secid
        strFileOwner = Owid

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Form load"
    ''' <summary>
    ''' Sets the icon and caption, resolves the file's storage path, then fills the grid. Any
    ''' failure is logged and shown only when show_error is on.
    ''' </summary>
    Private Sub frmVersionViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & "Version History"
            ' GetPath returns ">"-separated parts; only the first, the physical path, is kept
            ' here.
            Dim arr() As String = GetPath(FileID, "N").Split(">")
            filepath = arr(0)
            Fill_Version()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "To fill all the functions"
    ''' <summary>
    ''' Rebuilds the grid from scratch on every call. It loads archived versions newest first, adds
    ''' one row for the current container file, converts sizes to KB text, then binds and formats
    ''' the columns by position. The popup items stay disabled until row focus or selection enables
    ''' them.
    ''' </summary>
    Private Sub Fill_Version()
        Dim row As DataRow
        dsVersion = New DataSet
        Dim ds1 As DataSet
        ' Columns are cleared so that the positional indexes used below match the fresh query's
        ' column order.
        gvVersion.Columns.Clear()
        Dim da As New SqlClient.SqlDataAdapter
        Dim dr As DataRow
        ds1 = New DataSet
        Dim blnHasrecords As Boolean = False
        popCurrent.Enabled = False
        PopDelete.Enabled = False
        Try
            ' Column order matters, because later code uses indexes: 0 fileid, 1 filename, 2
            ' container size, 3 version size as text, 4 date, 5 version, 6 version note, 7
            ' container note, 8 username, 9 userid.
            sqlStr = "select fv.fileid,fc.filename,fc.FILESIZE,cast(fv.FILESIZE as varchar(1000)) ,fv.filecreatedate,fv.version,fv.versionnote,fc.versionnote,u.username,fv.userid from fileversion fv,container fc,usermaster u where fv.userid=u.userid and substring(fv.fileid,1,10)=fc.fileid and  substring(fv.fileid,1,10) ='" & SqlText(FileID) & "' order by VERSION DESC"
            objDB.cmdDataset(sqlStr, dsVersion, "Details")
            sqlStr = "select versions from Container where fileid  ='" & SqlText(FileID) & "'"
            ' CInt on the scalar turns the container's version count into the number treated as
            ' current throughout the form.
            maxVerNo = CInt(objDB.cmdExecuteScalar(sqlStr, False))
            ' With one version or none, there is nothing to delete or restore.
            If maxVerNo <= 1 Then
                PopDelete.Enabled = False
                popCurrent.Enabled = False
            Else
                If gvVersion.RowCount > 2 Then
                    PopDelete.Enabled = True
                    popCurrent.Enabled = True
                Else
                    PopDelete.Enabled = False
                    popCurrent.Enabled = False
                End If
            End If
            ' Reads the current file's row, joining on versionowner so the owner's name and id
            ' fill the same columns as the archived rows.
            sqlStr = "select fc.fileid,fc.filename, fc.FILESIZE ,fc.FILEMODIFIEDDATE as filecreateddate,fc.versionnote,u.username,u.userid  from container fc,usermaster u where fc.fileid ='" & SqlText(FileID) & "' and fc.versionowner =u.userid"
            ds1 = objDB.cmdDataset(sqlStr)
            ' Only the first container row is used (Exit For), so at most one current-version row
            ' is added.
            For Each dr In ds1.Tables(0).Rows
                row = dsVersion.Tables("Details").NewRow
                row("fileid") = dr.Item("FILEID")
                row("Filename") = dr.Item("FILENAME")
                ' Replaces the caption set in the Load handler with the file name.
                Me.Text = " Version History - " & dr.Item("FILENAME")
                ' Size columns are set by position because the cast size column in the first query
                ' has no alias. Both get the raw size here and are reformatted in the loop below.
                row(2) = dr.Item("filesize")
                row(3) = dr.Item("filesize")
                row("filecreatedate") = dr.Item("filecreateddate")
                row("versionnote") = dr.Item("versionnote")
                row("username") = dr.Item("username")
                ' The current file is labelled with maxVerNo, which lets the other handlers
                ' recognise it by comparing Ver# to maxVerNo.
                row("version") = maxVerNo
                row("userid") = dr.Item("userid")
                dsVersion.Tables("Details").Rows.Add(row)
                blnHasrecords = True
                Exit For
            Next dr
            ' If the container row is missing, the method returns before binding, so the grid is
            ' not rebound.
            If blnHasrecords = False Then Return
            Dim myFileSize As String
            ' Column 2 becomes the numeric size and column 3 its display text, rounded with CInt.
            ' For example, 5000 bytes gives 4.88, which shows as "5 KB". 300 bytes gives 0.29,
            ' which rounds to 0 and is shown as "1 KB". CInt rounds half to even, so 512 bytes
            ' (0.5) also becomes "1 KB".
            For i As Integer = 0 To dsVersion.Tables("Details").Rows.Count - 1
                dsVersion.Tables("Details").Rows(i).Item(2) = Val(dsVersion.Tables("Details").Rows(i).Item(3))
                myFileSize = dsVersion.Tables("Details").Rows(i).Item(2).ToString
                myFileSize = CInt(Val(myFileSize) / 1024).ToString
                If myFileSize = "0" Then
                    dsVersion.Tables("Details").Rows(i).Item(3) = "1 KB"
                Else
                    dsVersion.Tables("Details").Rows(i).Item(3) = myFileSize.ToString & " KB"
                End If
            Next
            ' Tables(0) is "Details", the only table in dsVersion.
            gdVersion.DataSource = dsVersion.Tables(0)
            gvVersion.OptionsView.ColumnAutoWidth = False
            gvVersion.Columns(4).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gvVersion.Columns(4).DisplayFormat.FormatString = "g"
            gvVersion.Columns(1).Caption = "File Name"
            gvVersion.Columns(3).Caption = "Size"
            gvVersion.Columns("filecreatedate").Caption = "Version Date"
            gvVersion.Columns(5).Caption = "Ver#"
            gvVersion.Columns(6).Caption = "Version Notes"
            gvVersion.Columns(8).Caption = "Version Owner"
            gvVersion.Columns(9).Caption = "UserId"
            ' A VisibleIndex of -1 hides ids, name, raw size, the container note, owner and
            ' userid. The visible order is Ver#, Size, Version Date, Version Notes.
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
            gvVersion.Columns(6).Width = 390
            gvVersion.Columns(3).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
            gvVersion.Columns(5).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            ' All data columns start read-only; popEditNotes_ItemClick reopens only the note
            ' column.
            gvVersion.Columns(0).OptionsColumn.AllowEdit = False
            gvVersion.Columns(1).OptionsColumn.AllowEdit = False
            gvVersion.Columns(2).OptionsColumn.AllowEdit = False
            gvVersion.Columns(3).OptionsColumn.AllowEdit = False
            gvVersion.Columns(5).OptionsColumn.AllowEdit = False
            gvVersion.Columns(4).OptionsColumn.AllowEdit = False
            gvVersion.Columns(6).OptionsColumn.AllowEdit = False
            gvVersion.Columns(7).OptionsColumn.AllowEdit = False
            gvVersion.Columns(8).OptionsColumn.AllowEdit = False
            ' Sorting by Ver# descending puts the current version first. Focusing RowCount - 1
            ' then selects the last row in display order, the lowest version.
            gvVersion.Columns(5).SortOrder = ColumnSortOrder.Descending
            gvVersion.FocusedRowHandle = gvVersion.RowCount - 1
        Catch ex As Exception
            ' This particular reader message ends the method quietly, without logging or showing
            ' an error.
            If Err.Description = "There are no data to read." Then Exit Sub
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "To edit the version notes"
    ''' <summary>
    ''' Puts the focused row's note cell into edit mode; the change is saved later by
    ''' gvVersion_CellValueChanged. Admins always pass. Other users pass only if they own the file
    ''' or if the row's userid is their own.
    ''' </summary>
    Private Sub popEditNotes_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditNotes.ItemClick
        Try
            'Check the security
            If blnIsAdmin = False Then
                If strUserId <> strFileOwner Then 'Check if user is file owner if not then check his access rights
                    ' A user who neither owns the file nor created this version jumps to the
                    ' denial message.
                    If strUserId <> gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("userid")) Then GoTo altMessage 'If file is checked out is then check for the files current user
                End If
            End If
            gvVersion.OptionsBehavior.Editable = True
            ' Columns 0 to 6 are locked first, then only column 6, the version note, is unlocked,
            ' so no other cell can be edited.
            For i As Int16 = 0 To 6
                gvVersion.Columns(i).OptionsColumn.AllowEdit = False
            Next
            gvVersion.Columns(6).OptionsColumn.AllowEdit = True
            gvVersion.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
            gvVersion.FocusedColumn = gvVersion.Columns(6)
            ' Saves the note as it was before editing starts.
            strcolname = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(6))
            ' An Enter keystroke goes to the grid with the note cell focused, and the focus then
            ' moves to the grid control.
            SendKeys.Send("{ENTER}")
            gdVersion.Focus()
            blnEditflag = True


            ' Exits here so the normal path does not fall into the denial label below.
            Exit Sub

altMessage:
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "To delete the version"
    ''' <summary>
    ''' Needs overwrite-and-delete right on the focused row's owner and a Yes to message A56. For
    ''' each selected row it then derives the version id, the folder with a trailing backslash, and
    ''' the extension. The fields end up holding the values of the last selected row.
    ''' </summary>
    Private Sub Delete_Data()
        Dim selectedRows As Integer()
        Dim iLoopCount As Int16
        Try
            If FileFolderRight(StrSecurityID, gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("USERID")), MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) = False Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Select Case XtraMessageBox.Show(Message("A56"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case Windows.Forms.DialogResult.Yes
                    selectedRows = gvVersion.GetSelectedRows
                    For iLoopCount = 0 To selectedRows.Length - 1
                        Me.verFileid = gvVersion.GetRowCellValue(selectedRows(iLoopCount), gvVersion.Columns(0))
                        ' Substring up to and including the last backslash. For example,
                        ' "D:\Store\a.pdf" gives "D:\Store\".
                        Me.strpath = Me.filepath.Substring(0, Me.filepath.LastIndexOf("\") + 1)
                        Me.ext = gvVersion.GetRowCellValue(selectedRows(iLoopCount), gvVersion.Columns(1))
                        ' A name with no dot gets an empty extension; otherwise the extension
                        ' starts at the last dot, so "x.tar.gz" gives ".gz".
                        If InStr(Me.ext, ".") > 0 Then
                            Me.ext = Me.ext.Substring(Me.ext.LastIndexOf("."))
                        Else
                            Me.ext = ""
                        End If
                    Next
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Make the slected version as a current version"
    ''' <summary>
    ''' Makes the focused version the current file. The current physical file is archived under a
    ''' new version id, the chosen version is copied over it, and the container row is updated from
    ''' that version's metadata, all inside a transaction. Every failure path rolls back, but only a
    ''' transaction this method began itself.
    ''' </summary>
    Private Sub SetasCurrent()

        Dim arlchkFNm As ArrayList
        Dim arlchkParam As ArrayList
        Dim arlchkoutType As ArrayList
        Dim arlSize As ArrayList
        Dim blnBgnTran As Boolean
        Dim strAutoVer As String
        Dim blob As Object = Nothing

        ' With an empty grid there is no row to restore.
        If gvVersion.RowCount <= 0 Then Exit Sub
        ' Requires create-version right, checked against the focused row's owner.
        If FileFolderRight(StrSecurityID, gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("USERID")), MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) = False Then
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim oldCursor As Cursor
        Try
            ' The cursor is saved so every exit path can put it back after the wait cursor.
            oldCursor = System.Windows.Forms.Cursor.Current
            Cursor = Cursors.WaitCursor
            ' Column 1 holds the file name; GetExtension below keeps only its extension.
            ext = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(1))
            verFileid = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(0))
            strpath = System.IO.Path.GetDirectoryName(filepath)
            ext = System.IO.Path.GetExtension(ext)
            Dim objver As New clsVer_Audit
            Dim dt As DataTable
            ' A transaction that is already open belongs to the caller, so blnBgnTran records
            ' whether this method must commit or roll back itself.
            If objDB.blnTran = False Then
                blnBgnTran = True
                objDB.BeginTran()
            Else
                blnBgnTran = False
            End If
            ' Addversion4 returns the new version id. That id becomes the physical name under
            ' which the current file is archived in the REN5 step below.
            strAutoVer = objver.Addversion4(CChar("0"), System.IO.Path.GetFileName(filepath), filepath & System.IO.Path.GetExtension(ext), "")
            Dim strVerNotes As String = ""
            Dim frmVer As New frmMakeCurrent
            frmVer.tbxSavesearch.Focus()
            ' The dialog supplies the note for the change; Cancel rolls back and exits without
            ' touching any files.
            If frmVer.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strVerNotes = frmVer.tbxSavesearch.Text.Trim
            Else
                frmVer.Dispose()
                Cursor = oldCursor
                If blnBgnTran = True Then
                    objDB.RollbackTran()
                End If
                Exit Sub
            End If
            frmVer.Dispose()

            ' Notes over 250 characters are rejected before any file is moved.
            If strVerNotes.Length > 250 Then
                XtraMessageBox.Show(Message("A308"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor = oldCursor
                If blnBgnTran = True Then
                    objDB.RollbackTran()
                End If
                Exit Sub
            End If
            If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                ' First step: rename the current file, FileID plus ext, to the new version id plus
                ' ext. Each message holds the source and target paths, each ending with ">".
                mySocket.SendMessage(mySocket.clientsocket, "REN5" & strpath & "\" & Me.FileID & ext & ">" & strpath & "\" & strAutoVer & ext & ">")
                If mySocket.RecevieMessage = False Then
                    XtraMessageBox.Show(Message("A66"), strDVTitleClient, MessageBoxButtons.OK)
                    Cursor = oldCursor
                    If blnBgnTran = True Then
                        objDB.RollbackTran()
                    End If
                    Exit Sub
                End If
                ' Second step: copy the chosen version's file onto the current file's name.
                mySocket.SendMessage(mySocket.clientsocket, "COP5" & strpath & "\" & verFileid & ext & ">" & strpath & "\" & Me.FileID & ext & ">")
                If mySocket.RecevieMessage = False Then
                    ' The copy failed, so the earlier rename is reversed to put the original
                    ' current file back before rolling back.
                    mySocket.SendMessage(mySocket.clientsocket, "REN5" & strpath & "\" & strAutoVer & ext & ">" & strpath & "\" & Me.FileID & ext & ">")
                    mySocket.RecevieMessage()
                    XtraMessageBox.Show(Message("A66"), strDVTitleClient, MessageBoxButtons.OK)
                    Cursor = oldCursor
                    If blnBgnTran = True Then
                        objDB.RollbackTran()
                    End If
                    Exit Sub
                End If
            Else
                If blnBgnTran = True Then
                    objDB.RollbackTran()
                End If
                XtraMessageBox.Show(Message("A66"), strDVTitleClient, MessageBoxButtons.OK)
                Exit Sub
            End If

            ' Thumbnail, page count, size and date are taken from the chosen version's fileversion
            ' row. Row 0 is assumed to exist.
            dt = objDB.cmdDataTable("select thumbnail,pagecount,filesize,filecreatedate from fileversion where fileid='" & SqlText(verFileid) & "'")
            Me.sqlStr = "update container set filesize=@filesize,"
            sqlStr = sqlStr & "filemodifieddate = @filemodifieddate,fileaccesseddate=@fileaccesseddate,versionnote =@versionnote,versionowner=@versionowner"
            sqlStr = sqlStr + " ,PAGECOUNT = @pagecount, thumbnail = @blob_field where fileid =@fileid"
            arlchkFNm = New ArrayList
            arlchkParam = New ArrayList
            arlchkoutType = New ArrayList
            arlSize = New ArrayList
            ' The names, values, types and sizes lists are filled in parallel, so each index
            ' describes one parameter. The thumbnail parameter is added by hand because its size
            ' depends on the data.
            arlchkFNm.Add("blob_field")
            blob = dt.Rows(0).Item("thumbnail")
            ' A missing thumbnail is sent as DBNull with size -1; otherwise the byte length of the
            ' blob is given as the size.
            If blob Is Nothing OrElse blob Is DBNull.Value Then
                arlchkParam.Add(DBNull.Value)
                arlSize.Add(-1)
            Else
                arlchkParam.Add(dt.Rows(0).Item("thumbnail"))
                arlSize.Add(dt.Rows(0).Item("thumbnail").Length)
            End If
            arlchkoutType.Add(SqlDbType.VarBinary)
            AddSqlParam(arlchkFNm, arlchkParam, arlchkoutType, arlSize, "filesize", Convert.ToString(dt.Rows(0).Item("filesize")), SqlDbType.VarChar)
            ' Dates are sent as varchar text in month-day-year 24-hour form, for example
            ' "03-07-2021 14:05:09".
            AddSqlParam(arlchkFNm, arlchkParam, arlchkoutType, arlSize, "filemodifieddate", Format(dt.Rows(0).Item("filecreatedate"), "MM-dd-yyyy H:mm:ss"), SqlDbType.VarChar)
            AddSqlParam(arlchkFNm, arlchkParam, arlchkoutType, arlSize, "fileaccesseddate", Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss"), SqlDbType.VarChar)
            AddSqlParam(arlchkFNm, arlchkParam, arlchkoutType, arlSize, "versionnote", strVerNotes, SqlDbType.VarChar)
            AddSqlParam(arlchkFNm, arlchkParam, arlchkoutType, arlSize, "versionowner", Convert.ToString(strUserId), SqlDbType.VarChar)
            AddSqlParam(arlchkFNm, arlchkParam, arlchkoutType, arlSize, "pagecount", dt.Rows(0).Item("pagecount"), SqlDbType.Int)
            AddSqlParam(arlchkFNm, arlchkParam, arlchkoutType, arlSize, "fileid", Convert.ToString(FileID), SqlDbType.VarChar)

            ' The container row now points at the restored version's metadata, with the note from
            ' the dialog and the current user as version owner.
            objDB.cmdExecuteNonQuery(sqlStr, arlchkFNm, arlchkParam, arlchkoutType, arlSize)
            frmVer.Dispose()
            ' The audit entry and the commit come after the update, so a failure in either one is
            ' rolled back in the Catch block.
            AddEvent(FileID, AuditEvent.VersionChanged, 2)
            If blnBgnTran = True Then
                objDB.CommitTran()
            End If
            Cursor = oldCursor
            ' The grid is reloaded to show the archived version and the new current row, and the
            ' main window's tabs are refreshed.
            Fill_Version()
            EditHashTable(System.IO.Path.GetFileName(strpath), True)
            objMain.FillTabPage()

        Catch oExp As Exception
            ' Logs the error, restores the cursor and rolls back only a transaction this method
            ' started.
            WriteLog(oExp.ToString())
            If show_error = True Then MsgBox(oExp.ToString)
            Cursor = oldCursor
            If blnBgnTran = True Then
                objDB.RollbackTran()
            End If
        Finally
            gdVersion.Refresh()
        End Try
    End Sub

#End Region

#Region " Mouse up event"
    ''' <summary>
    ''' Focuses the row under the pointer and records whether the click hit a row. On a right click
    ''' it enables Delete and Make Current only for rows other than the current version, then shows
    ''' the popup menu.
    ''' </summary>
    Private Sub gvVersion_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles gvVersion.MouseUp
        Dim hi As GridHitInfo = New GridHitInfo
        Try
            hi = Me.gvVersion.CalcHitInfo(New Point(e.X, e.Y))
            ' Only row cells and row indicators count as hits; a click on a header or empty space
            ' clears boldblclick, so a double click there opens nothing.
            If hi.HitTest.ToString = "RowCell" Or hi.HitTest.ToString = "RowIndicator" Then
                gvVersion.FocusedRowHandle = hi.RowHandle
                boldblclick = True

                If (e.Button = Windows.Forms.MouseButtons.Right) Then
                    If chkOutflg = CDbl("0") Then
                        ' Ver# equal to maxVerNo marks the current file, which cannot be deleted
                        ' or made current.
                        If gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("version")) = maxVerNo Then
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

                    ' MousePosition is in screen coordinates, which is what ShowPopup expects
                    ' here.
                    popVersion.ShowPopup(MousePosition)
                End If
            Else
                boldblclick = False
            End If
        Catch oExp As Exception

            WriteLog(oExp.ToString)
            If show_error = True Then MessageBox.Show(oExp.ToString)

        End Try
    End Sub
#End Region

#Region "Grid Selection Changed Event"
    ''' <summary>
    ''' When the last row is selected, or every row is, both items are disabled. Make Current is
    ''' also disabled whenever more than one row is selected, because only one version can become
    ''' current.
    ''' </summary>
    Private Sub gvVersion_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles gvVersion.SelectionChanged
        Try
            If gvVersion.IsRowSelected(gvVersion.RowCount - 1) Then
                popCurrent.Enabled = False
                PopDelete.Enabled = False
            Else
                popCurrent.Enabled = True
                PopDelete.Enabled = True
                If gvVersion.SelectedRowsCount = gvVersion.RowCount Then
                    popCurrent.Enabled = False
                    PopDelete.Enabled = False
                End If
            End If
            If gvVersion.SelectedRowsCount > 1 Then
                popCurrent.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Grid Cell Value Change"
    ''' <summary>
    ''' Saves an edited note. The current version's note goes to the container table and any other
    ''' version's note to its fileversion row; the main window's info tabs are then rebuilt.
    ''' </summary>
    Private Sub gvVersion_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvVersion.CellValueChanged
        ' The 250 limit is checked after single quotes are doubled. For example, 245 characters
        ' with 6 apostrophes become 251 characters and are truncated.
        Dim QuoteText As String = Replace(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("versionnote")), "'", "''")
        If QuoteText Is Nothing Then QuoteText = ""
        If QuoteText.Length > 250 Then
            XtraMessageBox.Show(Message("A11"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The text is cut to 249 characters and un-doubled back into the cell, and the method
            ' returns without saving.
            QuoteText = QuoteText.Substring(0, 249)
            gvVersion.SetFocusedRowCellValue(gvVersion.Columns("versionnote"), Replace(QuoteText, "''", "'"))
            Exit Sub
        End If
        Try
            Dim ds As DataSet
            Dim noteNames As New ArrayList
            Dim noteValues As New ArrayList
            Dim noteTypes As New ArrayList
            Dim noteSizes As New ArrayList
            Dim noteText As String = Convert.ToString(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("versionnote")))
            Dim noteFileId As String = Convert.ToString(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("fileid")))
            ' Ver# equal to maxVerNo means the edited row is the current file, whose note is
            ' stored in Container.
            If gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("version")) = maxVerNo Then 'if current version is coming then change container table
                sqlStr = "Update Container set  versionnote =@versionnote where Fileid = @fileid"
                AddSqlParam(noteNames, noteValues, noteTypes, noteSizes, "versionnote", noteText, SqlDbType.VarChar)
                AddSqlParam(noteNames, noteValues, noteTypes, noteSizes, "fileid", noteFileId, SqlDbType.VarChar)
                objDB.cmdExecuteNonQuery(sqlStr, noteNames, noteValues, noteTypes, noteSizes)
                sqlStr = "select * from container where fileid='" & SqlText(noteFileId) & "'"
                ds = objDB.cmdDataset(sqlStr)
                Dim Path() As String = New String(1) {}
                ' GetPath is asked for the row's file id and split on ">".
                Path = GetPath(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("fileid")), "N").Split(">")
                Dim dsNew As DataSet = Schema_dataset()
                Dim Newrow As DataRow
                For Each dr As DataRow In ds.Tables(0).Rows
                    Newrow = dsNew.Tables("Container").NewRow
                    Newrow.Item(dsNew.Tables("Container").Columns("fileid")) = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("fileid"))
                    Newrow.Item(dsNew.Tables("Container").Columns("filename")) = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("filename"))
                    Newrow.Item(dsNew.Tables("Container").Columns("fileDesc")) = dr.Item("FileDesc")
                    Newrow.Item(dsNew.Tables("Container").Columns("VERSIONNOTE")) = QuoteText
                    Exit For
                Next
                ' Cached "General" and "Version" tables are removed so that TabInformation reloads
                ' them for the selected tab with the new note.
                If Not objMain.PnlBottom Is Nothing OrElse objMain.PnlBottom.Visible = True Then
                    If objMain.dsInfo.Tables.Contains("General") Then
                        objMain.dsInfo.Tables.Remove("General")
                    End If
                    If objMain.dsInfo.Tables.Contains("Version") Then
                        objMain.dsInfo.Tables.Remove("Version")
                    End If
                    objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                End If
                ds.Dispose()
            Else
                ' An archived note is found by both fileid and version number.
                sqlStr = "Update fileversion set  versionnote =@versionnote where Fileid = @fileid and version = @version"
                AddSqlParam(noteNames, noteValues, noteTypes, noteSizes, "versionnote", noteText, SqlDbType.VarChar)
                AddSqlParam(noteNames, noteValues, noteTypes, noteSizes, "fileid", noteFileId, SqlDbType.VarChar)
                AddSqlParam(noteNames, noteValues, noteTypes, noteSizes, "version", CInt(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("version"))), SqlDbType.Int)
                objDB.cmdExecuteNonQuery(sqlStr, noteNames, noteValues, noteTypes, noteSizes)
                If Not objMain.PnlBottom Is Nothing OrElse objMain.PnlBottom.Visible = True Then
                    If objMain.dsInfo.Tables.Contains("Version") Then
                        objMain.dsInfo.Tables.Remove("Version")
                    End If
                    objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                End If
            End If
            ' The note column is locked again once the save is done.
            gvVersion.Columns("versionnote").OptionsColumn.AllowEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Grid Focused Change."
    ''' <summary>
    ''' Uses the same rule as the right-click path: the current version cannot be deleted or made
    ''' current. A grid with one row disables both items. Moving focus also switches the grid back
    ''' to read-only, which ends any note edit started from the menu.
    ''' </summary>
    Private Sub gvVersion_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvVersion.FocusedRowChanged
        Try
            If chkOutflg = CDbl("0") Then
                If gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("version")) = maxVerNo Then
                    PopDelete.Enabled = False
                    popCurrent.Enabled = False
                Else
                    popCurrent.Enabled = True
                    PopDelete.Enabled = True
                End If
                If gvVersion.RowCount = 1 Then
                    popCurrent.Enabled = False
                    PopDelete.Enabled = False
                End If
            End If
            gvVersion.OptionsBehavior.Editable = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Make Current - menu clcik event."
    ''' <summary>
    ''' A checked-out file cannot have its current version replaced, so message A149 is shown
    ''' instead of calling SetasCurrent.
    ''' </summary>
    Private Sub popCurrent_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCurrent.ItemClick
        Try
            If IsCheckOut(FileID.ToString) = True Then
                XtraMessageBox.Show(Message("A149"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            SetasCurrent()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Grid Double click event -for opening"
    ''' <summary>
    ''' Opens the focused version. It downloads the file over the socket, then shows it in the
    ''' viewer when a thumbnail exists and useDVPDFView is on; otherwise it opens the file with the
    ''' system handler. It acts only after a mouse-up on a row and when exactly one row is selected.
    ''' </summary>
    Private Sub gvVersion_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvVersion.DoubleClick
        Dim arr() As String
        Dim img As Byte()
        Dim FileCheckoutViewer As frmPDFViewer
        Dim strNewFileID As String
        Dim blnShowEditor As Boolean
        Dim ParentFileId As String
        Try
            If boldblclick = True Then
                If gvVersion.RowCount <= 0 Then Exit Sub
                If gvVersion.SelectedRowsCount > 1 Then Exit Sub
                ext = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(1))
                ' AndAlso binds tighter than OrElse. Overwrite-and-delete right therefore allows
                ' any file type, while create-version right alone allows only .pdf and .jpg files.
                If FileFolderRight(StrSecurityID, gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("USERID")), MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) OrElse FileFolderRight(StrSecurityID, gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("USERID")), MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) AndAlso (System.IO.Path.GetExtension(ext).ToLower = ".pdf" OrElse System.IO.Path.GetExtension(ext).ToLower = ".jpg") Then
                    verFileid = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(0))
                    strpath = System.IO.Path.GetDirectoryName(Me.filepath)
                    arr = GetPath(FileID, "N").Split(">")
                    ext = System.IO.Path.GetExtension(ext)
                    ' And binds tighter than Or, so the test reads: (flag 1 and a version id
                    ' longer than 10 characters) or flag 0. When the flag is 1, the 10-character
                    ' current file is skipped.
                    If chkOutflg = CDbl("1") And verFileid.Length > 10 Or chkOutflg = CDbl("0") Then
                        ' DOW5 asks for the physical file; the download is saved under the file
                        ' name from the second part of GetPath.
                        mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strpath & "\" & verFileid & ext & ">")
                        mySocket.strSourcePhysicalPath = strpath & "\" & verFileid & ext
                        mySocket.strFileNamePath = arr(1).ToString
                        If mySocket.DownloadFile(False, False) Then
                            ' A 10-character id is the current file, so its thumbnail is read from
                            ' CONTAINER; longer version ids read from FILEVERSION.
                            If verFileid.Length = 10 Then
                                ' A thumbnail whose text is "-1" counts as none. IIf evaluates
                                ' both branches, so the query runs twice.
                                img = IIf(objDB.cmdExecuteScalar("Select Thumbnail from CONTAINER WHERE FILEID ='" & SqlText(verFileid) & "'", False).ToString = "-1", Nothing, objDB.cmdExecuteScalar("Select Thumbnail from CONTAINER WHERE FILEID ='" & SqlText(verFileid) & "'", False))
                            Else
                                img = IIf(objDB.cmdExecuteScalar("Select Thumbnail from FILEVERSION WHERE FILEID ='" & SqlText(verFileid) & "'", False).ToString = "-1", Nothing, objDB.cmdExecuteScalar("Select Thumbnail from FILEVERSION WHERE FILEID ='" & SqlText(verFileid) & "'", False))
                            End If
                            If img Is Nothing Or useDVPDFView = False Then
                                clsFile.FileOpen(strDownloadPath.ToString & "\" & arr(1).ToString, False, True, "", False)
                                ' The opened path is recorded in HashOpenDocuments against the
                                ' first 10 characters of the id, which is the container file's id.
                                AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & arr(1).ToString, verFileid.Substring(0, 10))
                            Else
                                'Added code here to call file checkout viewer
                                FileCheckoutViewer = New frmPDFViewer(arr(1).ToString, IO.Path.GetFileName(arr(0)), True)
                                Try
                                    FileCheckoutViewer.ShowDialog()
                                    blnShowEditor = FileCheckoutViewer.showEditor
                                    strNewFileID = FileCheckoutViewer.MovedFileID
                                    objMain.DocNoteWindow.Notes = FileCheckoutViewer.DocNotesWindow.Notes
                                Catch ex As Exception
                                    ' Viewer errors are logged here; the viewer is still
                                    ' disposed afterwards.
                                    WriteLog(ex.ToString)
                                    OptimizeMemory()
                                End Try
                                ' The viewer is disposed whether or not ShowDialog threw.
                                FileCheckoutViewer.Dispose()
                                'Added code for newly created viewer
                                If blnShowEditor Then
                                    ' When the viewer asks for the editor, the moved file's path
                                    ' is resolved again and the file is opened from the checkout
                                    ' folder in the PDF editor.
                                    ParentFileId = GetPath(strNewFileID, "N")
                                    arr = ParentFileId.Split(">")
                                    frmobjpdfeditor = New frmPdfEditor(arr(0), strCheckoutFilePath & arr(1), False, "")
                                    frmobjpdfeditor.ShowDialog()
                                    objMain.DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes
                                End If
                            End If
                            ' Only opening the current file is recorded as a Viewed audit event.
                            If verFileid.Length = 10 Then AddEvent(FileID, AuditEvent.Viewed, 2)
                        Else
                            ' If the download fails, the copy expected in the checkout folder is
                            ' opened instead.
                            clsFile.FileOpen(strCheckoutFilePath.ToString & "\" & arr(1).ToString, False, True, "", False)
                        End If
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Copy the selected version"
    ''' <summary>
    ''' Needs read right. It puts an empty data object on the clipboard and stores the version's
    ''' physical path, folder plus version id with no extension, in arrCutCopyList with the mode
    ''' "Copy" for a later paste.
    ''' </summary>
    Private Sub PopCopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PopCopy.ItemClick
        Try
            If FileFolderRight(StrSecurityID, gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("USERID")), MainModule.RIGHT.READ, Nothing, Nothing) = False Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If gvVersion.RowCount < 0 Then Exit Sub
            Dim cutData As New DataObject
            Clipboard.SetDataObject(cutData)
            arrCutCopyList = New ArrayList
            arrCutCopyList.Add(System.IO.Path.GetDirectoryName(Me.filepath) & "\" & gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns(0)))
            strCutorCopy = "Copy"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
#End Region

#Region "Delete the selected version"
    ''' <summary>
    ''' With overwrite-and-delete right any selected versions may be deleted. With only
    ''' create-version right, every selected row's userid (column 9) must match the current
    ''' user. With neither right, the message shown depends on whether any rows are selected.
    ''' </summary>
    Private Sub PopDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PopDelete.ItemClick
        Dim selectedRows As Integer()
        Dim sqlStr As String
        Dim iLoopCount As Int16
        Try
            If FileFolderRight(StrSecurityID, gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("USERID")), MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) = False Then
                If FileFolderRight(StrSecurityID, gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("USERID")), MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) = False Then
                    If gvVersion.GetSelectedRows.Length > 0 Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        XtraMessageBox.Show(Message("A46"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Else
                    selectedRows = gvVersion.GetSelectedRows
                    Dim obj As Object
                    For Each selRow As Integer In selectedRows
                        obj = gvVersion.GetRow(selRow)
                        ' GetRow returns the bound row; index 9 is the userid column, so each
                        ' selected version must belong to the current user.
                        If Not obj(9) = strUserId Then
                            XtraMessageBox.Show(Message("A46"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Next
                End If
            End If
            ' After the rights checks, the user must confirm message A106 before anything is
            ' deleted.
            If XtraMessageBox.Show(Message("A106"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                selectedRows = gvVersion.GetSelectedRows
                For iLoopCount = 0 To selectedRows.Length - 1
                    verFileid = gvVersion.GetRowCellValue(selectedRows(iLoopCount), gvVersion.Columns(0))
                    ' strpath keeps its trailing backslash here, so the DEL5 path below adds no
                    ' separator.
                    strpath = filepath.Substring(0, filepath.LastIndexOf("\") + 1)
                    ext = gvVersion.GetRowCellValue(selectedRows(iLoopCount), gvVersion.Columns(1))
                    If InStr(ext, ".") > 0 Then ' Fetch the file extension.
                        ext = ext.Substring(ext.LastIndexOf("."))
                    Else
                        ext = "" 'If no extentsion then send the blank extension.
                    End If
                    ' The database row is deleted before the physical file. If the socket is down,
                    ' only the row is removed.
                    sqlStr = "delete from fileversion where fileid=@fileid"
                    Dim delNames As New ArrayList
                    Dim delValues As New ArrayList
                    Dim delTypes As New ArrayList
                    Dim delSizes As New ArrayList
                    AddSqlParam(delNames, delValues, delTypes, delSizes, "fileid", Convert.ToString(gvVersion.GetRowCellValue(selectedRows(iLoopCount), gvVersion.Columns(0))), SqlDbType.VarChar)
                    objDB.cmdExecuteNonQuery(sqlStr, delNames, delValues, delTypes, delSizes)
                    If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                        mySocket.SendMessage(mySocket.clientsocket, "DEL5" & strpath & gvVersion.GetRowCellValue(selectedRows(iLoopCount), gvVersion.Columns(0)) & ext & ">")
                        mySocket.RecevieMessage()
                    End If
                Next
                ' Reload after the deletions; the Catch block also reloads, so the grid reflects
                ' any rows deleted before a failure.
                Fill_Version()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            Fill_Version()

        End Try
    End Sub
#End Region

#Region "Popupmenu before popup."
    ''' <summary>
    ''' Reassigns each popup item's Enabled value to itself, so the state left by the mouse, focus
    ''' and selection handlers is kept.
    ''' </summary>
    Private Sub popVersion_BeforePopup(ByVal sender As Object, ByVal e As System.EventArgs) Handles popVersion.BeforePopup
        Try
            PopDelete.Enabled = PopDelete.Enabled
            popCurrent.Enabled = popCurrent.Enabled
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then ex.ToString()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs the same open logic as a double click, so it also depends on boldblclick from the last
    ''' mouse-up.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        gvVersion_DoubleClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal; Nothing becomes an
    ''' empty string. For example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    ''' <summary>
    ''' Appends one parameter to the four lists at the same index, so they stay aligned. Nothing is
    ''' stored as DBNull, and every size added here is -1.
    ''' </summary>
    Private Sub AddSqlParam(ByVal names As ArrayList, ByVal values As ArrayList, ByVal types As ArrayList, ByVal sizes As ArrayList, ByVal name As String, ByVal value As Object, ByVal type As SqlDbType)
        names.Add(name)
        If value Is Nothing Then
            values.Add(DBNull.Value)
        Else
            values.Add(value)
        End If
        types.Add(type)
        sizes.Add(-1)
    End Sub
End Class
End Namespace
