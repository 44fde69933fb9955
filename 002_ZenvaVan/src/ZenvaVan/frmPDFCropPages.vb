' Lets the user drag a crop frame over a dimmed image of the current PDF page and turns that frame
' into four margins in points plus a page list. Load renders the page, sizes the canvas and works
' out the pixel-to-point factors. The mouse handlers hit-test the eight grab handles or the
' frame's interior and update the shared corner fields X1, Y1, X2 and Y2. Paint redraws the frame
' from those fields. OK validates the page choice, asks for confirmation and leaves the margins
' and strPageList in public fields with DialogResult OK for the caller to read.
Imports System.Drawing.Imaging
Namespace ZenvaVan
Partial Public Class frmPDFCropPages

    Dim blnMain As Boolean
    ''' <summary>
    ''' The New instance is replaced in the constructor by an existing viewer, so this field and
    ''' tmpPDFViewer end up naming the same control.
    ''' </summary>
    Friend WithEvents PDFViewer As New AxVSPDFEditorX.AxVSPDFEdit
    Dim blnLandscape As Boolean = False
    Dim blnCrop As Boolean = False
    ''' <summary>
    ''' Points per canvas pixel, set in Load; for example a 612-point-wide page rendered 816 pixels
    ''' wide gives 0.75.
    ''' </summary>
    Private wFactor As Double = 1
    Private hFactor As Double = 1
    Private startMove As Boolean
    ''' <summary>
    ''' Last mouse position seen while moving the whole frame, so each MouseMove can turn it into a
    ''' delta.
    ''' </summary>
    Private m_SelectedMouseX As Integer
    Private m_SelectedMouseY As Integer
    Dim pn As New Pen(Color.Red)
    ''' <summary>
    ''' Opposite corners of the crop frame in canvas pixels; Reset puts X1,Y1 top-left and X2,Y2
    ''' bottom-right, and the margin maths in cmdOK_Click reads them in that role.
    ''' </summary>
    Dim X1, Y1, X2, Y2 As Integer

    ''' <summary>
    ''' -1 when no handle is grabbed, else the handle SetCursor hit: 8 is X1,Y1; 7 is X1,Y2; 6 is
    ''' X2,Y2; 5 is X2,Y1; 4, 3, 2 and 1 are the right, bottom, top and left midpoints.
    ''' </summary>
    Private m_DraggingHandle As Integer
    ''' <summary>
    ''' Full-opacity render of the page; the canvas shows a dimmed copy and Paint fills the frame
    ''' from this one.
    ''' </summary>
    Private PreviImage As Bitmap

    ''' <summary>
    ''' Whole canvas less 2 pixels, the same limit MouseMove and MoveRelative keep the corners
    ''' within.
    ''' </summary>
    Dim CropRect As Rectangle
    Dim tmpPDFViewer As New AxVSPDFEditorX.AxVSPDFEdit
    ''' <summary>
    ''' Results for the caller, valid only after the dialog closes with OK.
    ''' </summary>
    Public strPageList As String
    Public Topmargin As Double
    Public leftmargin As Double
    Public rightmargin As Double
    Public bottommargin As Double
    Dim GrabHandleWidth As Integer = 7
    ''' <summary>
    ''' Integer division, so 7 \ 2 = 3 and each handle spans 3 pixels either side of its centre.
    ''' </summary>
    Dim GrabHandleHalfWidth As Integer = GrabHandleWidth \ 2
    Public Sub New(Optional ByVal blnMain As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.blnMain = blnMain
        ' Picks which already-open viewer supplies the page, its size and the page count.
        If blnMain Then
            PDFViewer = objMain.AxVSPDFEditmain
            tmpPDFViewer = objMain.AxVSPDFEditmain
        Else
            PDFViewer = frmobjpdfeditor.AxVSPDFEdit1
            tmpPDFViewer = frmobjpdfeditor.AxVSPDFEdit1
        End If
        AddHandler Me.Load, AddressOf frmPDFCropPages_Load
    End Sub
    ''' <summary>
    ''' Shows the current page dimmed on the canvas (AutoSize: the canvas takes the page's size in
    ''' pixels), the crop frame over the whole page; the factors turn canvas pixels into points.
    ''' </summary>
    Private Sub frmPDFCropPages_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            LoadApplicationIcon(Me)
            Dim w, h As Double
            PDFViewer.getPageSize(PDFViewer.CurrentPage, w, h)
            blnLandscape = w > h
            ' Renders the page at its own size in pixels with no offset, so canvas pixels map one
            ' to one onto the image.
            PreviImage = CreateThumbnailFromVisage(PDFViewer, PDFViewer.CurrentPage, PDFViewer.PointsToPixels(w), PDFViewer.PointsToPixels(h), 0, 0)
            picCanvas.Image = ImageTransp(PreviImage)
            wFactor = w / PreviImage.Width
            hFactor = h / PreviImage.Height
            ' Starting frame covers the whole canvas; Reset copies it into the corner fields.
            CropRect = New Rectangle(0, 0, picCanvas.Width - 2, picCanvas.Height - 2)
            Reset()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' False (after a message) for a page range with a character other than digits, "," and "-",
    ''' a leading "-" or ",", two commas in a row or two hyphens in one piece.
    ''' </summary>
    Private Function chk_pg_range(ByVal strPg As String) As Boolean
        ' blncomma means the last non-digit was a comma with no digit since; blnhypen means the
        ' current comma-separated piece already has a hyphen.
        Dim blncomma, blnhypen As Boolean
        Try
            If strPg.StartsWith("-") Then
                XtraMessageBox.Show(Message("A200"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPages.Focus()
                Return False
            End If
            If strPg.StartsWith(",") Then
                XtraMessageBox.Show("," & Message("A203"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPages.Focus()
                Return False
            End If
            For Each i As Char In strPg
                If Not Char.IsDigit(i) And i <> "," And i <> "-" Then
                    XtraMessageBox.Show(i & Message("A196"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPages.Focus()
                    Return False
                End If
                ' Traced: "1-3,5" passes; "1,,2" fails at the second comma; "1-2-3" fails at the
                ' second hyphen. An exception is logged and the function falls through to False.
                If (i = "," And blncomma) Or (i = "-" And blnhypen) Then
                    XtraMessageBox.Show("Invalid page range", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                ' A comma starts a new piece, so each piece may hold one hyphen again.
                If i = "," Then blncomma = True : blnhypen = False
                If i = "-" Then blnhypen = True
                If Char.IsDigit(i) Then blncomma = False
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    Private Function ImageTransp(ByVal _gImage As Bitmap) As Bitmap
        Try
            Dim img As System.Drawing.Bitmap
            Dim imaG As Drawing.Bitmap

            img = New Bitmap(_gImage.Width, _gImage.Height)

            Dim imgAttr As New Drawing.Imaging.ImageAttributes
            Dim myCM As New Drawing.Imaging.ColorMatrix
            ' The default ColorMatrix is identity; scaling only the alpha entry draws the page at
            ' about 39% opacity, which gives the dimmed backdrop.
            myCM.Matrix33 = 0.3921569
            imgAttr.SetColorMatrix(myCM)

            Using grD As Drawing.Graphics = Drawing.Graphics.FromImage(img)
                grD.DrawImage(_gImage, New Rectangle(0, 0, _gImage.Width, _gImage.Height), 0, 0, _gImage.Width, _gImage.Height, GraphicsUnit.Pixel, imgAttr)
            End Using

            imaG = img
            Return imaG
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            ' On failure the canvas gets no image, and the caller's later use of PreviImage's size
            ' goes on regardless.
            Return Nothing
        End Try
    End Function

    Private Sub Reset()
        Try
            ' X2 and Y2 take CropRect's width and height, which equal its right and bottom edges
            ' only because CropRect starts at 0,0.
            X1 = CropRect.X
            X2 = CropRect.Width
            Y1 = CropRect.Y
            Y2 = CropRect.Height
            SetLabel()
            picCanvas.Invalidate()
            blnCrop = False
            cmdOK.Enabled = False
            ' Clears any grab, so the next MouseMove changes nothing until SetCursor finds a
            ' handle again.
            m_DraggingHandle = -1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Normalises the corners in case a handle was dragged past the opposite edge; X1=50 and X2=20
    ''' give X 20, width 30.
    ''' </summary>
    Public Function GetBounds() As Rectangle
        Return New Rectangle(Math.Min(X1, X2), Math.Min(Y1, Y2), _
            Math.Abs(X2 - X1), Math.Abs(Y2 - Y1))
    End Function

    ''' <summary>
    ''' Inclusive on every edge, so a click exactly on the frame line counts as inside.
    ''' </summary>
    Public Function IsAt(ByVal x As Integer, ByVal y As Integer) As Boolean
        If x < Math.Min(X1, X2) OrElse _
        x > Math.Max(X1, X2) OrElse _
        y < Math.Min(Y1, Y2) OrElse _
        y > Math.Max(Y1, Y2) Then Return False
        Return True
    End Function

    Private Sub picCanvas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCanvas.MouseDown
        Try

            startMove = True
            ' SetCursor also records which handle, if any, is under the mouse; a default cursor
            ' means no handle was hit.
            Me.Cursor = SetCursor(e.X, e.Y)
            If Me.Cursor Is Cursors.Default Then
                ' A press inside the frame but off the handles switches to move mode; a press
                ' outside leaves the handle at -1, so dragging there does nothing.
                If IsAt(e.X, e.Y) Then
                    ' Remember this point.
                    m_SelectedMouseX = e.X
                    m_SelectedMouseY = e.Y

                    ' Change the cursor.
                    Me.Cursor = Cursors.SizeAll
                End If
            End If
            picCanvas.Invalidate()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub picCanvas_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCanvas.MouseMove
        If startMove = True AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            ' SizeAll is only set by MouseDown's move branch, so the cursor itself carries the
            ' mode between events.
            If Me.Cursor Is Cursors.SizeAll Then

                ' We are moving a sizeable object.
                MoveSelectedDrawableToMouse(e.X, e.Y)
                blnCrop = True
                cmdOK.Enabled = True
            Else
                ' Points off the canvas are dropped, not clamped, so a fast drag can stop short of
                ' the edge.
                If e.X < 0 Or e.X > picCanvas.Width - 2 Then Exit Sub
                If e.Y < 0 Or e.Y > picCanvas.Height - 2 Then Exit Sub

                ' Each handle writes only the coordinates of the edges it sits on; midpoint
                ' handles change a single value.
                If m_DraggingHandle = 7 Then
                    X1 = e.X : Y2 = e.Y
                ElseIf m_DraggingHandle = 5 Then
                    X2 = e.X : Y1 = e.Y
                ElseIf m_DraggingHandle = 8 Then
                    X1 = e.X : Y1 = e.Y
                ElseIf m_DraggingHandle = 6 Then
                    X2 = e.X : Y2 = e.Y
                ElseIf m_DraggingHandle = 1 Then
                    X1 = e.X
                ElseIf m_DraggingHandle = 2 Then
                    Y1 = e.Y
                ElseIf m_DraggingHandle = 4 Then
                    X2 = e.X
                ElseIf m_DraggingHandle = 3 Then
                    Y2 = e.Y
                End If
                If m_DraggingHandle <> -1 Then
                    blnCrop = True
                    cmdOK.Enabled = True
                End If

            End If

            SetLabel()
        End If
    End Sub
    Private Sub SetLabel()
        ' Shows the frame size in points; a 400-pixel width at 0.75 reads "300.00". The "#.00"
        ' format prints zero as ".00".
        lblSize.Text = Format(Math.Abs(X2 - X1) * wFactor, "#.00") & " x " & Format(Math.Abs(Y2 - Y1) * hFactor, "#.00") & " pt"

    End Sub
    Private Sub picCanvas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCanvas.MouseUp
        ' Ends both move and handle drags; the corners keep their last values.
        startMove = False
        picCanvas.Invalidate()
        Me.Cursor = Cursors.Default
        m_DraggingHandle = -1
    End Sub

    Private Function SetCursor(ByVal x As Integer, ByVal y As Integer) As Cursor
        Try
            Dim rect As Rectangle

            ' Corners are tested before midpoints, so where squares overlap on a small frame the
            ' first hit in this order wins.
            rect = New Rectangle(X1 - GrabHandleHalfWidth, Y1 - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
            If rect.Contains(x, y) Then
                m_DraggingHandle = 8
                Return Cursors.SizeNWSE
            End If

            rect = New Rectangle(X1 - GrabHandleHalfWidth, Y2 - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
            If rect.Contains(x, y) Then
                m_DraggingHandle = 7
                Return Cursors.SizeNESW
            End If

            rect = New Rectangle(X2 - GrabHandleHalfWidth, Y2 - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
            If rect.Contains(x, y) Then
                m_DraggingHandle = 6
                Return Cursors.SizeNWSE
            End If

            rect = New Rectangle(X2 - GrabHandleHalfWidth, Y1 - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
            If rect.Contains(x, y) Then
                m_DraggingHandle = 5
                Return Cursors.SizeNESW
            End If

            ' "/" yields a Double that is rounded when passed as an Integer, so (10 + 15) / 2 =
            ' 12.5 becomes 12; Paint computes the same midpoints, so drawn and hit-tested handles
            ' match.
            rect = New Rectangle(X2 - GrabHandleHalfWidth, (Y2 + Y1) / 2 - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
            If rect.Contains(x, y) Then
                m_DraggingHandle = 4
                Return Cursors.SizeWE
            End If

            rect = New Rectangle((X1 + X2) / 2 - GrabHandleHalfWidth, Y2 - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
            If rect.Contains(x, y) Then
                m_DraggingHandle = 3
                Return Cursors.SizeNS
            End If

            rect = New Rectangle((X1 + X2) / 2 - GrabHandleHalfWidth, Y1 - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
            If rect.Contains(x, y) Then
                m_DraggingHandle = 2
                Return Cursors.SizeNS
            End If
            rect = New Rectangle(X1 - GrabHandleHalfWidth, (Y2 + Y1) / 2 - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
            If rect.Contains(x, y) Then
                m_DraggingHandle = 1
                Return Cursors.SizeWE
            End If

            ' On an exception nothing is returned, so MouseDown sees a cursor that is not Default
            ' and skips move mode.
            m_DraggingHandle = -1
            Return Cursors.Default

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    Private Sub picCanvas_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picCanvas.Paint
        Try
            'Get the bounding box of the crop selection.

            Dim rect As Rectangle = GetBounds()

            ' Draw the selection and its grab handles.
            e.Graphics.DrawRectangle(pn, New Rectangle(rect.X - 1, rect.Y - 1, rect.Width + 1, rect.Height + 1))
            ' The texture brush tiles PreviImage from the canvas origin, so the frame shows
            ' exactly the page area under it at full opacity over the dimmed backdrop.
            Using tb As New TextureBrush(PreviImage)
                e.Graphics.FillRectangle(tb, rect)
            End Using
            DrawGrabHandle(e.Graphics, X1, Y1)
            DrawGrabHandle(e.Graphics, X1, Y2)
            DrawGrabHandle(e.Graphics, X2, Y2)
            DrawGrabHandle(e.Graphics, X2, Y1)
            DrawGrabHandle(e.Graphics, X2, (Y2 + Y1) / 2)
            DrawGrabHandle(e.Graphics, (X1 + X2) / 2, Y2)
            DrawGrabHandle(e.Graphics, (X1 + X2) / 2, Y1)
            DrawGrabHandle(e.Graphics, X1, (Y2 + Y1) / 2)
            picCanvas.Invalidate()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub MoveSelectedDrawableToMouse(ByVal x As Integer, ByVal y As Integer)
        ' Delta from the previous mouse position, not from the press point, so each step moves the
        ' frame only by the latest motion.
        Dim dx As Integer = x - m_SelectedMouseX
        Dim dy As Integer = y - m_SelectedMouseY
        MoveRelative(dx, dy)

        m_SelectedMouseX = x
        m_SelectedMouseY = y
        SetLabel()
    End Sub
    Public Sub MoveRelative(ByVal dx As Integer, ByVal dy As Integer)
        ' Move the selected objects.
        X1 += dx
        If X1 < 0 Then X1 = 0
        Y1 += dy
        If Y1 < 0 Then Y1 = 0
        X2 += dx
        If X2 > picCanvas.Width - 2 Then X2 = picCanvas.Width - 2
        Y2 += dy
        If Y2 > picCanvas.Height - 2 Then Y2 = picCanvas.Height - 2

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' Only a changed frame is applied; without a crop the click does nothing.
            If blnCrop = True Then
                If RadioGroup1.SelectedIndex = 2 Then
                    If chk_pg_range(txtPages.Text.Trim) = False Then
                        Exit Sub
                    End If
                    Dim objAList As New ArrayList()
                    Dim tmpStr As String
                    Dim tmpStr2 As String
                    Dim temp_string() As String

                    Dim val_inserted As New Object
                    ' Every number is checked, whether alone or at either end of a range; Val of
                    ' an empty piece such as the tail of "1," is 0, so it fails the lower-bound
                    ' test.
                    temp_string = txtPages.Text.Split(","c)
                    For Each tmpStr In temp_string
                        If InStr(tmpStr, "-") Then
                            For Each tmpStr2 In tmpStr.Split("-"c)
                                objAList.Add(tmpStr2)
                            Next
                        Else

                            objAList.Add(tmpStr)
                        End If
                    Next
                    For Each val_inserted In objAList
                        ' Bounds are 1 to pageCount inclusive; a range's order, such as "5-2", is
                        ' not checked here.
                        If Val(val_inserted.ToString) > PDFViewer.pageCount Then
                            XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtPages.Focus()
                            txtPages.SelectAll()
                            objAList.Clear()
                            Exit Sub
                        End If
                        If Val(val_inserted.ToString) <= 0 Then
                            XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtPages.Focus()
                            txtPages.SelectAll()
                            objAList.Clear()
                            Exit Sub
                        End If
                    Next

                End If
                ' Nothing is stored unless the user confirms; answering No leaves the dialog open.
                If (XtraMessageBox.Show(Message("A259"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes) Then
                    If RadioGroup1.SelectedIndex = 1 Then
                        strPageList = "1-" & PDFViewer.pageCount
                    ElseIf RadioGroup1.SelectedIndex = 0 Then
                        ' CurrentPage is turned into a string here, giving a single page number.
                        strPageList = PDFViewer.CurrentPage
                    ElseIf RadioGroup1.SelectedIndex = 2 Then
                        strPageList = txtPages.Text.Trim
                    End If
                    ' The caller receives spaces where the user typed commas; hyphenated ranges
                    ' pass through as typed.
                    strPageList = strPageList.Replace(",", " ")
                    ' Pixel gaps between the frame and each canvas edge become points. With the
                    ' canvas 818 wide (816 after the 2-pixel margin), X2=700 and wFactor 0.75:
                    ' (816 - 700) × 0.75 = 87.
                    Topmargin = Y1 * hFactor
                    leftmargin = X1 * wFactor
                    rightmargin = (picCanvas.Width - 2 - X2) * wFactor
                    bottommargin = (picCanvas.Height - 2 - Y2) * hFactor
                    ' Setting DialogResult closes a modal form, returning OK to the code that
                    ' opened it.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DrawGrabHandle(ByVal gr As Graphics, ByVal x As Integer, ByVal y As Integer)
        ' A 7-pixel square centred on the point, filled and then outlined.
        gr.FillRectangle(Brushes.LightYellow, x - GrabHandleHalfWidth, y - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
        gr.DrawRectangle(Pens.Black, x - GrabHandleHalfWidth, y - GrabHandleHalfWidth, GrabHandleWidth, GrabHandleWidth)
    End Sub

    Private Sub lnkReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkReset.Click
        Reset()
    End Sub

    ''' <summary>
    ''' Only the custom choice, index 2, takes a typed page list. OK is enabled here even without a
    ''' crop, but its handler still requires blnCrop.
    ''' </summary>
    Private Sub RadioGroup1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioGroup1.SelectedIndexChanged
        If RadioGroup1.SelectedIndex = 2 Then
            txtPages.Enabled = True
        Else
            txtPages.Enabled = False
        End If
        cmdOK.Enabled = True
    End Sub

End Class
End Namespace
