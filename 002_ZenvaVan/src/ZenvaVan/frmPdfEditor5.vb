' Handlers on the PDF editor form that drive the AxVSPDFEdit1 control: rotating or extracting text
' from every page, building and applying stamps from the pdfstamp table, and pushing values from
' spinners, text boxes and a font dialog onto the currently selected object. Most edits to the
' control sit between beginUpdate and endUpdate. Each handler catches exceptions, writes them to
' the log, and shows them only when show_error is True. GenerateStampMenu packs each stamp's
' color, flags and raw text into the menu item's Tag, and StampItem_ItemClick splits that Tag back
' apart to build the stamp text. The geometry and pen handlers reread the selection on every event
' into the shared objpdf field rather than relying on an earlier value.
Imports GalbeRio
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports OpenVault.Common

Namespace ZenvaVan

    Partial Public Class frmPdfEditor
        Inherits DevExpress.XtraEditors.XtraForm

        'Variables

#Region "  -  Properties Page"

#End Region

#Region "  -  Stamp tool"

#End Region

#Region "  -  TextBox Variables - For Autograph, Signature and Stamp"

#End Region

#Region "  -  Icon Spacing Variables"

#End Region

#Region "  -  Char Spacing spinner"

#End Region

#Region "  -  Word spacing spinner"

#End Region

#Region "  -  Stroke Pen Width"

#End Region

#Region "  -  Font Style"

#End Region

