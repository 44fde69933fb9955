' Shows uninstall choices in a radio group and lets the remove-data box be used only when the
' second choice is picked. Checking that box shows a label and starts tmrFalsh, which makes the
' label flash; unchecking hides the label and stops the timer.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain

Namespace ZenvaVan
Public Class frmUninstaller


    Private Sub frmMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'set the project's name into the caption
        Me.Text = strDVTitleServer
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        'continue by close the form

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


    Private Sub rgUnistall_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rgUnistall.SelectedIndexChanged
        If rgUnistall.SelectedIndex = 1 Then
            ceRemoveData.Enabled = True
        Else
            ' Clearing the check first fires ceRemoveData_CheckedChanged, which hides the label
            ' and stops tmrFalsh before the box is disabled.
            ceRemoveData.Checked = False
            ceRemoveData.Enabled = False
        End If
    End Sub

    Private Sub ceRemoveData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ceRemoveData.CheckedChanged
        If ceRemoveData.Checked Then
            lblUninstallData.Visible = True
            tmrFalsh.Enabled = True
        Else
            lblUninstallData.Visible = False
            tmrFalsh.Enabled = False
        End If
    End Sub

    Private Sub tmrFalsh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrFalsh.Tick
        ' Each tick flips the label's visibility, so it blinks at the timer's interval until the
        ' box is unchecked.
        If lblUninstallData.Visible Then
            lblUninstallData.Visible = False
        Else
            lblUninstallData.Visible = True
        End If
    End Sub
End Class
End Namespace
