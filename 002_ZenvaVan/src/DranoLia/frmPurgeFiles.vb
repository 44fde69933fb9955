' Purges stored documents dated before a chosen date and time. Loading the form sets the criterion
' to creation date. The Purge handler validates the date and asks for confirmation. It then loads
' the matching container rows and copies their FILEIDs into Index_Delete. For each row it deletes
' the versions through DeleteFileVersion, then the main file under the Docs folder, then the
' container row, before closing the form.
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.VisualBasic.Compatibility
Imports System.ServiceProcess
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.IO
Imports Microsoft.Win32
Imports FirebirdSql.Data.FirebirdClient
Imports System.Configuration.Install
Namespace DranoLia
Public Class frmPurgeFiles
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurge.Click
        Dim ds As DataSet = Nothing
        Dim strDateTime As String
        Dim intListIndex As Integer
        Dim FileDetail() As String
        Dim iCounter As Integer

        Try
            If Not Valid() Then Exit Sub
            intListIndex = cmbPurgeBy.SelectedIndex
            ' The format is month-day-year with a 24-hour clock, so 3 July 2021 at 2:05 PM becomes
            ' "07-03-2021 14:05:00". That text is compared as a literal in both queries below.
            strDateTime = Format(dtEditFile.DateTime, "MM-dd-yyyy HH:mm:ss")
            ' Index 0 is worded as "created" and any other index as "modified". Answering No
            ' returns without changing anything.
            If (DevExpress.XtraEditors.XtraMessageBox.Show(Message("GN4") + IIf(intListIndex = 0, "created", "modified").ToString + " before " & vbCrLf & dtEditFile.DateTime.ToString + ". " + Message("GN5") + vbCrLf + Message("GN6"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then

                WaitCursor()

                Select Case intListIndex
                    Case 0
                        ds = objDB.cmdDataset("select * from container where FILECREATEDDATE < '" & strDateTime & "'")
                        ' Every matched FILEID goes into Index_Delete before any file is touched,
                        ' whatever later happens to that row.
                        objDB.cmdExecuteNonQuery("Insert into Index_Delete(IDPATH) select FILEID from container where FILECREATEDDATE < '" & strDateTime & "'", Nothing, Nothing)
                    Case 1
                        ds = objDB.cmdDataset("select * from container where FILEMODIFIEDDATE < '" & strDateTime & "'")
                        objDB.cmdExecuteNonQuery("Insert into Index_Delete(IDPATH) select FILEID from container where FILEMODIFIEDDATE < '" & strDateTime & "'", Nothing, Nothing)
                End Select

                For iCounter = 0 To ds.Tables(0).Rows.Count - 1
                    ' The per-row Try logs a failure and moves on, so one bad file does not stop
                    ' the rest of the purge.
                    Try
                        ' The GetPath result is split on '>'. A value like "abc>report.pdf" gives
                        ' the stored name abc and the extension .pdf, so the file removed is
                        ' Docs\abc.pdf.
                        FileDetail = GetPath(CStr(ds.Tables(0).Rows(iCounter)("FILEID")), "N").Split(">"c)
                        ' A first part of "False" skips the row entirely, so its container row and
                        ' Index_Delete entry both remain.
                        If FileDetail(0) <> "False" Then
                            ' Versions go first. DeleteFileVersion rethrows on failure, which
                            ' leaves the main file and container row in place for that row.
                            Call DeleteFileVersion(CStr(ds.Tables(0).Rows(iCounter)("FILEID")), Path.GetExtension(CStr(ds.Tables(0).Rows(iCounter)("FILENAME"))))
                            If File.Exists(strDocsLocation & "Docs\" & FileDetail(0) & Path.GetExtension(FileDetail(1))) Then File.Delete(strDocsLocation & "Docs\" & FileDetail(0) & Path.GetExtension(FileDetail(1)))
                            objDB.cmdExecuteNonQuery(CStr("delete from container where fileid ='" & ds.Tables(0).Rows(iCounter)("FILEID") & "'"), Nothing, Nothing)
                        End If
                    Catch ex As Exception
                        WriteLog(ex.ToString)
                    End Try
                Next

                DefaultCursorProf()
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("GN11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes through mySocket each version file whose fileid starts with the given FILEID, then
    ''' removes those FileVersion rows. Any error is rethrown after cleanup so the caller's per-row
    ''' handler sees it.
    ''' </summary>
    Private Sub DeleteFileVersion(ByVal FileID As String, ByVal StrFileExtension As String)
        Dim strFvFileName As String
        Dim strFilePath As String
        Try
            fbReader = objDB.cmdExecuteReader("select fileid, filepath from FileVersion where substring(fileid from 1 for 10)='" & FileID & "'")
            While fbReader.Read
                ' Mid is 1-based, so "a\b\c.doc" keeps "a\b\". A path without a backslash gives
                ' length zero and an empty folder.
                strFilePath = Microsoft.VisualBasic.Mid(fbReader("filepath").ToString, 1, fbReader("filepath").ToString.LastIndexOf("\") + 1)
                strFvFileName = strFilePath & fbReader("fileid").ToString & StrFileExtension
                mySocket.FileDelete(strDocsPath & "\" & strFvFileName)
            End While
            fbReader.Close()
            ' The reader and command are released before the delete statement reuses objDB.
            objDB.fbCmd.Dispose()
            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & FileID & "'", Nothing, Nothing)
        Catch ex As Exception
            If fbReader IsNot Nothing AndAlso Not fbReader.IsClosed Then fbReader.Close()
            If objDB.fbCmd IsNot Nothing Then objDB.fbCmd.Dispose()
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the date text is empty. If an exception is caught, the function result is
    ''' never assigned and stays at its default of False.
    ''' </summary>
    Public Function Valid() As Boolean
        Try
            If dtEditFile.Text = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Please specify date.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Valid = False

                Exit Function
            End If

            Valid = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmPurgeFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle

            ' Purging by creation date is the default selection.
            cmbPurgeBy.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
