Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Namespace DranoLia
Public Class frmpdfFind
    Public strfind As String
    Public blnCase As Boolean
    Private blnfoundstr As Boolean
    Dim frmobjPrev As frmPreviewPdf
    Dim blnFromViewer As Boolean = False
    Dim blnstrFirst As Boolean
    Private Sub frmFind_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' strfind and blnCase keep the last search for the caller after the form closes.
            If mruFind.EditValue Is Nothing = False Then
                strfind = mruFind.EditValue.Trim()
            End If
            blnCase = chkCase.Checked

            ' Clears the open-dialog flag on whichever form opened this dialog.
            If blnFromViewer Then
                frmobjPrev.blnfrmfind = False
            Else
                frmobjpdfeditor.blnfrmfind = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmFind_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mruFind.Focus()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim blnbottom As Boolean
            ' Item 0 is "Up", so choosing Up passes True as the third findText argument and Down
            ' passes False.
            If rgrpDirection.SelectedIndex = 0 Then
                blnbottom = True
            Else
                blnbottom = False
            End If


            If blnFromViewer Then
                blnfoundstr = frmobjPrev.AxVSPDFEditViewer.findText(mruFind.EditValue.trim(), chkCase.Checked, blnbottom)
            Else
                blnfoundstr = frmobjpdfeditor.AxVSPDFEdit1.findText(mruFind.EditValue.Trim(), chkCase.Checked, blnbottom)
            End If
            If blnfoundstr = False Then
                ' blnstrFirst is True only right after a hit. The first miss after a hit shows
                ' A206 and clears it. Later misses, or misses before any hit, show A205 with the
                ' search text.
                If blnstrFirst = True Then
                    XtraMessageBox.Show(Message("A206"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    blnstrFirst = False
                Else
                    XtraMessageBox.Show(Message("A205") & mruFind.EditValue.Trim(), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            Else
                blnstrFirst = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' frmObj is used only when blnfrom is True. Otherwise the search goes to frmobjpdfeditor.
    ''' </summary>
    Public Sub New(ByVal blnfrom As Boolean, ByRef frmObj As frmPreviewPdf)
        InitializeComponent()
        frmobjPrev = frmObj
        blnFromViewer = blnfrom
    End Sub
End Class
End Namespace
