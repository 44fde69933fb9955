' Hosts one PDF file in an embedded PDF editing control and ties the form's lifetime to it. The
' constructor stores the path and ID, clears the file's attributes and restores window bounds from
' the shared PDFEditorSize string. Load then opens the file, hands off to a password form when
' needed, sets up the viewer, and closes the form if nothing could be opened. While the form is
' open, control events keep the navigation buttons and the position and size spin editors in step
' with the document, and thumbnails are rendered page by page into the shared tbl table.
' FormClosing offers to save, writes the bounds back to PDFEditorSize, closes helper dialogs and
' removes the form from hstfrmPdfEditor.
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.IO
Imports System.Threading
Imports DevExpress.XtraEditors


Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(ByVal strfleid As String, ByVal strflname As String, Optional ByVal blnLink As Boolean = False, Optional ByVal strfleIdLnk As String = "")
        InitializeComponent()
        ' strfladrs must be set here, before Load runs, because Load, FormClosing and the
        ' thumbnail code all read it.
        strfladrs = strflname
        strFullParentIDPath = strfleid
        blnIsLink = blnLink
        ' FileAttributes.Normal clears ReadOnly, Hidden and similar flags on the file, and
        ' SetAttributes throws if the path does not exist, so a missing file stops construction.
        File.SetAttributes(strfladrs, FileAttributes.Normal)
        strFullParentIDPathLnk = strfleIdLnk

        ' PDFEditorSize holds "width,height,x,y,maximizedFlag" as written by FormClosing; an empty
        ' value becomes all zeros, which the next check treats as having no saved bounds.
        If PDFEditorSize = "" Then
            PDFEditorSize = "0,0,0,0,0"
        End If
        Dim strarrWinSize() As String = PDFEditorSize.Split(",")
        ' Zero width and height mean nothing was saved, for example "0,0,0,0,0", so the form opens
        ' maximized at its designer bounds.
        If strarrWinSize(0) = "0" And strarrWinSize(1) = "0" Then
            Me.WindowState = FormWindowState.Maximized
        Else
            ' With flag 1, for example "800,600,40,30,1", the saved normal bounds are applied
            ' before maximizing, so leaving the maximized state returns to 800x600 at (40,30).
            If strarrWinSize(4) = "1" Then
                Me.Size = New System.Drawing.Size(CInt(strarrWinSize(0)), CInt(strarrWinSize(1)))
                Me.Location = New Point(CInt(strarrWinSize(2)), CInt(strarrWinSize(3)))
                Me.WindowState = FormWindowState.Maximized
            Else
                ' With flag 0, for example "800,600,40,30,0", the form opens normal at 800x600 at
                ' (40,30).
                Me.WindowState = FormWindowState.Normal
                Me.Size = New System.Drawing.Size(CInt(strarrWinSize(0)), CInt(strarrWinSize(1)))
                Me.Location = New Point(CInt(strarrWinSize(2)), CInt(strarrWinSize(3)))
            End If

        End If
    End Sub

