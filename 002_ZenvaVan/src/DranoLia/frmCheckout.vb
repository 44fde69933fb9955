' Presents the check-out options dialog and hands the user's choices back through public fields
' that stay readable after the form closes. The constructor reads saved settings through getXml to
' preset the open-file checkbox and the checkout folder, and prompts for a folder when the saved
' one is blank or cannot be listed. OK copies the folder path, open-file and subfolder choices
' into strLocation, blnOpenFile and blnSubFld and clears blnClose. Cancel, refusing the folder
' prompt, or any close without OK leaves blnClose True. blnFileCheckout and CheckFolder decide
' whether the open-with and subfolder options can be used.
Imports DevExpress.XtraEditors
Namespace DranoLia
Public Class frmCheckOut
    Public blnOpenFile As Boolean
    Public blnSubFld As Boolean
    Public blnClose As Boolean
    Public strLocation As String
    Public blnFileCheckout As Boolean = False ' to enable open with selection option for only single file is selected for checked out - else will disable the option.
    ''' <summary>
    ''' Only OK sets this, so the Closed handler can tell an OK close from any other close.
    ''' </summary>
    Private blnCancelCheck As Boolean
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs before Load, so the saved settings and any folder prompt are applied when the form
        ' is constructed.
        SetOptions()
    End Sub

    Private Sub frmCheckOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Check Out"
            Me.tbxCheckoutPath.BackColor = Me.lblCheckout.BackColor
            ' This only disables the option here; it is enabled later only through
            ' chkOpenFile_CheckedChanged.
            If chkOpenFile.Checked = False Then rbtnOpen.Enabled = False
            Me.btnOk.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub SetOptions()
        Try
            Dim openfile As String = getXml("checkoutfileopen")
            If openfile = "True" Then
                Me.chkOpenFile.Checked = True
                Me.blnOpenFile = True
            Else
                Me.chkOpenFile.Checked = False
                Me.blnOpenFile = False
            End If

            Dim checkPath As String = getXml("CheckoutPath")
            ' GetFiles returns a length of at least zero whenever it succeeds, so this test passes
            ' for any readable folder; a missing or unreadable folder makes GetFiles throw and
            ' moves control to the Catch block.
            If checkPath.ToString.Trim <> "" AndAlso System.IO.Directory.GetFiles(checkPath.ToString).Length >= 0 Then
                Me.tbxCheckoutPath.Text = checkPath
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A160"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Question)
                Using MyFolder As New FolderBrowserDialog
                If MyFolder.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If MyFolder.SelectedPath Is Nothing Then Exit Sub
                    Me.tbxCheckoutPath.Text = MyFolder.SelectedPath
                    ' The stored setting adds a subfolder to the chosen path, while the text box
                    ' shows the path without it, so choosing C:\Work shows C:\Work but saves
                    ' C:\Work\ZenvaVan\.
                    editXml("CheckoutPath", Me.tbxCheckoutPath.Text & "\ZenvaVan\", False)
                Else
                    ' Declining to pick a folder counts as cancelling the whole check-out.
                    blnClose = True
                    Me.Close()
                    Exit Sub
                End If
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' An access-denied folder is only logged, with no prompt, so the text box is not
            ' filled from the saved setting.
            If Not TypeOf ex Is UnauthorizedAccessException Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A160"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Question)
                Using MyFolder As New FolderBrowserDialog
                If MyFolder.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If MyFolder.SelectedPath Is Nothing Then Exit Sub
                    Me.tbxCheckoutPath.Text = MyFolder.SelectedPath
                    editXml("CheckoutPath", Me.tbxCheckoutPath.Text & "\Melranex\", False)
                Else
                    blnClose = True
                    Me.Close()
                    Exit Sub
                End If
                End Using
            End If
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' The location is read from the text box only when OK is pressed, so it reflects a
            ' path chosen in SetOptions or typed by the user.
            Me.strLocation = Me.tbxCheckoutPath.Text.Trim
            If Me.chkOpenFile.Checked = True Then
                Me.blnOpenFile = True
            Else
                Me.blnOpenFile = False
            End If

            If Me.ChkSubFolders.Checked = True Then
                Me.blnSubFld = True
            Else
                Me.blnSubFld = False
            End If

            If chkDontShow.Checked = True Then editXml("ShowCheckoutForm", "True", False)
            Me.blnClose = False
            ' Setting blnCancelCheck before Close stops the Closed handler from treating this
            ' close as a cancel.
            blnCancelCheck = True
            blnEnterPress = True
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            blnClose = True
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub CheckFolder(ByVal blnFld As Boolean)
        Try
            If blnFld = True Then Me.ChkSubFolders.Enabled = True Else Me.ChkSubFolders.Enabled = False
            ' The flag is cleared even though the checkbox keeps its state; OK reads the checkbox
            ' again, so the final value comes from the checkbox.
            blnSubFld = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub ChkSubFolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSubFolders.CheckedChanged
        Try
            If Me.ChkSubFolders.Checked = True Then Me.blnSubFld = True Else Me.blnSubFld = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmCheckOut_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Covers closes that bypass both buttons, such as the window's close box, so they
            ' count as cancelled.
            If blnCancelCheck = False And blnClose = False Then blnClose = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub chkOpenFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOpenFile.CheckedChanged
        Try
            ' Both conditions are needed, so with blnFileCheckout False the option stays disabled
            ' even when the box is checked.
            If Me.chkOpenFile.Checked = True And blnFileCheckout = True Then rbtnOpen.Enabled = True Else rbtnOpen.Enabled = False ' to enable open with selection option for only single file is selected for check out - else will disable the option.
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
