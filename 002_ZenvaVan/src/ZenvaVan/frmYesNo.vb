' A confirmation dialog for deletions. The constructor sets it up with a mode string, parallel
' lists of item IDs and names, a show-again flag and a message code. On load, the mode and message
' code choose the prompt text, and drawer-style prompts also centre the two buttons. Pressing Yes
' uses the same mode to delete a drawer, a single item or several items, then closes with
' DialogResult.Yes. Pressing No closes the form and sets the shared blnNobtn flag. Every handler
' logs its errors and shows them only when show_error is True.
Namespace ZenvaVan
Public Class frmYesNo
    Dim strDeleteMode As String
    Dim arrFileFolderID As System.Collections.ArrayList
    Dim arrFileFolderNm As System.Collections.ArrayList
    Dim blnShowAgain As Boolean
    Dim strMsg As String
    ''' <summary>
    ''' Drawer, Single and the name-based messages read index 0 of these lists, so callers using
    ''' those modes must pass non-empty lists. Entries at the same index in the ID and name lists
    ''' describe the same item.
    ''' </summary>
    Public Sub New(ByVal strMode As String, Optional ByVal arrFileFolderID As System.Collections.ArrayList = Nothing, Optional ByVal arrFileFolderNm As System.Collections.ArrayList = Nothing, Optional ByVal blnShowAgain As Boolean = False, Optional ByVal msg As String = "")
        MyBase.New()
        strDeleteMode = strMode
        Me.arrFileFolderID = arrFileFolderID
        Me.arrFileFolderNm = arrFileFolderNm
        Me.blnShowAgain = blnShowAgain
        strMsg = msg
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' With no mode or message set, Yes matches no case and just closes with Yes, and the load
    ''' handler falls through to the generic A173 message.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Private Sub btnYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Try
            ' The flag is cleared before any deletion starts, so it reads False even if the delete
            ' then throws.
            blnNobtn = False

            Select Case strDeleteMode
                Case "Drawer"
                    Dim objDelFileFolder As New clsDeleteFileFolders
                    objDelFileFolder.DeleteDrawer(arrFileFolderID(0))
                    objDelFileFolder = Nothing
                Case "Single"
                    ' The wait dialog appears while frmDelYesNo is hidden. DoEvents lets the UI
                    ' repaint before the deletion below blocks the thread.
                    Dim wait As New DevExpress.Utils.WaitDialogForm("", "Deleting files/folders..." & vbCrLf & "Please wait...", New Size(250, 75), Me)
                    wait.Owner = Me
                    frmDelYesNo.Visible = False
                    Application.DoEvents()

                    Dim objDelFileFolder As New clsDeleteFileFolders
                    Try

                    ' Shortcut (.lnk) items are only removed from the container table by file ID,
                    ' with quotes doubled for the SQL literal, and are then marked "T" in
                    ' htSelectedRow. All other items go through clsDeleteFileFolders.Delete.
                    If IO.Path.GetExtension(arrFileFolderNm(0)) = ".lnk" Then
                        objDB.cmdExecuteNonQuery("Delete from container where fileid='" & Replace(CStr(arrFileFolderID(0)), "'", "''") & "'")
                        htSelectedRow(arrFileFolderID(0)) = "T"
                        blnDeleteFailed = False
                    Else
                        objDelFileFolder.Delete(arrFileFolderID(0))
                    End If

                    'back to main form
                    objMain.Activate()
                    Finally
                        ' Finally closes the wait dialog even when the delete throws. The outer
                        ' Catch then logs the error and the form stays open without a Yes result.
                        wait.Close()
                    End Try

                    objDelFileFolder = Nothing
                Case "Multiple"
                    DeleteFileFolder(arrFileFolderID, arrFileFolderNm, blnShowAgain)
            End Select
            ' This line runs only when no exception occurred, so a Yes result means the deletion
            ' branch finished.
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Try
            ' blnNobtn is still set after Close, inside the same handler.
            Me.Close()
            blnNobtn = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmYesNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - Confirm Delete"
            Dim bmp As Bitmap = SystemIcons.Question.ToBitmap()
            bmp.MakeTransparent(Color.Transparent)
            PictureEdit1.Image = bmp
            Select Case strDeleteMode
                Case "Drawer"
                    lblMessage.Text = Message("A33")
                    lblMessage.Text = lblMessage.Text + vbCrLf + vbCrLf + Message("A34")
                    btnYes.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    ' Worked example: with a 300-wide panel and 75-wide buttons, Yes goes to 150 -
                    ' 75 - 5 = 70 and No to 150, leaving a 10-pixel gap centred on the panel.
                    btnYes.Left = PanelControl2.Width / 2 - btnYes.Width - 5
                    btnNo.Left = btnYes.Left + btnYes.Width + 5
                Case "Task"
                    lblMessage.Text = Message("A100")
                    lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
                Case Else
                    ' Modes other than Drawer and Task pick their text by message code. CR, C and
                    ' R prefix the quoted first name, so they need arrFileFolderNm.
                    Select Case Me.strMsg
                        Case "CR"
                            lblMessage.Text = "'" + arrFileFolderNm(0).ToString + "' " + Message("A42")
                        Case "C"
                            lblMessage.Text = "'" + arrFileFolderNm(0).ToString + "' " + Message("A40")
                        Case "R"
                            lblMessage.Text = "'" + arrFileFolderNm(0).ToString + "' " + Message("A41")
                        Case "FCR"
                            lblMessage.Text = Message("A48")
                        Case "DR"
                            lblMessage.Text = Message("A33")
                            lblMessage.Text = lblMessage.Text + vbCrLf + vbCrLf + Message("A34")
                            btnYes.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                            btnYes.Left = PanelControl2.Width / 2 - btnYes.Width - 5
                            btnNo.Left = btnYes.Left + btnYes.Width + 5
                            ' Exit Sub skips the near and centre text alignment below, so this
                            ' layout matches the Drawer case.
                            Exit Sub
                        Case "File"
                            lblMessage.Text = Message("A45")
                            lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
                        Case Else
                            lblMessage.Text = Message("A173")
                    End Select
                    lblMessage.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                    lblMessage.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
