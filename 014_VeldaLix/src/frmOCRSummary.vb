' Shows one of four lists of files by OCR status, chosen when the form is constructed, in a
' DevExpress grid filled from the FillOCRSummary stored procedure. For the not-marked list only,
' it adds an in-memory tick column, a source filter (all, IMPORT, SCAN) and a header "select all"
' check box placed from a background thread. The chkArr and blnCombo fields keep that header box
' in step with whichever filter is showing. Closing the form writes the ticked rows back in one
' UPDATE and lowers a counter label on objSerMan. Printing renders the grid into a landscape
' preview and then restores its layout.
Imports System.IO
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports GalbeRio
Public Class frmOCRSummary
    Public Enum OCRlist
        FileOCRed = 1
        PendingOCRed = 2
        FailedOCRed = 3
        NotMarkedOCR = 4
    End Enum

    ''' <summary>
    ''' Set in the constructor and never changed; it selects the procedure parameter, the group
    ''' caption and whether the tick column, filter and header check box exist.
    ''' </summary>
    Private valOCRList As OCRlist
    ''' <summary>
    ''' Filled by FillGrid and then read by the close, header check box and LINQ code, all of which
    ''' use its "OCR" table.
    ''' </summary>
    Private dslist As DataSet
    Friend WithEvents chkALL As DevExpress.XtraEditors.CheckEdit
    Delegate Sub showCheckSafe()

    ''' <summary>
    ''' Holds the delegate that checkboxThread marshals to the UI thread through Invoke.
    ''' </summary>
    Private showChekbox As showCheckSafe
    Public Sub New(ByVal type As OCRlist)
        valOCRList = type
        InitializeComponent()
    End Sub
    Public Sub frmOCRSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleServer & " - OCR SUMMARY"

            Select Case valOCRList
                Case OCRlist.FileOCRed
                    grpCntOCR.Text = "List of files OCRed"
                Case OCRlist.PendingOCRed
                    grpCntOCR.Text = "List of files pending to be OCRed"
                Case OCRlist.FailedOCRed
                    grpCntOCR.Text = "List of files failed to OCR"
                Case OCRlist.NotMarkedOCR
                    grpCntOCR.Text = "List of files not marked for OCR"
            End Select
            ' FillGrid must run before the thread starts, because ShowCheckBoxAll reads the bounds
            ' of the "Mark for OCR" column that FillGrid creates.
            FillGrid()
            If valOCRList = OCRlist.NotMarkedOCR Then
                Dim checkboxAllThread As New System.Threading.Thread(AddressOf Me.checkboxThread)
                checkboxAllThread.Start()
            End If


        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub FillGrid()
        Try
            Dim arrPName As New ArrayList
            Dim arrPValues As New ArrayList
            arrPName.Add("TYPE")
            ' The enum's integer value (1 to 4) is what the procedure receives as TYPE.
            arrPValues.Add(valOCRList)
            dslist = objDB.storeProcedureDataset("FillOCRSummary", arrPName, arrPValues, "OCR", Nothing, Nothing, Nothing)
            arrPName.Clear()
            arrPValues.Clear()


            If valOCRList = OCRlist.NotMarkedOCR Then
                Dim column(1) As DataColumn
                ' The column exists only in the local DataTable, so new rows hold DBNull rather
                ' than False; this is why the editor below shows null as unchecked and the close
                ' handler tests for DBNull.
                column(0) = New DataColumn("Mark for OCR", Type.GetType("System.Boolean"))
                dslist.Tables("OCR").Columns.Add(column(0))
                Me.gcOCR.DataSource = dslist.Tables("OCR")

                'Repository item Checkbox 
                Dim riCB As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
                riCB.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
                Me.gcOCR.RepositoryItems.Add(riCB)
                Me.gvOCR.Columns("Mark for OCR").ColumnEdit = riCB
                gvOCR.Columns("Mark for OCR").Caption = " "
                Me.gvOCR.Columns("Mark for OCR").Width = 15
                Me.gvOCR.Columns("Mark for OCR").VisibleIndex = 0


                gvOCR.Columns("FILEFROM").Caption = "File From"
                Me.gvOCR.Columns("FILEFROM").Width = 10
                Me.gvOCR.Columns("FILEFROM").OptionsColumn.AllowEdit = False
                ' The caption is overwritten and the column hidden, but FILEFROM stays in the
                ' table because the filter strings and the IMPORT/SCAN queries test it.
                gvOCR.Columns("FILEFROM").Caption = "File Type"
                gvOCR.Columns("FILEFROM").Visible = False

                ' chkALL is declared WithEvents, so this assignment also hooks
                ' chkALL_CheckStateChanged. It has to exist before the next line, because setting
                ' SelectedIndex can raise cbeFilter_SelectedIndexChanged, which writes
                ' chkALL.CheckState.
                chkALL = New DevExpress.XtraEditors.CheckEdit()
                cbeFilter.SelectedIndex = 0
                lblIndicator.Visible = True
                lblmsg.Visible = True
            Else
                Me.gcOCR.DataSource = dslist.Tables("OCR")
                lblFilter.Visible = False
                cbeFilter.Visible = False

            End If

            ' These columns come from the procedure for every list type, so this part runs for
            ' both branches.
            Me.gvOCR.Columns("FILEID").Visible = False
            gvOCR.Columns("NAME").Caption = "Name"
            Me.gvOCR.Columns("NAME").OptionsColumn.AllowEdit = False
            gvOCR.Columns("SIZE").Caption = "Size"
            Me.gvOCR.Columns("SIZE").OptionsColumn.AllowEdit = False
            gvOCR.Columns("LOCATION").Caption = "Location"
            Me.gvOCR.Columns("LOCATION").OptionsColumn.AllowEdit = False
            Me.gvOCR.Columns("NAME").Width = 50
            Me.gvOCR.Columns("SIZE").Width = 25
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            If valOCRList = OCRlist.NotMarkedOCR Then
                ' Rows whose tick column is DBNull or False are skipped; FILEID is selected as the
                ' value to update. The query is deferred, so it runs again for the Count further
                ' down.
                Dim result = From rowResult In dslist.Tables("OCR") Where Not rowResult("Mark for OCR") Is DBNull.Value AndAlso CBool(rowResult("Mark for OCR")) Select rowResult("FILEID")

                Dim str As String = ""
                For Each r As String In result
                    ' Each id is quoted with its single quotes doubled and put in front of the
                    ' text so far. For ids 7 then 9 this gives "'7'," and then "'9','7',", and the
                    ' trailing comma is trimmed below.
                    str = (String.Format("'{0}',{1}", r.Replace("'", "''"), str))


                Next

                If str <> "" Then
                    str = str.Remove(str.Length - 1, 1)
                    ' The CASE moves flag 0 to 1 and flag 2 to 3 for every listed FILEID in a
                    ' single statement.
                    objDB.cmdExecuteNonQuery(String.Format("Update Container set OCR_Flag= (SELECT CASE OCR_FLAG WHEN 0 THEN 1	WHEN 2 THEN 3 END) where fileid in ({0})", str), Nothing, Nothing, Nothing, Nothing)
                    'OCR_FLAG =0 -->GET ASIDE, OCR_FLAG =2 -->ERROR FAILED
                End If
                ' This runs even when nothing was ticked, in which case it subtracts 0; the label
                ' text must parse as an integer or the Catch handles it.
                objSerMan.lblNotmarkedOCR.Text = CStr(CInt(objSerMan.lblNotmarkedOCR.Text) - result.Count)

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

   
    Private Sub chkALL_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkALL.CheckStateChanged
        Try
            ' blnCombo is true while the filter combo is restoring the header box state, so that
            ' change must not tick or untick any rows.
            If blnCombo Then
                Exit Sub
            End If
            ' Index 0 acts on all rows, 1 on IMPORT rows and 2 on SCAN rows, matching the filter
            ' strings set in cbeFilter_SelectedIndexChanged; chkArr records the header state
            ' chosen under each filter.
            Select Case cbeFilter.SelectedIndex
                Case 0
                    If chkALL.Checked Then
                        chkArr(0) = True
                        For Each dr As DataRow In dslist.Tables("OCR").Rows
                            dr("Mark for OCR") = True
                        Next
                    ElseIf Not chkALL.Checked Then
                        chkArr(0) = False
                        For Each dr As DataRow In dslist.Tables("OCR").Rows
                            dr("Mark for OCR") = False
                        Next
                    End If
                Case 1
                    ' The whole table is queried rather than the grid's visible rows, so the
                    ' effect matches the active filter only because both test the same FILEFROM
                    ' values.
                    Dim result = From rowResult In dslist.Tables("OCR") Where rowResult("FILEFROM") = "IMPORT" Select rowResult
                    If chkALL.Checked Then
                        chkArr(1) = True
                        For Each rw As DataRow In result
                            rw("Mark for OCR") = True
                        Next
                    ElseIf Not chkALL.Checked Then
                        chkArr(1) = False
                        For Each rw As DataRow In result
                            rw("Mark for OCR") = False
                        Next
                    End If
                Case 2
                    Dim result = From rowResult In dslist.Tables("OCR") Where rowResult("FILEFROM") = "SCAN" Select rowResult
                    If chkALL.Checked Then
                        chkArr(2) = True
                        For Each rw As DataRow In result
                            rw("Mark for OCR") = True
                        Next
                    ElseIf Not chkALL.Checked Then
                        chkArr(2) = False
                        For Each rw As DataRow In result
                            rw("Mark for OCR") = False
                        Next
                    End If

            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub ShowCheckBoxAll()
        Try
            ' The header box is a separate control laid over the grid, positioned from the drawn
            ' bounds of the tick column's header cell.
            Dim vi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = CType(gvOCR.GetViewInfo, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)
            Dim rect As System.Drawing.Rectangle
            rect = CType(vi.ColumnsInfo(gvOCR.Columns("Mark for OCR")), DevExpress.Utils.Drawing.GraphicsInfoArgs).Bounds
            ' This centres a 20-pixel box in the header cell, for example a cell 40 wide and 20
            ' high at X 10 moves to X 20 and keeps its Y.
            rect.X += (rect.Width - 20) / 2
            rect.Y += (rect.Height - 20) / 2
            chkALL.SetBounds(rect.X, rect.Y, rect.Width, rect.Height)
            chkALL.Text = "*"
            Me.chkALL.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            Me.gcOCR.Controls.Add(chkALL)
            chkALL.Show()
            chkALL.BringToFront()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub checkboxThread()
        ' The short delay gives the form time to finish loading so the header bounds exist; Invoke
        ' then runs ShowCheckBoxAll on the UI thread, which owns the grid controls.
        System.Threading.Thread.Sleep(100)
        showChekbox = New showCheckSafe(AddressOf Me.ShowCheckBoxAll)
        Me.Invoke(showChekbox)
    End Sub

   
    ''' <summary>
    ''' blnCombo is set only for the duration of cbeFilter_SelectedIndexChanged, with Finally
    ''' clearing it even on error.
    ''' </summary>
    Private blnCombo As Boolean
    ''' <summary>
    ''' One remembered header state per filter index 0 to 2.
    ''' </summary>
    Private chkArr(2) As Boolean
    Private Sub cbeFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbeFilter.SelectedIndexChanged
        Try
            ' Setting chkALL.CheckState below raises chkALL_CheckStateChanged, and this flag makes
            ' that handler return without changing rows.
            blnCombo = True
            Select Case cbeFilter.SelectedIndex
                Case 0
                    gvOCR.ClearColumnsFilter()
                    If chkArr(0) Then
                        chkALL.CheckState = CheckState.Checked
                    ElseIf Not chkArr(0) Then
                        chkALL.CheckState = CheckState.Unchecked
                    End If
                Case 1
                    gvOCR.ActiveFilterString = "[FILEFROM] = 'IMPORT'"
                    If chkArr(1) Then
                        chkALL.CheckState = CheckState.Checked
                    ElseIf Not chkArr(1) Then
                        chkALL.CheckState = CheckState.Unchecked
                    End If
                Case 2
                    gvOCR.ActiveFilterString = "[FILEFROM] = 'SCAN'"
                    If chkArr(2) Then
                        chkALL.CheckState = CheckState.Checked
                    ElseIf Not chkArr(2) Then
                        chkALL.CheckState = CheckState.Unchecked
                    End If
            End Select


        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            blnCombo = False
        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Grid_Print(gcOCR)
            Exit Sub
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The grid's layout is saved to memory, then auto width is turned off and columns are
    ''' best-fitted for the printout. After the document is built, the saved layout is restored so
    ''' the on-screen grid looks as it did before.
    ''' </summary>
    Sub Grid_Print(ByVal gdPrint As GridControl)
        Try
            Dim grid As GridView = CType(gdPrint.MainView, GridView)
            Dim ms As New MemoryStream()
            grid.SaveLayoutToStream(ms)
            ' The stream is rewound after saving so the later RestoreLayoutFromStream reads from
            ' the start.
            ms.Seek(0, SeekOrigin.Begin)
            grid.OptionsPrint.AutoWidth = False
            grid.BestFitColumns()
            Dim printSystem As New PrintingSystem()

            Dim link As New PrintableComponentLink()
            Dim pageHF As PageHeaderFooter = CType(link.PageHeaderFooter, PageHeaderFooter)
            pageHF.Header.Font = New Font("Tahoma", 15, FontStyle.Regular, GraphicsUnit.Point, 0)
            pageHF.Header.Content.Clear()
            pageHF.Header.LineAlignment = BrickAlignment.Center

            ' cbeFilter is visible only for the not-marked list, so only that list adds the chosen
            ' filter to the header and the preview title.
            If cbeFilter.Visible Then
                pageHF.Header.Content.AddRange(New String() {grpCntOCR.Text + "[" + cbeFilter.Text + "]"})
                CType(printSystem.PreviewFormEx, Form).Text = strDVTitleServer & " - " & grpCntOCR.Text & "[" & cbeFilter.Text & "]"

            Else
                pageHF.Header.Content.AddRange(New String() {grpCntOCR.Text})
                CType(printSystem.PreviewFormEx, Form).Text = strDVTitleServer & " - " & grpCntOCR.Text
            End If


            pageHF.Footer.Content.Add(strDVTitleServer)
            link.Component = gdPrint
            CType(printSystem.PreviewFormEx, Form).WindowState = FormWindowState.Normal
            CType(printSystem.PreviewFormEx, Form).Width += 40
            CType(printSystem.PreviewFormEx, Form).StartPosition = FormStartPosition.CenterScreen
            CType(printSystem.PreviewFormEx, PrintPreviewFormExBase).PrintingSystem.SetCommandVisibility(PrintingSystemCommand.PageSetup, CommandVisibility.None)
            CType(printSystem.PreviewFormEx, Form).AutoScroll = False
            printSystem.ShowPrintStatusDialog = False
            printSystem.ShowMarginsWarning = False
            printSystem.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
            CType(printSystem.PreviewFormEx, PrintPreviewFormExBase).PrintControl.ShowPageMargins = False
            link.Landscape = True
            link.Margins.Top = 75
            link.Margins.Left = 50
            link.Margins.Right = 10
            link.PrintingSystem = printSystem
            ' The document is generated here, using the best-fit widths, before the layout is
            ' restored below.
            link.CreateDocument()
            link.ShowPreview()

            grid.RestoreLayoutFromStream(ms)
            ms.Seek(0, SeekOrigin.Begin)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
