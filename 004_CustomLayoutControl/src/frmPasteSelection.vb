''' <summary>
''' Dialog for choosing how to paste: OK stores "Merge", "Before" or "After" in blnMerge for the
''' caller to read, and either button closes the form by setting DialogResult.
''' </summary>
Public Class frmPasteSelection

    ''' <summary>
    ''' Holds text, not a Boolean. It keeps its previous value when no option is selected or the
    ''' combo text is neither word.
    ''' </summary>
    Public blnMerge As String

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If Me.optAction.SelectedIndex = 0 Then
            blnMerge = "Merge"
        ElseIf Me.optAction.SelectedIndex = 1 Then
            ' Lower-casing makes the match ignore case, so "Before" and "BEFORE" both count.
            If Me.cmbBeforeAfter.Text.ToLower = "before" Then
                blnMerge = "Before"
            ElseIf Me.cmbBeforeAfter.Text.ToLower = "after" Then
                blnMerge = "After"
            End If
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmPasteSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Preselects the first item so the combo has text.
        Me.cmbBeforeAfter.SelectedIndex = 0
    End Sub
End Class
