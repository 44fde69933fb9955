' A Find dialog that searches PDF text in one of three owner forms: a frmPDFViewer with a
' GdPicture viewer, a frmPreviewPdf, or the editor form held in frmobjpdfeditor. The constructor
' used decides the target, and btnSearch_Click sends each search there and reports misses. On
' closing, the dialog copies its text and case option into public fields and clears the owner's
' blnfrmfind flag.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Namespace DranoLia
Public Class frmpdfFind
    Public strfind As String
    Public blnCase As Boolean
    Private blnfoundstr As Boolean
    Dim frmobjPrev As frmPreviewPdf
    ' The GdPicture viewer of frmPDFViewer, when that form opened this dialog.
    Dim frmobjViewer As frmPDFViewer
    ' 1-based index of the next match to ask the viewer for on its current page.
    Private Occurrence As Integer = 1
    ''' <summary>
    ''' The text of the previous viewer search; when it changes, Occurrence restarts at 1.
    ''' </summary>
    Private strLastFind As String
    ''' <summary>
    ''' Set by the constructors and read only when frmobjViewer is Nothing, to choose the preview
    ''' form over the editor.
    ''' </summary>
    Dim blnFromViewer As Boolean = False
    ''' <summary>
    ''' True after a hit, so the first miss after it shows message A206 once; later misses show A205
    ''' with the text.
    ''' </summary>
    Dim blnstrFirst As Boolean
    Private Sub frmFind_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' EditValue may be Nothing, and calling Trim on it would throw.
            If mruFind.EditValue Is Nothing = False Then
                strfind = mruFind.EditValue.Trim()
            End If
            blnCase = chkCase.Checked

            ' The viewer is checked first because the frmPDFViewer constructor also sets
            ' blnFromViewer.
            If frmobjViewer IsNot Nothing Then
                frmobjViewer.blnfrmfind = False
            ElseIf blnFromViewer Then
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
            ' Index 0 searches downward. Only the two findText calls use this direction;
            ' FindInViewer ignores it.
            If rgrpDirection.SelectedIndex = 0 Then
                blnbottom = True
            Else
                blnbottom = False
            End If


            If frmobjViewer IsNot Nothing Then
                blnfoundstr = FindInViewer()
            ElseIf blnFromViewer Then
                blnfoundstr = frmobjPrev.AxVSPDFEditViewer.findText(mruFind.EditValue.trim(), chkCase.Checked, blnbottom)
            Else
                blnfoundstr = frmobjpdfeditor.AxVSPDFEdit1.findText(mruFind.EditValue.Trim(), chkCase.Checked, blnbottom)
            End If
            If blnfoundstr = False Then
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

    ''' <summary>
    ''' With this constructor both owners stay Nothing and blnFromViewer stays False, so searches go
    ''' to frmobjpdfeditor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Searches the viewer page by page from the current one, marks the match found and scrolls
    ''' it to the middle of the view. The search stops on the last page and never wraps.
    ''' </summary>
    Private Function FindInViewer() As Boolean
        Dim x As Integer, y As Integer, X1 As Integer, Y1 As Integer
        Dim viewer As GdPicture.GdViewer = frmobjViewer.GdViewer1
        viewer.RemoveAllRegions()
        ' Example: searching "tax" twice leaves Occurrence at 3, and switching to "fee" starts
        ' again at 1.
        If strLastFind <> mruFind.EditValue.Trim Then Occurrence = 1
        strLastFind = mruFind.EditValue.Trim
        Do
            If viewer.PdfSearchText(mruFind.EditValue.trim, Occurrence, chkCase.Checked) Then
                viewer.GetRectCoordinatesOnDocument(X1, Y1, x, y)
                ' Str gives a positive number a leading space, so the first region is named
                ' "Region 1". It is drawn in yellow with a mask pen.
                viewer.AddRegion("Region" & Str(Occurrence), X1, Y1, x, y, GdPicture.ForegroundMixMode.ForegroundMixModeMASKPEN, viewer.ARGB(255, 255, 255, 0))
                Occurrence += 1
                ' The viewer was locked while it stepped past pages without a match; unlocking and
                ' redisplaying shows the page where the match was found.
                If viewer.LockViewer Then
                    viewer.LockViewer = False
                    viewer.DisplayPage(viewer.CurrentPage)
                End If
                ' This centres the match: with Y1 = 900 and a viewer 400 high, the scroll position
                ' becomes 700.
                viewer.SetVScrollBarPosition(Y1 - viewer.Height / 2)
                viewer.SetHScrollBarPosition(X1 - viewer.Width / 2)
                Return True
            End If
            ' There are no more matches on this page, so the next page is searched from its first
            ' occurrence.
            Occurrence = 1
            ' On the last page the viewer is unlocked and redrawn, and the search fails rather
            ' than wrapping to page 1.
            If viewer.CurrentPage >= viewer.PageCount Then
                viewer.LockViewer = False
                viewer.DisplayPage(viewer.CurrentPage)
                Return False
            End If
            ' The viewer stays locked while it steps to the next page, and is unlocked only at a
            ' hit or on the last page.
            viewer.LockViewer = True
            viewer.DisplayPage(viewer.CurrentPage + 1)
        Loop
    End Function

    Public Sub New(ByVal blnfrom As Boolean, ByRef frmObj As frmPDFViewer)
        InitializeComponent()
        frmobjViewer = frmObj
        blnFromViewer = blnfrom
    End Sub

    Public Sub New(ByVal blnfrom As Boolean, ByRef frmObj As frmPreviewPdf)
        InitializeComponent()
        frmobjPrev = frmObj
        blnFromViewer = blnfrom
    End Sub
End Class
End Namespace