#Region "  -  Multipage View -All Pages Rotate - Left & Right"

        ''' <summary>
        ''' Both the menu item and the toolbar button run this. rotatePage works on the current page
        ''' only, so the loop moves CurrentPage through 1 to pageCount and calls rotatePage(True) on
        ''' each page. The page the user was on is saved first and set back after endUpdate.
        ''' </summary>
        Private Sub mnuAllPages_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAllPages.ItemClick, btnrotaterightall.ItemClick
            Try

                setViewTool_None()
                WaitCursor()
                Dim lngPage As Short

                lngPage = AxVSPDFEdit1.CurrentPage
                ' The per-page changes are batched between this call and endUpdate below.
                AxVSPDFEdit1.beginUpdate()
                For i As Integer = 1 To AxVSPDFEdit1.pageCount
                    AxVSPDFEdit1.CurrentPage = i
                    AxVSPDFEdit1.rotatePage(True)
                Next
                AxVSPDFEdit1.endUpdate()
                DefaultCursorSB()
                AxVSPDFEdit1.CurrentPage = lngPage
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Mirrors the handler above but passes False to rotatePage, so every page turns the
        ''' opposite way. The menu item and the toolbar button share this handler.
        ''' </summary>
        Private Sub mnuAllPagesL_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAllPagesL.ItemClick, btnrotateleftAll.ItemClick
            Dim lngPage As Short
            Try

                setViewTool_None()
                WaitCursor()
                lngPage = AxVSPDFEdit1.CurrentPage
                AxVSPDFEdit1.beginUpdate()
                For i As Integer = 1 To AxVSPDFEdit1.pageCount
                    AxVSPDFEdit1.CurrentPage = i
                    AxVSPDFEdit1.rotatePage(False)
                Next
                AxVSPDFEdit1.endUpdate()
                DefaultCursorSB()
                AxVSPDFEdit1.CurrentPage = lngPage
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

#End Region

#Region "  -  Add Stamp Question asking"

        ''' <summary>
        ''' Runs when the control creates an object. The link check runs first, so link annotations
        ''' return before the general annotation test. Any other annotation switches the viewer to
        ''' the annotation tool and sets blnNewStamp.
        ''' </summary>
        Private Sub AxVSPDFEdit1_OnObjectCreated(ByVal sender As System.Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnObjectCreatedEvent) Handles AxVSPDFEdit1.OnObjectCreated
            If TypeOf e.obj Is VSPDFEditorX.VSPDFLinkAnnotationObj Then
                Exit Sub
            End If
            If TypeOf e.obj Is VSPDFEditorX.VSPDFAnnotationObj Then
                AxVSPDFEdit1.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtAnnotation
                blnNewStamp = True
            End If

        End Sub
        ''' <summary>
        ''' Rebuilds the stamp dropdown on tbtnstamp and mnuStamp from scratch. It adds a Customize
        ''' entry, then Static and Dynamic submenus filled from the pdfstamp table. Both link lists
        ''' are cleared first, so repeated calls, such as after the customize dialog returns OK, do
        ''' not duplicate entries. The same item object is added to both containers, and its click
        ''' handler is attached once.
        ''' </summary>
        Private Sub GenerateStampMenu()
            Try
                tbtnstamp.ItemLinks.Clear()
                mnuStamp.ItemLinks.Clear()
                ' StampItem is a form field reused for every item built here; after the method
                ' only the last item remains in it.
                StampItem = New BarButtonItem
                StampItem.Caption = "Customize"
                StampItem.Tag = "Customize"
                tbtnstamp.AddItem(StampItem)
                mnuStamp.AddItem(StampItem)
                AddHandler StampItem.ItemClick, AddressOf StampItem_ItemClick

                StampsubItemStatic = New BarSubItem()
                StampsubItemStatic.Caption = "Static"
                StampsubItemStatic.Tag = "Static"
                tbtnstamp.AddItem(StampsubItemStatic)
                mnuStamp.AddItem(StampsubItemStatic)

                StampsubItemDynamic = New BarSubItem()
                StampsubItemDynamic.Caption = "Dynamic"
                StampsubItemDynamic.Tag = "Dynamic"
                tbtnstamp.AddItem(StampsubItemDynamic)
                mnuStamp.AddItem(StampsubItemDynamic)

                Dim dtStamp As New DataTable
                Dim strstamptext As String

                ' The empty DataTable created above is replaced by the table this query returns.
                dtStamp = objDB.cmdDataTable("Select * from pdfstamp")
                Dim k As Short
                For k = 0 To dtStamp.Rows.Count - 1
                    StampItem = New BarButtonItem
                    ' The caption previews the stamp. The user's full name is appended directly
                    ' after STAMPTEXT with no separator when USEUSER is set. USEDATE adds " on "
                    ' and today's date, and USETIME adds " at " and the current time as hh:mm tt.
                    ' Both branches add the date and time the same way and differ only in the
                    ' name. For example, "Approved by " with all three flags gives "Approved by
                    ' <name> on <date> at 03:15 PM".
                    strstamptext = dtStamp.Rows(k).Item("STAMPTEXT")
                    If CBool(dtStamp.Rows(k).Item("USEUSER")) Then
                        strstamptext = strstamptext & strUserFullName
                        If CBool(dtStamp.Rows(k).Item("USEDATE")) Then
                            strstamptext = strstamptext & " on " & Today()
                        End If
                        If CBool(dtStamp.Rows(k).Item("USETIME")) Then
                            strstamptext = strstamptext & " at " & Format(Now(), "hh:mm tt")
                        End If
                    Else
                        If CBool(dtStamp.Rows(k).Item("USEDATE")) Then
                            strstamptext = strstamptext & " on " & Today()
                        End If
                        If CBool(dtStamp.Rows(k).Item("USETIME")) Then
                            strstamptext = strstamptext & " at " & Format(Now(), "hh:mm tt")
                        End If
                    End If
                    StampItem.Caption = strstamptext
                    ' The Tag holds five "~"-separated fields: STAMPCOLOR, USEUSER, USEDATE,
                    ' USETIME (as True or False), and the raw STAMPTEXT. StampItem_ItemClick reads
                    ' them by index 0 to 4, so this order must match there. A "~" inside STAMPTEXT
                    ' would leave only the part before it in field 4.
                    StampItem.Tag = dtStamp.Rows(k).Item("STAMPCOLOR") & "~" & CBool(dtStamp.Rows(k).Item("USEUSER")) & "~" & CBool(dtStamp.Rows(k).Item("USEDATE")) & "~" & CBool(dtStamp.Rows(k).Item("USETIME")) & "~" & dtStamp.Rows(k).Item("STAMPTEXT")

                    ' Rows flagged ISSYSTEM go under Static; all other rows go under Dynamic.
                    If CBool(dtStamp.Rows(k).Item("ISSYSTEM")) Then
                        StampsubItemStatic.AddItem(StampItem)
                    Else
                        StampsubItemDynamic.AddItem(StampItem)
                    End If
                    AddHandler StampItem.ItemClick, AddressOf StampItem_ItemClick
                Next
                ' Link 1 is the Static submenu, so BeginGroup puts a separator between Customize
                ' and the submenus. This happens only when the table returned more than one row.
                If dtStamp.Rows.Count > 1 Then
                    tbtnstamp.ItemLinks.Item(1).BeginGroup = True
                    mnuStamp.ItemLinks.Item(1).BeginGroup = True
                End If
                dtStamp.Dispose()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Shared click handler for Customize and every stamp item. Customize is recognised by its
        ''' caption: it opens frmPdfCustomStamp and rebuilds the menu only when the dialog returns
        ''' OK. Any other item has its Tag decoded into a stamp on the control.
        ''' </summary>
        Private Sub StampItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
            Try
                If e.Item.Caption.ToUpper = "CUSTOMIZE" Then
                    Dim frmstamp As New frmPdfCustomStamp
                    If frmstamp.ShowDialog() = DialogResult.OK Then
                        GenerateStampMenu()
                    End If
                    frmstamp.Dispose()
                    Exit Sub
                End If
                ' result(0) is the color code, result(1) to result(3) are the user, date and time
                ' flags, and result(4) is the raw stamp text.
                Dim result() As String = e.Item.Tag.ToString.Split("~"c)
                Dim strstamptext As String

                ' The date and time are taken now, at click time, not from the caption built
                ' earlier. The first extra part starts on a new line indented by two spaces. For
                ' example, the flags False, True, True with "Received" give "Received", a line
                ' break, then "  <today> at 09:05 AM". With only the time flag set, the second
                ' line is "  at 09:05 AM".
                strstamptext = result(4).ToString
                If result(1).ToString.ToUpper = "TRUE" Then
                    strstamptext = strstamptext & Chr(13) & Chr(10) & "  " & strUserFullName
                    If result(2).ToString.ToUpper = "TRUE" Then
                        strstamptext = strstamptext & " on " & Today()
                    End If
                    If result(3).ToString.ToUpper = "TRUE" Then
                        strstamptext = strstamptext & " at " & Format(Now(), "hh:mm tt")
                    End If
                ElseIf result(2).ToString.ToUpper = "TRUE" Then
                    strstamptext = strstamptext & Chr(13) & Chr(10) & "  " & Today()
                    If result(3).ToString.ToUpper = "TRUE" Then
                        strstamptext = strstamptext & " at " & Format(Now(), "hh:mm tt")
                    End If
                ElseIf result(3).ToString.ToUpper = "TRUE" Then
                    strstamptext = strstamptext & Chr(13) & Chr(10) & "  at " & Format(Now(), "hh:mm tt")
                End If

                ' The color code picks the stamp color: 0 is red, 1 is green (0,150,0) and 2 is
                ' blue, with white for the other two color arguments. Any other code matches no
                ' Case, so no stamp is created. The first text argument carries two leading
                ' spaces; the second is the text unchanged.
                Select Case result(0).ToString
                    Case "0"
                        AxVSPDFEdit1.CreateDesignStampEx("  " & strstamptext, strstamptext, RGB(255, 0, 0), RGB(255, 255, 255), RGB(255, 255, 255))
                    Case "1"
                        AxVSPDFEdit1.CreateDesignStampEx("  " & strstamptext, strstamptext, RGB(0, 150, 0), RGB(255, 255, 255), RGB(255, 255, 255))
                    Case "2"
                        AxVSPDFEdit1.CreateDesignStampEx("  " & strstamptext, strstamptext, RGB(0, 0, 255), RGB(255, 255, 255), RGB(255, 255, 255))
                End Select
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try


        End Sub
