' Deletes stored documents whose recorded creation or modification date falls before a chosen date
' and time. The purge button first checks that a date is entered, then asks for confirmation and
' queries the container table using the selected criterion. For each matching row it removes the
' version files and version rows, then the main file on disk, then the container row. A failure on
' one row is logged and the loop moves on; a completion message then closes the form.
Imports GalbeRio.ModMain

Public Class frmPurgeFiles

    '----------------------------------------------------------------------------
    ' Function  : btnPurge_Click
    ' Purpose   : The button purge click
    ' Inputs    : sender and e
    '----------------------------------------------------------------------------
    Private Sub btnPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurge.Click
        Try

            ' If Valid throws, it logs the error and returns the default False, so the purge also
            ' stops.
            If Valid() = False Then Exit Sub

            Dim PurgeSetting As Integer = cmbPurgeBy.SelectedIndex
            Dim PurgePath() As String
            Dim ds As DataSet
            Dim i As Integer
            Dim DateP As String

            ' The invariant culture and a fixed month-first, 24-hour pattern keep the date text in
            ' the SQL the same whatever the user's regional settings are.
            DateP = dtEditFile.DateTime.ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)

            ' The message says "created" for index 0 and "modified" for any other index, and shows
            ' the date in the local format. Only a Yes answer goes on.
            If DevExpress.XtraEditors.XtraMessageBox.Show(Module_AdvSetting.Message("GN4") & IIf(PurgeSetting = 0, "created", "modified").ToString & " before " & vbCrLf & dtEditFile.DateTime.ToString & ". " & Module_AdvSetting.Message("GN5") & vbCrLf & Module_AdvSetting.Message("GN6"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Call Module_AdvSetting.WaitCursor()
                ' Index 0 filters on FILECREATEDDATE and index 1 on FILEMODIFIEDDATE, in the same
                ' order as the combo items that the load handler defaults to 0.
                Select Case PurgeSetting
                    Case 0
                        ds = objDB.cmdDataset("select * from container where FILECREATEDDATE < '" & DateP & "'")
                    Case 1
                        ds = objDB.cmdDataset("select * from container where FILEMODIFIEDDATE < '" & DateP & "'")
                End Select
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    ' The inner Try lets one bad row be logged without stopping the remaining
                    ' rows.
                    Try
                        ' GetPath returns a ">"-separated string. Part 0 is the stored file stem,
                        ' and part 1 supplies the extension. If part 0 is "False", the whole row
                        ' is skipped, including its container row.
                        PurgePath = Module_AdvSetting.GetPath(ds.Tables(0).Rows(i)("FILEID"), "N").Split(">")
                        If PurgePath(0) <> "False" Then

                            ' Versions are cleared before the main file and row, while the FILEID
                            ' and FILENAME extension are still available from this row.
                            DeleteFileVersion(ds.Tables(0).Rows(i)("FILEID"), IO.Path.GetExtension(ds.Tables(0).Rows(i)("FILENAME")))

                            ' The existence check stops a file that is already gone from throwing,
                            ' which would skip the container delete below.
                            If IO.File.Exists(strDocsLocation & "\" & PurgePath(0) & IO.Path.GetExtension(PurgePath(1))) Then
                                IO.File.Delete(strDocsLocation & "\" & PurgePath(0) & IO.Path.GetExtension(PurgePath(1)))
                            End If
                            ' Single quotes are doubled so the id stays one SQL string literal.
                            objDB.cmdExecuteNonQuery("delete from container where fileid ='" & Replace(ds.Tables(0).Rows(i)("FILEID").ToString, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        End If
                    Catch ex As Exception
                        WriteLogServer(ex.ToString)
                    End Try
                Next
                Call Module_AdvSetting.DefaultCursorSB()
                DevExpress.XtraEditors.XtraMessageBox.Show(Module_AdvSetting.Message("PU4"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Me.Close()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------------
    ' Function  : DeleteFileVersion
    ' Purpose   : Delete File Version
    ' Inputs    : FileID, StrFileExtension
    '----------------------------------------------------------------------------
    Private Sub DeleteFileVersion(ByVal FileID As String, ByVal StrFileExtension As String)
        Try
            ' A version belongs to a file when the first 10 characters of its fileid equal the
            ' given FileID.
            Dim dt As DataTable = objDB.cmdDataTable("select fileid, filepath from FileVersion where substring(fileid , 1, 10)='" & Replace(FileID, "'", "''") & "'")
            Dim Path As String
            For i As Integer = 0 To dt.Rows.Count - 1
                ' This keeps the folder part of filepath, up to and including the last backslash,
                ' then adds the version id and the parent's extension. For example, "A\B\doc.txt"
                ' with id "V1" and ".pdf" gives "A\B\V1.pdf". With no backslash, LastIndexOf gives
                ' -1, so the prefix is empty and only "V1.pdf" remains.
                Path = Microsoft.VisualBasic.Mid(dt.Rows(i).Item("filepath").ToString(), 1, dt.Rows(i).Item("filepath").ToString.LastIndexOf("\") + 1) & dt.Rows(i).Item("fileid").ToString & StrFileExtension
                If IO.File.Exists(strDocsLocation & "\" & Path) Then
                    IO.File.Delete(strDocsLocation & "\" & Path)
                End If
            Next
            ' Rows are deleted only after every matching file has been handled. An exception is
            ' logged here, and the caller still deletes the main file.
            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid , 1, 10)='" & Replace(FileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------------
    ' Function  : Valid
    ' Purpose   : Validate Data
    '----------------------------------------------------------------------------
    Function Valid() As Boolean
        Try

            ' An empty editor text means no date was chosen, so the purge is refused with a
            ' message.
            If dtEditFile.Text = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Module_AdvSetting.Message("PU3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            Return True

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    '----------------------------------------------------------------------------
    ' Function  : btnCancel_Click
    ' Purpose   : The button cancel click
    '             Close the form
    ' Inputs    : sender and e
    '----------------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------------
    ' Function  : frmPurgeFiles_Load
    ' Purpose   : The form load and initialize
    ' Inputs    : sender and e
    '----------------------------------------------------------------------------
    Private Sub frmPurgeFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Module_AdvSetting.LoadApplicationIcon(Me)
            Me.Text = strDVTitleServer
            ' Index 0 makes creation date the default criterion.
            cmbPurgeBy.SelectedIndex = 0
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
