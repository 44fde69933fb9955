' Shows a go-to-page dialog from the toolbar button and moves the PDF viewer to the page chosen
' there.
Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Buttons"

#Region "GotoPage"

    Private Sub btnGotoPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGotoPage.ItemClick
        Try
            ' A new dialog is built from the current page count only while blnfrmGoto is False;
            ' otherwise the existing instance is shown again.
            If blnfrmGoto = False Then
                objfrmPdfGoto = New FrmPDFGoTo(AxVSPDFEdit1.pageCount)
            End If
            If objfrmPdfGoto.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The page changes only when the dialog closes with OK.
                AxVSPDFEdit1.CurrentPage = CInt(objfrmPdfGoto.spnpgno.EditValue)
            End If
        Catch ex As Exception
            ' Failures are always logged, but only shown to the user when Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

#End Region

#End Region

End Class
End Namespace
