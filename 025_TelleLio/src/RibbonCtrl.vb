' Runs the add-in's AttchFileFromDocsvault when the ribbon's attach-file button is clicked, and
' catches every exception so that a failure stays inside the click handler.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core
Imports GalbeRio

Partial Public Class RibbonCtrl

    Private Sub btnAttachfile_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnAttachfile.Click
        Try
            Globals.ThisAddIn.AttchFileFromDocsvault()
        Catch ex As Exception
            ' The full exception text is always logged, but a message box appears only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
