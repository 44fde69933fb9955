' Collects a page range for deleting pages from the document in frmobjpdfeditor's AxVSPDFEdit1
' control and reports it through the dialog result. The radio group toggles whether the From and
' To spinners can be edited, and the spinners' changing events refuse values below 1. The OK
' handler checks the range against the control's page count, stores To minus From in the public
' icount field and closes with OK. Every handler logs exceptions through WriteLog and shows them
' only when show_error is set.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain

Namespace ZenvaVan
Public Class frmPdfDelete
    ''' <summary>
    ''' Set on OK to To minus From, so From 3 and To 5 gives 2 and equal bounds give 0; it keeps its
    ''' earlier value when a bound check fails, and is negative when the dialog rejected From above
    ''' To.
    ''' </summary>
    Public icount As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Read on each OK press, so the upper bound follows the control's current page count.
            Dim pagecount As Integer = frmobjpdfeditor.AxVSPDFEdit1.pageCount
            'Validating The Number of Pages
            If CInt(spnFrom.EditValue) > pagecount Then
                XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                spnFrom.Focus()
                Return
            ElseIf CInt(spnTo.EditValue) > pagecount Then
                XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                spnTo.Focus()
                Return
            ElseIf spnFrom.EditValue < 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            ElseIf spnTo.EditValue < 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            Else
                ' Range order is checked only here, after both bounds passed the page-count and
                ' sign checks; From 5 and To 3 gives -2, shows a message and leaves the dialog
                ' open.
                icount = CInt(spnTo.EditValue.ToString()) - CInt(spnFrom.EditValue.ToString())
                If icount < 0 Then
                    XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub rdgrpDelete_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdgrpDelete.SelectedIndexChanged
        Try
            ' Index 0 locks both spinners and any other index unlocks them; the OK checks still
            ' read the spinner values either way.
            If rdgrpDelete.SelectedIndex = 0 Then
                spnFrom.Enabled = False
                spnTo.Enabled = False
            Else
                spnFrom.Enabled = True
                spnTo.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub spnTo_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles spnTo.EditValueChanging
        Try
            ' Cancelling the change keeps the previous value, so any entry of 0 or below is
            ' refused with a message.
            If e.NewValue < 1 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub spnFrom_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles spnFrom.EditValueChanging
        Try
            If e.NewValue < 1 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the icon setup runs on load; the spinners' enabled state changes only when the radio
    ''' selection changes.
    ''' </summary>
    Private Sub frmPdfDelete_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub
End Class
End Namespace
