Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmMain

    ' Activate Melranex: the registration form opened from the running program (blnRegIn: closing
    ' it returns to the program instead of ending it).
    Private Sub mnuActivateMelranex_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuActivateMelranex.ItemClick
        Try
            ' The flag is set just before the registration dialog opens and cleared again only
            ' after the dialog has closed and been disposed.
            blnRegIn = True
            frmReg = New frmRegister
            frmReg.ShowDialog()
            frmReg.Dispose()
            ' frmReg is not local to this handler, so it is set to Nothing after Dispose and no
            ' reference to the disposed form is left behind.
            frmReg = Nothing
            blnRegIn = False
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try
    End Sub

    Private Sub mnuActivateMelranexOCR_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuActivateMelranexOCR.ItemClick
        Try
            ' Unlike the activation above, the OCR registration form is a local variable and sets
            ' no flag; it is disposed as soon as its modal dialog closes.
            Dim frmOCR As New frmOCRRegister
            frmOCR.ShowDialog()
            frmOCR.Dispose()
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try
    End Sub

    Private Sub mnuChangePassword_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuChangePassword.ItemClick
        Try
            ' The dialog is built for the logged-in user, whose ID (strUserId) is passed to its
            ' constructor.
            Dim frmcp As New frmChangePassword(strUserId)
            frmcp.ShowDialog()
            frmcp.Dispose()
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MsgBox(Ex.ToString)
        End Try
    End Sub

End Class
End Namespace
