' Keeps the scanner window's preview area sized to the form as it is resized, minimized or
' maximized. Both handlers read the last recorded form size from the shared ScannerSize string
' ("width,height"), grow the picture panel by the difference, and lay out the inner panel, preview
' box and labels from it. They then write the current size back, so each pass measures only the
' change since the previous one.
Imports DevExpress.XtraEditors
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports DevelopDotNet.Compression
Namespace DranoLia
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region " General Declarations"

#End Region

    ''' <summary>
    ''' Runs once a user drag-resize finishes; blnload decides whether the layout is recalculated at
    ''' all.
    ''' </summary>
    Private Sub frmScanner_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            ' Only the minimized and maximized states change blnload; a normal-state resize keeps
            ' whatever value the last state change left.
            If Me.WindowState = FormWindowState.Minimized Then
                blnload = False
            ElseIf Me.WindowState = FormWindowState.Maximized Then
                blnload = True
            End If
            If blnload Then
                ' ScannerSize must hold two comma-separated numbers; a missing comma or
                ' non-numeric part throws, which the Catch below logs.
                formwd = ScannerSize.Split(","c)(0)
                formht = ScannerSize.Split(","c)(1)
                pnlpicbox.Location = New Point(330, 1)
                ' The panel grows by the form's size change, e.g. stored "800,600", form now
                ' 1000x700, panel 400x500 becomes 600x600.
                pnlpicbox.Size = New Size(pnlpicbox.Width + (Me.Width - formwd), pnlpicbox.Height + (Me.Height - formht))
                Panel1.Location = New Point(0, 30)
                ' Continuing the example, Panel1 becomes 598x567 and the preview 594x563, giving
                ' pbxwd 574 and pbxht 543 as a 20-pixel inner margin.
                Panel1.Size = New Size(pnlpicbox.Width - 2, pnlpicbox.Height - 33)
                pbxImagePreview.Location = New Point(3, 3)
                pbxImagePreview.Size = New Size(Panel1.Width - 4, Panel1.Height - 4)
                lblscan1.Width = Panel1.Width - 4
                lblscan.Width = Panel1.Width - 4

                pbxwd = pbxImagePreview.Width - 20
                pbxht = pbxImagePreview.Height - 20
                pnlPrevBtns.Width = Panel1.Width - 4
                If pbxImagePreview.Image IsNot Nothing Then
                    ' With an image loaded and both scan labels hidden, blank-page and new-file
                    ' checked, show_preview re-renders the image at the new size.
                    If lblscan1.Visible = False And lblscan.Visible = False And chkblnkpage.Checked = True And chkMakeNewFile.Checked = True Then
                        Call show_preview(True)
                    ElseIf (blnApndflg = True OrElse rdgnew_apndScan.SelectedIndex = 1) And chkMultiplePage.Checked = False Then
                        Call show_preview(True)
                    Else
                        ' Otherwise only the layout is reapplied, leaving the current image
                        ' unscaled.
                        Panel1.Location = New Point(0, 30)
                        Panel1.Size = New Size(pnlpicbox.Width - 2, pnlpicbox.Height - 33)
                        pbxImagePreview.Location = New Point(3, 3)
                        pbxImagePreview.Size = New Size(Panel1.Width - 4, Panel1.Height - 4)
                        lblscan1.Width = Panel1.Width - 4
                        lblscan.Width = Panel1.Width - 4

                        pbxwd = pbxImagePreview.Width - 20
                        pbxht = pbxImagePreview.Height - 20


                    End If
                Else
                    ' No image loaded, so the containers are sized without calling show_preview.
                    Panel1.Location = New Point(0, 30)
                    Panel1.Size = New Size(pnlpicbox.Width - 2, pnlpicbox.Height - 33)
                    pbxImagePreview.Location = New Point(3, 3)
                    pbxImagePreview.Size = New Size(Panel1.Width - 4, Panel1.Height - 4)
                    lblscan1.Width = Panel1.Width - 4
                    lblscan.Width = Panel1.Width - 4

                    pbxwd = pbxImagePreview.Width - 20
                    pbxht = pbxImagePreview.Height - 20
                End If
                ' Recording the new size here makes the next resize compute its delta from this
                ' size, not the original one.
                formwd = Me.Width
                formht = Me.Height
                ScannerSize = formwd.ToString & "," & formht.ToString
            End If
        Catch ex As Exception
            ' Every failure is logged; the message box appears only when Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fires on every size change, including maximize and restore, which do not raise ResizeEnd;
    ''' blnmaximized gates the work here.
    ''' </summary>
    Private Sub frmScanner_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            ' As above, a normal-state change leaves blnmaximized at its previous value.
            If Me.WindowState = FormWindowState.Minimized Then
                blnmaximized = False
            ElseIf Me.WindowState = FormWindowState.Maximized Then
                blnmaximized = True
            End If
            If blnmaximized = True Then
                ' Same "width,height" parsing and delta sizing as the ResizeEnd handler, sharing
                ' the same ScannerSize value.
                formwd = ScannerSize.Split(","c)(0)
                formht = ScannerSize.Split(","c)(1)
                pnlpicbox.Location = New Point(330, 1)
                pnlpicbox.Size = New Size(pnlpicbox.Width + (Me.Width - formwd), pnlpicbox.Height + (Me.Height - formht))
                Panel1.Location = New Point(0, 30)
                Panel1.Size = New Size(pnlpicbox.Width - 2, pnlpicbox.Height - 33)
                pbxImagePreview.Location = New Point(3, 3)
                pbxImagePreview.Size = New Size(Panel1.Width - 4, Panel1.Height - 4)
                lblscan1.Width = Panel1.Width - 4
                lblscan.Width = Panel1.Width - 4

                pbxwd = pbxImagePreview.Width - 20
                pbxht = pbxImagePreview.Height - 20
                pnlPrevBtns.Width = Panel1.Width - 4

                If pbxImagePreview.Image IsNot Nothing Then
                    ' Unlike ResizeEnd, this branch requires blank-page and new-file both
                    ' unchecked before re-rendering the preview.
                    If lblscan1.Visible = False And lblscan.Visible = False And chkblnkpage.Checked = False And chkMakeNewFile.Checked = False Then
                        Call show_preview(True)
                    ElseIf (blnApndflg = True OrElse rdgnew_apndScan.SelectedIndex = 1) And chkMultiplePage.Checked = False Then
                        Call show_preview(True)
                    Else
                        Panel1.Location = New Point(0, 30)
                        Panel1.Size = New Size(pnlpicbox.Width - 2, pnlpicbox.Height - 33)
                        pbxImagePreview.Location = New Point(3, 3)
                        pbxImagePreview.Size = New Size(Panel1.Width - 4, Panel1.Height - 4)
                        lblscan1.Width = Panel1.Width - 4
                        lblscan.Width = Panel1.Width - 4

                        pbxwd = pbxImagePreview.Width - 20
                        pbxht = pbxImagePreview.Height - 20

                    End If
                Else
                    Panel1.Location = New Point(0, 30)
                    Panel1.Size = New Size(pnlpicbox.Width - 2, pnlpicbox.Height - 33)
                    pbxImagePreview.Location = New Point(3, 3)
                    pbxImagePreview.Size = New Size(Panel1.Width - 4, Panel1.Height - 4)
                    lblscan1.Width = Panel1.Width - 4
                    lblscan.Width = Panel1.Width - 4

                    pbxwd = pbxImagePreview.Width - 20
                    pbxht = pbxImagePreview.Height - 20
                End If
                ' Writing back keeps both handlers in step, so whichever runs next sees the latest
                ' size.
                formwd = Me.Width
                formht = Me.Height
                ScannerSize = formwd.ToString & "," & formht.ToString
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