#End Region

        ''' <summary>
        ''' Collects the text of every page into one string and shows it in Notepad through a
        ''' temporary file. The current page is saved before the loop and restored after it, as in
        ''' the rotate handlers.
        ''' </summary>
        Private Sub mnuAllPagesExtract_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAllPagesExtract.ItemClick, btnExtracttextAll.ItemClick
            Try
                WaitCursor()
                Dim sb As New Text.StringBuilder
                Dim lngPage As Short
                lngPage = AxVSPDFEdit1.CurrentPage
                AxVSPDFEdit1.beginUpdate()
                For i As Integer = 1 To AxVSPDFEdit1.pageCount
                    AxVSPDFEdit1.CurrentPage = i
                    sb.Append(AxVSPDFEdit1.getPageText)
                    ' Append adds no newline, so the first AppendLine ends the page's last line
                    ' and the next four leave four blank lines before the following page.
                    sb.AppendLine()
                    sb.AppendLine()
                    sb.AppendLine()
                    sb.AppendLine()
                    sb.AppendLine()
                Next
                AxVSPDFEdit1.endUpdate()
                AxVSPDFEdit1.CurrentPage = lngPage

                ' GetTempFileName creates an empty, uniquely named file. The StreamWriter then
                ' overwrites it in its default UTF-8 encoding, and Notepad is started as a
                ' separate process to open it.
                Dim tempFileName As String = System.IO.Path.GetTempFileName()
                Dim sw As New System.IO.StreamWriter(tempFileName)

                sw.WriteLine(sb.ToString())
                sw.Close()
                DefaultCursorSB()
                Dim p As System.Diagnostics.Process = System.Diagnostics.Process.Start("notepad.exe", tempFileName)
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        'Font Style
        Private Function GetFontStyle(ByVal intStyle As Integer) As FontStyle
            Try
                ' Maps the control's integer style code to a single FontStyle: 1 is bold, 2
                ' italic, 4 underline and 8 strikeout. Any other value, including combinations
                ' such as 3, gives Regular. These codes equal the FontStyle flag values, so only
                ' single flags are kept.
                Select Case intStyle
                    Case 0
                        GetFontStyle = FontStyle.Regular
                    Case 1
                        GetFontStyle = FontStyle.Bold
                    Case 2
                        GetFontStyle = FontStyle.Italic
                    Case 4
                        GetFontStyle = FontStyle.Underline
                    Case 8
                        GetFontStyle = FontStyle.Strikeout
                    Case Else
                        GetFontStyle = FontStyle.Regular
                End Select
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

        End Function
        ''' <summary>
        ''' Acts only when the selection is a text object. It seeds a FontDialog with that object's
        ''' font, and on OK writes the chosen name, size and style back to the object. The chosen
        ''' name is also shown on the button.
        ''' </summary>
        Private Sub btnFontStyle_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnfontstyle.ButtonClick
            Dim objtext As VSPDFEditorX.VSPDFTextObj
            Try
                objtext = TryCast(AxVSPDFEdit1.getSelectionObject, VSPDFEditorX.VSPDFTextObj)
                If objtext IsNot Nothing Then
                    Dim fontDlg As New FontDialog
                    'Set the initial font of the FontDialog based on the selected text
                    fontDlg.Font = New Font(objtext.fontName, CSng(objtext.fontSize), GetFontStyle(objtext.fontStyle))

                    'Show the Font dialog and if the dialog result is OK then update the selected text's font
                    If fontDlg.ShowDialog() = DialogResult.OK Then
                        btnfontstyle.Text = fontDlg.Font.Name
                        AxVSPDFEdit1.beginUpdate()
                        objtext.fontName = fontDlg.Font.Name
                        objtext.fontSize = fontDlg.Font.Size
                        ' The enum value is written as is, so a combined style such as bold italic
                        ' (3) is stored, even though GetFontStyle maps that code back to Regular.
                        objtext.fontStyle = fontDlg.Font.Style
                        AxVSPDFEdit1.endUpdate()
                        ' The selection is read again after the change and passed to
                        ' FillLocation_Size.
                        FillLocation_Size(AxVSPDFEdit1.getSelectionObject)
                    End If
                    fontDlg.Dispose()
                End If
                objtext = Nothing
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

