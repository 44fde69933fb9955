' Shows the repository list stored in the XML file named by xmlDocsRepo in a DevExpress grid, and
' lets the user add, copy or edit repositories and choose which one is current. On load, a fresh
' DataSet is put in the shared dsRep and filled from that file when it exists, then
' AssignRepository sets captions, widths and a check editor for the CURR column. Each add, copy or
' edit dialog that returns OK causes the whole DataSet to be written back to the XML, cleared and
' reloaded through FillGrid. btnCurrent is disabled whenever the focused row's CURR is 1. Making a
' row current saves the choice to the XML and the registry, then restarts the program.
Imports System.IO
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.LookAndFeel
Imports Microsoft.Win32
Namespace DranoLia
Public Class frmRepository
    Private rbxCurrent As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private picCurrent As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit

    Private Sub frmRepository_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = strDVTitle & " - Repository Manager"
            Call LoadApplicationIcon(Me)

            ' A new DataSet replaces whatever dsRep held, so each opening of the form starts from
            ' the file rather than from earlier in-memory state.
            dsRep = New System.Data.DataSet

            If System.IO.File.Exists(xmlDocsRepo) Then
                Call FillGrid()
            End If
            Call AssignRepository()
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds an untyped Picture column to the already loaded tbRep, binds a picture editor to it,
    ''' and sets the embedded Bullet.png bitmap on each row whose CURR is 1. A second call fails
    ''' when the Picture column is added again, and the catch block handles it.
    ''' </summary>
    Public Sub newPic()
        Try
            Dim newColumn As New DataColumn("Picture", Type.GetType("System.Object"))
            dsRep.Tables("tbRep").Columns.Add(newColumn)
            picCurrent = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            Me.gcRepository.RepositoryItems.Add(Me.picCurrent)
            gvRepository.Columns("Picture").ColumnEdit = picCurrent
            For intX As Integer = 0 To (dsRep.Tables("tbRep").Rows.Count - 1)
                If dsRep.Tables("tbRep").Rows(intX).Item("CURR") = 1 Then
                    dsRep.Tables("tbRep").Rows(intX).Item("Picture") = New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType(), "Bullet.png"))
                End If
            Next
        Catch ex As Exception
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub AssignRepository()
        Try
            gvRepository.Columns("DESCRIPTION").Caption = "Description"
            gvRepository.Columns("LOCATION").Caption = "Location"
            gvRepository.Columns("CURR").Caption = "Current"

            ' ValueChecked "1" and ValueUnchecked "0" are strings, matching CURR values read from
            ' XML. DBNull is the grayed value, but NullStyle draws it as unchecked.
            Me.rbxCurrent = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
            Me.rbxCurrent.CheckStyle = CheckStyles.UserDefined
            Me.rbxCurrent.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            Me.rbxCurrent.ValueChecked = "1"
            Me.rbxCurrent.ValueUnchecked = "0"
            Me.rbxCurrent.ValueGrayed = DBNull.Value
            Me.gcRepository.RepositoryItems.Add(Me.rbxCurrent)
            gvRepository.Columns("CURR").ColumnEdit = rbxCurrent


            ' The three widths add up to 507 pixels.
            gvRepository.Columns("DESCRIPTION").Width = 120
            gvRepository.Columns("LOCATION").Width = 332
            gvRepository.Columns("CURR").Width = 55

        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' ReadXml merges into dsRep, so callers either clear the DataSet first or start from a new
    ''' one. The button state is set here for whichever row is focused after binding.
    ''' </summary>
    Public Sub FillGrid()
        Try
            dsRep.ReadXml(xmlDocsRepo)
            gcRepository.DataSource = dsRep.Tables("tbRep")
            If gvRepository.GetRowCellValue(gvRepository.FocusedRowHandle, gvRepository.Columns("CURR")) = 1 Then
                btnCurrent.Enabled = False
            Else
                btnCurrent.Enabled = True
            End If
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnNewRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewRep.Click
        Try
            ' The popup is placed at the form's position plus the button's offset, raised by the
            ' button height plus 5. For example, a form at (100,200) and a button at (10,300) with
            ' height 23 give (110,472).
            Call popRepo.ShowPopup(New Point(Me.Location.X + btnNewRep.Location.X, Me.Location.Y + btnNewRep.Location.Y - btnNewRep.Height - 5))
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub miNewRepo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miNewRepo.ItemClick
        Try
            Dim myfrmAddEditRep As frmAdd_EditRepository

            ' Mode 1 passes no row and index 0. On OK, dsRep is saved, cleared and reloaded, so
            ' the grid shows what is in the file.
            myfrmAddEditRep = New frmAdd_EditRepository(1, Nothing, 0)
            If myfrmAddEditRep.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dsRep.WriteXml(xmlDocsRepo)
                dsRep.Clear()
                Call FillGrid()
            End If
            myfrmAddEditRep.Dispose()
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub miCopyRepo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCopyRepo.ItemClick
        Try
            Dim myfrmAddEditRep As frmAdd_EditRepository

            ' Mode 3 passes the focused DataRow and its row handle. It uses the same save, clear
            ' and reload sequence as adding a new repository.
            myfrmAddEditRep = New frmAdd_EditRepository(3, gvRepository.GetDataRow(gvRepository.FocusedRowHandle), gvRepository.FocusedRowHandle)
            If myfrmAddEditRep.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dsRep.WriteXml(xmlDocsRepo)
                dsRep.Clear()
                Call FillGrid()
            End If
            myfrmAddEditRep.Dispose()
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            Dim myfrmAddEditRep As frmAdd_EditRepository

            ' Mode 2 passes the focused row and handle, like copying, followed by the same save
            ' and reload.
            myfrmAddEditRep = New frmAdd_EditRepository(2, gvRepository.GetDataRow(gvRepository.FocusedRowHandle), gvRepository.FocusedRowHandle)
            If myfrmAddEditRep.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dsRep.WriteXml(xmlDocsRepo)
                dsRep.Clear()
                Call FillGrid()
            End If
            myfrmAddEditRep.Dispose()
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCurrent.Click
        Try
            Dim sRepo As String = gvRepository.GetRowCellValue(gvRepository.FocusedRowHandle, gvRepository.Columns("LOCATION"))
            ' Values without a trailing backslash are trimmed and given one, so "C:\Repo " becomes
            ' "C:\Repo\" before the subpaths are appended.
            If Not sRepo.EndsWith("\") Then sRepo = sRepo.Trim & "\"
            If XtraMessageBox.Show(Message("A244"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' The switch happens only after the user confirms and only when the expected
                ' database file and both subfolders exist. Otherwise an error message is shown.
                If System.IO.File.Exists(sRepo & "DVPro Data\Tab\DVPro.FDB") AndAlso System.IO.Directory.Exists(sRepo & "DVPro Data\Docs") AndAlso System.IO.Directory.Exists(sRepo & "DVPro Data\Idx data") Then
                    ' Every row is reset to 0 before the focused row is set to 1, so only one row
                    ' ends up marked current.
                    For IntX As Integer = 0 To (dsRep.Tables("tbRep").Rows.Count - 1)
                        dsRep.Tables("tbRep").Rows(IntX).Item("CURR") = 0
                    Next
                    gvRepository.SetRowCellValue(gvRepository.FocusedRowHandle, gvRepository.Columns("CURR"), 1)
                    ' The new documents path goes into the first row of the DVP table, which is
                    ' saved with the XML. It is also written to the current user's registry key.
                    dsRep.Tables("DVP").Rows(0).Item("docslocation") = sRepo & "Melranex Data\"
                    Dim sKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                    sKey.SetValue("DocsLocation", sRepo & "Melranex Data\")

                    dsRep.WriteXml(xmlDocsRepo)
                    ' The program in the startup folder is started with argument "D", with its
                    ' path quoted to allow spaces. This instance then exits, so the new location
                    ' is picked up by a fresh process.
                    Call System.Diagnostics.Process.Start("""" & Application.StartupPath & "\DVPro.exe""", "D")
                    Application.Exit()
                Else
                    XtraMessageBox.Show(Message("A238"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub gvRepository_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvRepository.FocusedRowChanged
        Try
            ' Negative handles are skipped, which leaves the button state unchanged.
            If e.FocusedRowHandle >= 0 Then
                If gvRepository.GetRowCellValue(e.FocusedRowHandle, gvRepository.Columns("CURR")) = 1 Then
                    btnCurrent.Enabled = False
                Else
                    btnCurrent.Enabled = True
                End If
            End If
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
