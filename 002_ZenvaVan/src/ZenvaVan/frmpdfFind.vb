' Find dialog that searches text in one of two PDF hosts. When created through the viewer
' constructor with the flag set, it walks the viewer's GdViewer1 page by page. Each hit gets a
' yellow highlight region and is scrolled into the middle of the view. Otherwise it passes the
' text, case option and direction to the editor control's findText. Occurrence and strLastFind
' keep their values between clicks, so each repeated search moves to the next match. On closing,
' the dialog stores the text and case option and clears the host's blnfrmfind flag.
Imports DevExpress.XtraEditors
Imports GalbeRio
Namespace ZenvaVan
Public Class frmpdfFind

    Public strfind As String
    Public blnCase As Boolean
    Private blnfoundstr As Boolean
    Private frmobjPrev As frmPDFViewer
    Private blnFromViewer As Boolean = False
    ''' <summary>
    ''' Set True after a successful search. The first failure after a hit then shows message A206,
    ''' and any later failure shows A205 followed by the search text.
    ''' </summary>
    Private blnstrFirst As Boolean
    ''' <summary>
    ''' One-based index of the next match to request on the current page. It goes back to 1 when the
    ''' search text changes or when a page has no further match.
    ''' </summary>
    Private Occurrence As Integer = 1
    Private strLastFind As String

#Region "Form Events"

    Private Sub frmFind_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If mruFind.EditValue IsNot Nothing Then
                strfind = mruFind.EditValue.Trim()
            End If
            blnCase = chkCase.Checked
            If blnFromViewer Then
                ' Clears the open-dialog flag only on the host this dialog was built for.
                frmobjPrev.blnfrmfind = False
            Else
                frmobjpdfeditor.blnfrmfind = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub frmFind_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            mruFind.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim blndwn As Boolean
        Dim x As Integer, y As Integer, X1 As Integer, Y1 As Integer
        Dim Found As Boolean

        Try
            ' Index 0 means search downward. Only the editor path uses the direction.
            If rgrpDirection.SelectedIndex = 0 Then
                blndwn = True
            Else
                blndwn = False
            End If
            If blnFromViewer Then
                frmobjPrev.GdViewer1.RemoveAllRegions()
                ' A new search string starts again at the first occurrence on the current page.
                ' The occurrence number does not carry over from the previous text.
                If strLastFind <> mruFind.EditValue.Trim Then Occurrence = 1
                strLastFind = mruFind.EditValue.Trim
                Found = False
                ' Example: page 2 holds two matches. The first two clicks highlight occurrence 1
                ' and then 2. On the third click the search misses, so the counter resets to 1,
                ' page 3 is displayed, and occurrence 1 is looked for there. The loop ends at the
                ' last page.
                While Found = False
                    blnfoundstr = frmobjPrev.GdViewer1.PdfSearchText(mruFind.EditValue.trim, Occurrence, chkCase.Checked)
                    If blnfoundstr Then
                        frmobjPrev.GdViewer1.GetRectCoordinatesOnDocument(X1, Y1, x, y)
                        ' Str adds a leading space for positive numbers, so the regions are named
                        ' like "Region 1".
                        frmobjPrev.GdViewer1.AddRegion("Region" & Str(Occurrence), X1, Y1, x, y, _
                                                    GdPicture.ForegroundMixMode.ForegroundMixModeMASKPEN, _
                                                    frmobjPrev.GdViewer1.ARGB(255, 255, 255, 0))
                        Occurrence += 1
                        If frmobjPrev.GdViewer1.LockViewer Then
                            frmobjPrev.GdViewer1.LockViewer = False
                            frmobjPrev.GdViewer1.DisplayPage(frmobjPrev.GdViewer1.CurrentPage)
                        End If
                        ' Centres the hit. For example, with Y1 = 900 and a viewer height of 600,
                        ' the vertical position becomes 600.
                        frmobjPrev.GdViewer1.SetVScrollBarPosition(Y1 - frmobjPrev.GdViewer1.Height / 2)
                        frmobjPrev.GdViewer1.SetHScrollBarPosition(X1 - frmobjPrev.GdViewer1.Width / 2)
                        Exit While
                    Else
                        If blnfoundstr Then Exit While
                        Occurrence = 1
                        If frmobjPrev.GdViewer1.CurrentPage = frmobjPrev.GdViewer1.PageCount Then
                            If frmobjPrev.GdViewer1.LockViewer Then
                                frmobjPrev.GdViewer1.LockViewer = False
                                frmobjPrev.GdViewer1.DisplayPage(frmobjPrev.GdViewer1.CurrentPage)
                            End If
                            Exit While
                        End If
                        ' The viewer stays locked while the search skips from page to page. It is
                        ' unlocked, and the current page redisplayed, once a hit is found or the
                        ' last page is reached.
                        frmobjPrev.GdViewer1.LockViewer = True
                        frmobjPrev.GdViewer1.DisplayPage(frmobjPrev.GdViewer1.CurrentPage + 1)
                        Continue While
                    End If
                End While
            Else
                blnfoundstr = frmobjpdfeditor.AxVSPDFEdit1.findText(mruFind.EditValue.Trim, chkCase.Checked, blndwn)
            End If
            If blnfoundstr = False Then
                If blnstrFirst = True Then
                    XtraMessageBox.Show(Message("A206"), _
                      strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnstrFirst = False
                Else
                    XtraMessageBox.Show(Message("A205") & mruFind.EditValue.Trim, _
                                      strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                blnstrFirst = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' blnfrom chooses the viewer path. The parameterless constructor leaves blnFromViewer False,
    ''' so the search goes to the editor.
    ''' </summary>
    Public Sub New(ByVal blnfrom As Boolean, ByRef frmObj As frmPDFViewer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        frmobjPrev = frmObj
        blnFromViewer = blnfrom
    End Sub

    Private Sub frmpdfFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.F3 Or e.KeyCode = Keys.Enter Then
                ' Enter and F3 repeat the search. The handler receives Nothing for sender and
                ' args, which it never reads.
                btnSearch_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
End Class
End Namespace