#Region "  -  Icons Spacing X and Y and Width and Height"

        ''' <summary>
        ''' Enter in any of the four spinners applies all four values at once through setBounds(x,
        ''' y, width, height) on the selected object; other keys return immediately. The Validating
        ''' handler below does the same when focus leaves, so a value is applied either way.
        ''' </summary>
        Private Sub spnht_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnht.KeyDown, spnwd.KeyDown, spnx.KeyDown, spnY.KeyDown
            Try
                If e.KeyCode <> Keys.Return Then Exit Sub
                objpdf = AxVSPDFEdit1.getSelectionObject
                If objpdf IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    objpdf.setBounds(CDbl(spnx.EditValue), CDbl(spnY.EditValue), CDbl(spnwd.EditValue), CDbl(spnht.EditValue))
                    AxVSPDFEdit1.endUpdate()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Runs for all four spinners without a key check, reading the current selection into the
        ''' shared objpdf field each time.
        ''' </summary>
        Private Sub spnht_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles spnht.Validating, spnwd.Validating, spnx.Validating, spnY.Validating
            Try
                objpdf = AxVSPDFEdit1.getSelectionObject
                If objpdf IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    objpdf.setBounds(CDbl(spnx.EditValue), CDbl(spnY.EditValue), CDbl(spnwd.EditValue), CDbl(spnht.EditValue))
                    AxVSPDFEdit1.endUpdate()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

#End Region

#Region "  -  Character Spacing"

        ''' <summary>
        ''' Writes charSpacing only when the selection is a text object. Enter here and Validating
        ''' below apply the same value, so either pressing Enter or leaving the spinner takes
        ''' effect.
        ''' </summary>
        Private Sub spnchrspc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnchrspc.KeyDown
            Try
                If e.KeyCode <> Keys.Return Then Exit Sub
                Dim objtext As VSPDFEditorX.VSPDFTextObj = TryCast(AxVSPDFEdit1.getSelectionObject, VSPDFEditorX.VSPDFTextObj)
                If objtext IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    objtext.charSpacing = CDbl(spnchrspc.EditValue)
                    AxVSPDFEdit1.endUpdate()
                End If

            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        Private Sub spnchrspc_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles spnchrspc.Validating
            Try
                Dim objtext As VSPDFEditorX.VSPDFTextObj = TryCast(AxVSPDFEdit1.getSelectionObject, VSPDFEditorX.VSPDFTextObj)
                If objtext IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    objtext.charSpacing = CDbl(spnchrspc.EditValue)
                    AxVSPDFEdit1.endUpdate()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

#End Region

#Region "  -  Word Spacing"

        ''' <summary>
        ''' Same pattern as character spacing, writing wordSpacing on a selected text object when
        ''' Enter is pressed or, below, when focus leaves.
        ''' </summary>
        Private Sub spnWordspc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnWordspc.KeyDown
            Try
                If e.KeyCode <> Keys.Return Then Exit Sub
                Dim objtext As VSPDFEditorX.VSPDFTextObj = TryCast(AxVSPDFEdit1.getSelectionObject, VSPDFEditorX.VSPDFTextObj)
                If objtext IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    objtext.wordSpacing = CDbl(spnWordspc.EditValue)
                    AxVSPDFEdit1.endUpdate()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        Private Sub spnWordspc_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles spnWordspc.Validating
            Try
                Dim objtext As VSPDFEditorX.VSPDFTextObj = TryCast(AxVSPDFEdit1.getSelectionObject, VSPDFEditorX.VSPDFTextObj)
                If objtext IsNot Nothing Then

                    AxVSPDFEdit1.beginUpdate()
                    objtext.wordSpacing = CDbl(spnWordspc.EditValue)
                    AxVSPDFEdit1.endUpdate()
                End If

            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

#End Region

#Region "  -  Title ,Subject and Content"

        ''' <summary>
        ''' One handler serves all three boxes, so leaving any one of them writes contents, title
        ''' and subject together to the selected annotation. A selection that is not an annotation
        ''' is left alone.
        ''' </summary>
        Private Sub txttitle_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtappcontents.Validating, txtsubject.Validating, txttitle.Validating
            Try
                Dim objannot As VSPDFEditorX.VSPDFAnnotationObj = TryCast(AxVSPDFEdit1.getSelectionObject, VSPDFEditorX.VSPDFAnnotationObj)
                If objannot IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    objannot.contents = txtappcontents.Text
                    objannot.title = txttitle.Text
                    objannot.Subject = txtsubject.Text
                    AxVSPDFEdit1.endUpdate()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

#End Region

#Region "  -  Pen Style and Stroke Width"

        ''' <summary>
        ''' Builds an ARGB value as the hex string AARRGGBB, padding each channel to two digits,
        ''' then parses it as a Long. For example, opaque red (A 255, R 255, G 0, B 0) gives
        ''' "FFFF0000", which is 4294901760. The largest value, FFFFFFFF, fits in a Long, so the
        ''' parse cannot overflow. The result is returned boxed as Object.
        ''' </summary>
        Private Function ColorToUInteger(ByVal clr As System.Drawing.Color) As Object
            Try
                Dim c0, c1, c2, c3, s As String

                c0 = Hex(clr.A)
                If c0.Length < 2 Then
                    c0 = "0" & c0
                End If

                c1 = Hex(clr.R)
                If c1.Length < 2 Then
                    c1 = "0" & c1
                End If

                c2 = Hex(clr.G)
                If c2.Length < 2 Then
                    c2 = "0" & c2
                End If

                c3 = Hex(clr.B)
                If c3.Length < 2 Then
                    c3 = "0" & c3
                End If

                s = c0 & c1 & c2 & c3
                'transparent white
                If s = "00FFFFFF" Then
                    Return 0
                End If

                Return Long.Parse(s, Globalization.NumberStyles.HexNumber)
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Sets the pen width of the selection, rounded to a whole number with Math.Round, whose
        ''' midpoint rule rounds to even (2.5 becomes 2). Text objects take the value as
        ''' strokePenWidth. Ellipse, rectangle and path objects take it on the Width of the pen they
        ''' return. Other object types are left unchanged, though beginUpdate and endUpdate still
        ''' run.
        ''' </summary>
        Private Sub spnPenWd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles spnPenWd.Validating
            Try
                objpdf = AxVSPDFEdit1.getSelectionObject
                If objpdf IsNot Nothing Then

                    Dim objpen As VSPDFEditorX.IVSPDFPenObj
                    AxVSPDFEdit1.beginUpdate()
                    If TypeOf objpdf Is VSPDFEditorX.VSPDFTextObj Then
                        Dim txt As VSPDFEditorX.VSPDFTextObj = objpdf
                        txt.strokePenWidth = Math.Round(spnPenWd.EditValue, 0)
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                        objpen = objpdf.getPen
                        objpen.Width = Math.Round(spnPenWd.EditValue, 0)
                    End If

                    AxVSPDFEdit1.endUpdate()


                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

#End Region

    End Class

End Namespace
