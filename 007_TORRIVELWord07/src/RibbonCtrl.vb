' Routes each ribbon button click to one operation on Globals.ThisAddIn: save, check in, undo
' check-out, save as new, check out or view. Every handler wraps its single call the same way. An
' exception is written to the log and, depending on the shared show_error flag, also shown in a
' message box, so it never propagates into Office. The handlers keep no state and ignore any value
' the add-in methods return, so a call that fails without throwing leaves no trace here.
Imports System
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports GalbeRio
Imports Word = Microsoft.Office.Interop.Word

Partial Public Class RibbonCtrl
    Inherits OfficeRibbon

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSave.Click
        Try
            ' "SV" is passed through as the save mode. Any result the call returns is discarded,
            ' so only an exception reaches the catch block.
            Globals.ThisAddIn.SavetoMelranex("SV")
        Catch ex As Exception
            GalbeRio.WriteLog(ex.ToString)
            ' The user sees the error only when GalbeRio.ModMain.show_error is True; otherwise the log is
            ' the only record.
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnCheckin_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCheckin.Click
        Try
            ' True is the only argument passed. As in the other handlers, a failure is reported
            ' only if it surfaces as an exception.
            Globals.ThisAddIn.CheckInFile(True)
        Catch ex As Exception
            GalbeRio.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnUndochkout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnUndochkout.Click
        Try
            Globals.ThisAddIn.UndoCheckoutFile()
        Catch ex As Exception
            GalbeRio.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnSaveasNew_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSaveasNew.Click
        Try
            Globals.ThisAddIn.SaveasNewFile()
        Catch ex As Exception
            GalbeRio.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Nothing from the current document is passed from here; the add-in method builds its own
    ''' request.
    ''' </summary>
    Private Sub btnCheckout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCheckout.Click
        Try
            Globals.ThisAddIn.CheckOutToEdit()
        Catch ex As Exception
            GalbeRio.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnView.Click
        Try
            Globals.ThisAddIn.ViewFile()
        Catch ex As Exception
            GalbeRio.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
