' A modal dialog whose OK button closes it with an OK result for the caller, and which takes the
' application icon when it loads.
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Public Class frmCheckinViewOpt

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' On a form shown with ShowDialog, setting DialogResult closes it and returns OK to
            ' the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ' Failures are always logged, and shown to the user only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmCheckinViewOpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainModule.LoadApplicationIcon(Me)
    End Sub
End Class
End Namespace
