' A modal dialog titled with the client title plus "New version notes", whose OK and Cancel
' buttons report the user's choice through DialogResult. Each handler logs any exception and shows
' it in a message box only when show_error is set.
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmMakeCurrent

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call

      Me.Text = strDVTitleClient & " - " & "New version notes"
   End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Me.DialogResult = DialogResult.OK
            Me.Close()
            ' This runs after Close, so DialogResult is already OK even if this call on the main
            ' form's active view fails and is logged.
            objMain.gvActiveView.SelectRow(-1)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try

    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        Try
            ' Unlike OK, Cancel leaves the main form's active view untouched.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub


    Private Sub frmSaveSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If loading the icon fails, the error is only logged and the dialog still opens.
            LoadApplicationIcon(Me)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
End Class

End Namespace