#Region "SMALL DESTROY"

    Private Sub btnreorder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnreorder.ItemClick, tbtnReorder.ItemClick
        Try
            ' The reorder dialog is created only once per editor, with the page count at that
            ' moment, and is reused afterwards; FormClosing closes it only when blnfrmReorder
            ' shows it exists.
            If blnfrmReorder = False Then
                objfrmreorder = New frmPdfReorder(AxVSPDFEdit1.pageCount, False)
                blnfrmReorder = True
            End If
            objfrmreorder.ShowDialog()
            objfrmreorder.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills tbl with one row per page, where column 0 holds the 1-based page number and column 1
    ''' holds the bitmap; setting blnReorder_close stops the loop between pages and leaves the rows
    ''' already added.
    ''' </summary>
    Private Sub getThumbnail()
        Try
            Dim r As DataRow
            For index As Integer = 1 To AxVSPDFEdit1.pageCount
                If blnReorder_close Then
                    Exit Sub
                End If

                r = tbl.NewRow()
                r.Item(0) = index
                ' A failed render returns Nothing, so the row is still added with an empty image
                ' cell.
                r.Item(1) = createThumbnail_pdf(index)
                tbl.Rows.Add(r)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Renders page i at full size into a new bitmap that the caller owns; on any error it returns
    ''' Nothing.
    ''' </summary>
    Private Function createThumbnail_pdf(ByVal i As Integer) As Bitmap
        Dim iw As Integer
        Dim ih As Integer
        Dim pw As Double
        Dim ph As Double
        Dim g As Graphics
        Dim b As Bitmap
        Dim Hdc As IntPtr
        Dim l As IntPtr
        Try
            ' Each call waits 100 ms, so a 20-page document spends at least 2 seconds sleeping
            ' across getThumbnail.
            Thread.Sleep(100)
            AxVSPDFEdit1.getPageSize(i, pw, ph)
            AxVSPDFEdit1.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.VS_PR_CURRENT_PDF
            ' The page size comes back in points and is converted to pixels by the control, which
            ' sets the bitmap dimensions.
            iw = AxVSPDFEdit1.PointsToPixels(pw)
            ih = AxVSPDFEdit1.PointsToPixels(ph)
            While True
                b = New Bitmap(iw, ih)
                g = Drawing.Graphics.FromImage(b)
                Dim myBrush As New SolidBrush(Color.White)
                ' A new bitmap starts fully transparent, so filling it white makes any area the
                ' control does not paint show as white.
                g.FillRectangle(myBrush, New Rectangle(0, 0, iw, ih))
                Application.DoEvents()
                ' While the HDC is held, the Graphics object cannot be used for drawing; only the
                ' control paints through the device context.
                Hdc = g.GetHdc()
                Try
                    l = Hdc
                    Exit While
                Catch ex As Exception

                End Try
            End While
            AxVSPDFEdit1.paintPageToDc(l, 1, 0, 0, 1, 0, 0, i)
            ' The HDC must be released before the Graphics is disposed in Finally and before the
            ' bitmap is handed back.
            g.ReleaseHdc(Hdc)
            createThumbnail_pdf = b
            ' The working set is trimmed after every page, so memory is reclaimed page by page
            ' during a long run.
            optimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            createThumbnail_pdf = Nothing
        Finally
            g.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Passing -1 for both sizes to SetProcessWorkingSetSize asks Windows to trim the process
    ''' working set; failures are only logged.
    ''' </summary>
    Sub optimizeMemory()
        Try
            Dim mainprocess As Process
            mainprocess = Process.GetCurrentProcess()
            SetProcessWorkingSetSize(mainprocess.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' When opening was cancelled, the save prompt, bounds saving and dialog cleanup are
            ' all skipped, but the hashtable entry below is still removed.
            If blnOpenCancelled = False Then
                If AxVSPDFEdit1.Changed Then
                    Dim dr As DialogResult
                    ' During exit or logout only Yes and No are offered, so the user cannot cancel
                    ' the close; otherwise Cancel keeps the editor open.
                    If blnExit = False AndAlso objMain.blnLogOut = False Then
                        dr = XtraMessageBox.Show(Message("A197"), strDVTitle, MessageBoxButtons.YesNoCancel)
                    Else
                        dr = XtraMessageBox.Show(Message("A197"), strDVTitle, MessageBoxButtons.YesNo)
                    End If

                    ' Yes saves over the original path; No falls through and discards the changes.
                    If dr = Windows.Forms.DialogResult.Yes Then
                        Try
                            AxVSPDFEdit1.Save(strfladrs)
                        Catch ex As Exception
                            WriteLog(ex.ToString)
                            If Show_Error = True Then MsgBox(ex.ToString)
                            ' The editor stays open to save again, unless exiting or logging out.
                            If blnExit = False AndAlso objMain.blnLogOut = False Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        End Try
                    ElseIf dr = Windows.Forms.DialogResult.Cancel Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                ' New is a keyword, so the bracketed call is needed; it empties the control before
                ' the working set is trimmed.
                AxVSPDFEdit1.[New]()
                Application.DoEvents()
                optimizeMemory()
                ' The print-options choice read in Load is written back on every close.
                editXml("PrintOptions", blnPrintOptions.ToString, False)
                Dim size As Integer
                If Me.WindowState = FormWindowState.Maximized Then
                    size = 1
                Else
                    size = 0
                End If
                ' Nothing is saved while the form is minimized, so PDFEditorSize keeps its
                ' previous value.
                If Me.WindowState <> FormWindowState.Minimized Then
                    If size = 1 Then
                        ' When maximized, the old normal bounds are kept and only the flag
                        ' changes; for example "800,600,40,30,0" becomes "800,600,40,30,1".
                        PDFEditorSize = PDFEditorSize.Split(",")(0).ToString & "," & PDFEditorSize.Split(",")(1).ToString & "," & PDFEditorSize.Split(",")(2).ToString & "," & PDFEditorSize.Split(",")(3).ToString & "," & size
                    Else
                        ' When normal, the current bounds are stored, for example a 900x700 form
                        ' at (15,20) gives "900,700,15,20,0".
                        PDFEditorSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & size
                    End If

                End If
                ' Each helper dialog is closed only if its flag shows it was created.
                If blnfrmfind = True Then
                    objFrmFind.Close()
                End If
                If blnfrmReorder = True Then
                    objfrmreorder.Close()
                End If
                If blnfrmFlProp = True Then
                    objfrmflprop.Close()
                End If
            End If

            ' The key is the last path segment of the ID path; for example "12\34\56" removes the
            ' entry "56".
            hstfrmPdfEditor.Remove(System.IO.Path.GetFileName(strFullParentIDPath))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#End Region
   
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The page dialogs (delete, reorder, find, go to, properties) work on frmobjpdfeditor,
            ' also when the editor is opened from the grid's "Edit PDF".
            frmobjpdfeditor = Me
            ' The activation call comes before any Load or paint call on the control.
            AxVSPDFEdit1.setActivationCode("YOUR_ACTIVATION_CODE", "licensee@mail.example")

            ' Each caption is a format string filled once at load. The approved, received and
            ' reviewed captions get the Windows user name as {0} and the open time as {1}; the
            ' confirmed captions get only the user name and the revised captions only the time.
            btnstampDynAprv.Caption = String.Format(btnstampDynAprv.Caption, Environment.UserName, DateTime.Now)
            btnStampDynaRcvd.Caption = String.Format(btnStampDynaRcvd.Caption, Environment.UserName, DateTime.Now)
            btnstampDynaRvwd.Caption = String.Format(btnstampDynaRvwd.Caption, Environment.UserName, DateTime.Now)
            btnstampDynConf.Caption = String.Format(btnstampDynConf.Caption, Environment.UserName)
            btnStampDynaRvsd.Caption = String.Format(btnStampDynaRvsd.Caption, DateTime.Now)
            tbtnstampDyn_conf.Caption = String.Format(tbtnstampDyn_conf.Caption, Environment.UserName)
            tbtnstampdyn_rcvd.Caption = String.Format(tbtnstampdyn_rcvd.Caption, Environment.UserName, DateTime.Now)
            tbtnstampdyn_rvsd.Caption = String.Format(tbtnstampdyn_rvsd.Caption, DateTime.Now)
            tbtnstampDyn_rvwd.Caption = String.Format(tbtnstampDyn_rvwd.Caption, Environment.UserName, DateTime.Now)
            tbtnstampdynaprvd.Caption = String.Format(tbtnstampdynaprvd.Caption, Environment.UserName, DateTime.Now)
            ' These fixed positions place the property-panel labels at x=4 and their editors at
            ' x=46 to 80, in rows about 29 pixels apart.
            lblimage.Location = New Point(4, 25)
            btnImgFrmFile.Location = New Point(10, 54)
            lbltitle.Location = New Point(4, 25)
            lblsub.Location = New Point(4, 54)
            lblanncontent.Location = New Point(4, 83)
            lblnticon.Location = New Point(4, 175)
            txttitle.Location = New Point(52, 25)
            txtsubject.Location = New Point(52, 54)
            txtappcontents.Location = New Point(52, 83)
            lstnticon.Location = New Point(52, 175)
            lbltxtchrspac.Location = New Point(4, 85)        'Character spacing 
            spnchrspc.Location = New Point(80, 83)           'Character spacing 
            lblfont.Location = New Point(4, 114)
            btnfontstyle.Location = New Point(46, 112)
            lblpnwd.Location = New Point(4, 25)
            spnPenWd.Location = New Point(66, 21)
            lblpnclr.Location = New Point(4, 54)
            clrpnclr.Location = New Point(66, 50)
            lblFlClr.Location = New Point(4, 83)
            clrflclr.Location = New Point(66, 79)
            btnapply.Location = New Point(51, 312)
            Dim pv As New VSPDFEditorX.VSPDFDocClass
            ' The control is inset 12 pixels from its panel, so a 900x700 panel gives an 888x688
            ' control.
            AxVSPDFEdit1.Size = New Size(pnlaxvspdfedit1.Size.Width - 12, pnlaxvspdfedit1.Size.Height - 12)
            ' When Load returns True, the password form is prepared and blnpswd and blnPswdProt
            ' are set before open_pswdDFile runs, so the blnpswd branch below can still apply
            ' after a password entry.
            If AxVSPDFEdit1.Load(strfladrs, "") Then
                objfrmpswd = New frmPdfPswd
                If Me.Width > 2 AndAlso Me.Height > 2 Then
                    ' This centres the password form horizontally and places it just above the
                    ' middle: a 1000x800 editor with a 300x150 dialog gives (350, 248).
                    objfrmpswd.Location = New Point((Me.Width / 2) - (objfrmpswd.Width / 2), Me.Height / 2 - objfrmpswd.Height - 2)
                End If

                blnpswd = True
                blnPswdProt = True
                open_pswdDFile()
            End If

            ' There are three outcomes: the file opens directly, the password branch is set up the
            ' same way, or opening is marked cancelled. Exit Sub still runs the Finally block.
            If AxVSPDFEdit1.IsPasswordOK(strfladrs, "") Then
                setViewTool_None()
                AxVSPDFEdit1.ZoomMode = VSPDFEditorX.TxVSZoomMode.VS_ZM_FitToPageWidth
                AxVSPDFEdit1.enableDefaultShortcuts = False
                AxVSPDFEdit1.enableHyperlinks = True
                izoom = AxVSPDFEdit1.Zoom
                blnPrintOptions = getXml("PrintOptions")
                blnpswd = False
                AxVSPDFEdit1.Visible = True
                Me.Text = "Docsvault PDF Editor-" & strfladrs.Substring(strfladrs.LastIndexOf("\") + 1)
                ' For page 1 of 12 both status items show "Page: 1 / 12".
                bstpageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                Exit Sub
            ElseIf blnpswd Then
                setViewTool_None()
                AxVSPDFEdit1.ZoomMode = VSPDFEditorX.TxVSZoomMode.VS_ZM_FitToPageWidth
                AxVSPDFEdit1.enableDefaultShortcuts = False
                AxVSPDFEdit1.enableHyperlinks = True
                izoom = AxVSPDFEdit1.Zoom
                blnPrintOptions = getXml("PrintOptions")
                blnpswd = False
                Me.Text = "Docsvault PDF Editor-" & strfladrs.Substring(strfladrs.LastIndexOf("\") + 1)
                bstpageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                AxVSPDFEdit1.Visible = True
            Else
                ' This flag makes Finally close the form without the empty-document message and
                ' makes FormClosing skip the save prompt.
                blnOpenCancelled = True
                Exit Sub
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' A document with zero pages shows message A165 and closes, unless it was already
            ' cancelled; a cancelled open closes here as well.
            If AxVSPDFEdit1.pageCount = 0 Then
                If blnOpenCancelled = False Then
                    XtraMessageBox.Show(Message("A165"), strDVTitle, MessageBoxButtons.OK)
                    Me.Close()
                End If
            End If
            If blnOpenCancelled Then
                Me.Close()
            End If
        End Try
    End Sub

    Private Sub AxVSPDFEdit1_OnDblClick1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnDblClick
        ' Double-clicking a text annotation switches the control to its text-editing tool; other
        ' selections leave the current tool unchanged.
        If TypeOf AxVSPDFEdit1.getSelectionObject Is VSPDFEditorX.IVSPDFTextAnnotationObj Then
            AxVSPDFEdit1.ViewerTool = VSPDFEditorX.TxVSViewerTool.VS_VT_TEXT_ANNOTATION_EDIT
        End If
    End Sub
    Private Sub AxVSPDFEdit1_OnObjectPosChanged(ByVal sender As System.Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnObjectPosChangedEvent) Handles AxVSPDFEdit1.OnObjectPosChanged
        Try
            If Not e.obj Is Nothing Then
                ' getBounds fills the shared tx, ty, wd and hg fields with the object's position
                ' and size.
                e.obj.getBounds(tx, ty, wd, hg)
                Try
                    ' Each editor has its own Try, so a value one editor rejects disables only
                    ' that editor. Math.Round uses banker's rounding, so 12.5 shows as 12 and 13.5
                    ' as 14.
                    spnht.EditValue = Math.Round(hg, 0)
                    spnht.Enabled = True
                Catch ex As Exception
                    spnht.Enabled = False
                End Try
                Try
                    spnwd.EditValue = Math.Round(wd, 0)
                    spnwd.Enabled = True
                Catch ex As Exception
                    spnwd.Enabled = False
                End Try
                Try
                    spnx.EditValue = Math.Round(tx, 0)
                    spnx.Enabled = True
                Catch ex As Exception
                    spnx.Enabled = False
                End Try
                Try
                    spnY.EditValue = Math.Round(ty, 0)
                    spnY.Enabled = True
                Catch ex As Exception
                    spnY.Enabled = False
                End Try
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
       
    End Sub
    Private Sub AxVSPDFEdit1_OnPageChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnPageChange
        Try
            ' The property panel is hidden on every page change, so it shows only after a new
            ' object selection.
            pnlproperty.Visible = False
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' On page 1 the first and previous buttons in all three button sets are disabled; next
            ' and last are enabled unless the document has one page, in which case every button is
            ' off.
            If AxVSPDFEdit1.CurrentPage = 1 Then
                tbtnFirstpg.Enabled = False
                tbtnprevpg.Enabled = False
                btnfirstpg.Enabled = False
                btnprevpg.Enabled = False
                btnStPrevPg.Enabled = False

                btnStFirstPg.Enabled = False
                If AxVSPDFEdit1.pageCount <> 1 Then
                    tbtnNextpg.Enabled = True
                    tbtnLastpg.Enabled = True
                    btnStNextPg.Enabled = True

                    btnstLastPg.Enabled = True
                    btnnextpg.Enabled = True
                    btnlastpg.Enabled = True
                Else
                    tbtnNextpg.Enabled = False
                    tbtnLastpg.Enabled = False
                    btnStNextPg.Enabled = False

                    btnstLastPg.Enabled = False
                    btnnextpg.Enabled = False
                    btnlastpg.Enabled = False
                End If


            ElseIf AxVSPDFEdit1.CurrentPage = AxVSPDFEdit1.pageCount Then
                ' On the last page of a multi-page document, for example page 5 of 5, back
                ' navigation is enabled and forward navigation is disabled.
                tbtnFirstpg.Enabled = True
                tbtnprevpg.Enabled = True
                btnfirstpg.Enabled = True
                btnprevpg.Enabled = True
                btnStFirstPg.Enabled = True
                btnStPrevPg.Enabled = True
                tbtnNextpg.Enabled = False
                tbtnLastpg.Enabled = False
                btnStNextPg.Enabled = False

                btnstLastPg.Enabled = False
                btnnextpg.Enabled = False
                btnlastpg.Enabled = False
            Else
                If AxVSPDFEdit1.pageCount <> 1 Then
                    ' On a middle page, for example page 3 of 5, all navigation buttons are
                    ' enabled.
                    tbtnFirstpg.Enabled = True
                    tbtnprevpg.Enabled = True
                    btnfirstpg.Enabled = True
                    btnprevpg.Enabled = True
                    btnStPrevPg.Enabled = True
                    btnStFirstPg.Enabled = True
                    tbtnNextpg.Enabled = True
                    tbtnLastpg.Enabled = True
                    btnStNextPg.Enabled = True
                    btnstLastPg.Enabled = True
                    btnnextpg.Enabled = True
                    btnlastpg.Enabled = True
                End If
            End If
            ' The working set is trimmed after each page change.
            optimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
  
   
End Class
End Namespace
