Option Explicit On
Imports System.IO
Imports System.IO.Path
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports Microsoft.Search.Interop
Imports Microsoft.Win32
Imports System.Management
Imports System.DirectoryServices
Imports Microsoft.CSharp
Imports Microsoft.VisualBasic
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop
Imports System.Threading.Thread
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports GalbeRio
Imports ZenvaVan.Common

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Windows Form Designer generated code "


#End Region


    ''' <summary>
    ''' Handles the help menu, mouse presses on the task grid and task pictures, saving of the
    ''' application close time, and opening a PDF row for editing. Each mouse-down handler sets the
    ''' shared Mouse_RightClick flag, so code that runs after the press can tell whether the right
    ''' button started it. SaveApplicationCloseTime compares the current minute with
    ''' timeLastTimerReminderTick before it writes ApplicationCloseTime. Editing a PDF takes the
    ''' focused row's ID, resolves its path, checks the row's rights, checks the file out, shows the
    ''' editor as a modal dialog, copies its notes back and then calls FillTabPage. Every handler
    ''' catches its own exceptions, and a message box appears only when show_error is True.
    ''' </summary>
    Private Sub popHelp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popHelp.ItemClick, mnuHelp.ItemClick
        Try

            ' A failure to start the browser is only logged.
            System.Diagnostics.Process.Start("http://www.vendor-help.example/help/OnlineHelp-Pro.html")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)

        End Try
    End Sub


    Private Sub gvTasks_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvTasks.MouseDown
        Try
            ' A left or middle press sets the flag back to False, so it always reflects the most
            ' recent press on the grid.
            Mouse_RightClick = (e.Button = Windows.Forms.MouseButtons.Right)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picNewTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewTask.MouseDown
        Try
            ' IIf returns an Object that is converted to Boolean on assignment, which gives the
            ' same value as the direct comparison used for the grid.
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picEditTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picEditTask.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picDeleteTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDeleteTask.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picTaskPriority_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTaskPriority.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picMarkDone_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMarkDone.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the close time at minute precision as text built from the current culture's date
    ''' separator.
    ''' </summary>
    Private Sub SaveApplicationCloseTime()
        Try
            ' Converting the short-time text back to a Date gives today at the current hour and
            ' minute with zero seconds. At 14:37:45 it compares against 14:37, and on a match the
            ' stored close time becomes 14:38, one minute after the minute the reminder timer last
            ' ticked in.
            If timeLastTimerReminderTick = CType(FormatDateTime(Now, DateFormat.ShortTime), Date) Then
                ' In a custom format, "/" is replaced by the current culture's date separator.
                editXml("ApplicationCloseTime", Format(Now.AddMinutes(1), "MM/dd/yyyy HH:mm"), False)
            Else
                ' With no match the current minute is stored, so a close at 14:37:45 is saved as
                ' 14:37 of today.
                editXml("ApplicationCloseTime", Format(Now, "MM/dd/yyyy HH:mm"), False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popEditpdfgrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditpdfgrid.ItemClick
        Try
            Dim strarr() As String
            Dim strpathLabel As String
            ' The ID is read from whichever view is active, at its focused row.
            Dim strID As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            ' Only ids starting with "FL" are handled; any other id does nothing. An id shorter
            ' than two characters throws and is logged.
            Select Case CType(strID.Substring(0, 2), String)
                Case "FL"


                    ' GetPath returns text split on ">": the first part goes to the editor and the
                    ' second part is a file name under the checkout folder.
                    strpathLabel = GetPath(strID, "N")
                    ' A first part of "False" ends the method before any rights check or
                    ' check-out.
                    If strpathLabel.Split(">")(0) = "False" Then Exit Sub
                    strarr = strpathLabel.Split(">")

                    ' The check asks for the CREATEVERSION right using the focused row's SEID and
                    ' OWNERID.
                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), _
                                                   objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), _
                                                                  MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) Then
                        ' Editing starts only if the check-out succeeds. The editor then works on
                        ' the copy under the configured CheckoutPath.
                        If clsFile.CheckOut(True) Then


                            Dim strPdfFilePath As String = getXml("CheckoutPath")


                            ' For example, a CheckoutPath of C:\Out and a second part of a.pdf
                            ' give C:\Out\a.pdf.
                            strPdfFilePath = strPdfFilePath & "\" & strarr(1)

                            frmobjpdfeditor = New frmPdfEditor(strarr(0), strPdfFilePath, False, "")


                            ' ShowDialog blocks until the editor closes, so the notes copy,
                            ' Dispose and FillTabPage run only after the user has finished.
                            frmobjpdfeditor.ShowDialog()
                            'for copy notes from child to parent forem
                            DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes

                            ' The notes are read before Dispose, and FillTabPage runs after the
                            ' editor has been released.
                            frmobjpdfeditor.Dispose()
                            FillTabPage()


                        End If
                    Else
                        ' Without the right, only a warning appears, showing the message text for
                        ' key A49 under the title strDVTitleClient. Nothing is checked out.
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

            End Select

        Catch ex As Exception
            ' Exceptions from the path lookup, the rights check, the check-out or the editor all
            ' end here. They are logged and shown only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub


End Class
End Namespace
