' Handles the ribbon buttons for an open item: each save button puts the active inspector's
' current item into a one-element ArrayList and passes it to SaveItemsToDocsvault or
' SaveAttachmentToDocsvault. On load, the shared flag blnAttachent decides whether the
' save-attachment button is enabled. Every handler logs exceptions through WriteLog and shows them
' only when show_error is True.
Imports System.Windows.Forms

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core
Imports GalbeRio


Partial Public Class RibbonCtrlRead

    Private Sub BtnSaveMail_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles BtnSaveMail.Click
        Dim selectitems As ArrayList

        Try
            selectitems = New ArrayList
            ' Only the open item is saved; if no inspector is active, ActiveInspector is Nothing
            ' and the resulting exception goes to the Catch below.
            selectitems.Add(Globals.ThisAddIn.Application.ActiveInspector.CurrentItem)
            Globals.ThisAddIn.SaveItemsToDocsvault(selectitems)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            selectitems = Nothing
        End Try
    End Sub

    Private Sub BtnSaveAttachment_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles BtnSaveAttachment.Click
        Dim selectitems As ArrayList

        Try
            selectitems = New ArrayList
            ' This builds the same single-item list as the mail save.
            selectitems.Add(Globals.ThisAddIn.Application.ActiveInspector.CurrentItem)
            Globals.ThisAddIn.SaveAttachmentToDocsvault(selectitems)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub RibbonCtrlRead_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles Me.Load
        Try
            ' The flag is read only when the ribbon loads, so later changes to it do not update
            ' the button here.
            If blnAttachent = True Then
                Me.BtnSaveAttachment.Enabled = True
            Else
                Me.BtnSaveAttachment.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
