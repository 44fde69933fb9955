' Handles the scanner form's profile-property grid, its scan-option controls, its close sequence
' and the naming of numbered output files. The grid's contents depend on whether the form is
' appending to an existing file (blnApndflg or the second option of rdgnew_apndScan) or creating a
' new one. In append mode the grid shows the values stored for that file; in new mode it shows the
' profile's default values. The file-format, scan-UI and file-name handlers enable or disable
' dependent controls. The closing handler either cancels the close or releases the scanner and
' deletes temporary scan files.
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DranoLia.MainModule
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base

Namespace DranoLia
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"
#End Region
#Region "Variable Declaration"
#End Region

#Region "FillProfileGridData"
    ''' <summary>
    ''' Builds the profile grid from one of two queries. Append mode reads the values already stored
    ''' for the target file; new mode reads the chosen profile's default values and records
    ''' strProfID in strPFID. Both queries return the same five columns in the same order, so the
    ''' fixed column indexes below hold in either mode.
    ''' </summary>
    Private Sub FillProfileGrid_Data(ByVal strProfID As String)
        gdProfile.DataSource = Nothing
        Dim strProfProp As String = ""
        dsprofile.Clear()
        gdProfile.Refresh()
        Try
            'Get the profile name and fill the grid with profiles
            If blnApndflg Or rdgnew_apndScan.SelectedIndex = 1 Then
                ' The file id is the text after the last backslash of strPTag, so "C:\Docs\a.tif"
                ' gives "a.tif". Single quotes are doubled so they stay inside the SQL string
                ' literal.
                strProfProp = "select pr.PROPERTYID, pr.PROPERTYNAME, fp.PROPERTYVALUE, pp.REQUIREDFIELD, pr.DATATYPE from fileprofile fp, properties pr, profileproperties pp " & _
                            "where fp.fileid= '" & Replace(strPTag.Substring(strPTag.LastIndexOf("\") + 1), "'", "''") & "' and fp.propertyid=pr.propertyid and (pp.profileid=fp.profileid and pp.propertyid=fp.propertyid)"
            Else
                strProfProp = "select pr.PROPERTYID,pr.PROPERTYNAME, pp.DEFAULTVALUE,pp.REQUIREDFIELD, pr.DATATYPE from properties pr, profileproperties pp " & _
                            "where pp.profileid='" & Replace(strProfID, "'", "''") & "' and pp.propertyid = pr.propertyid"
                strPFID = strProfID
            End If
            objdb.cmdDataset(strProfProp, dsprofile, "Prof")
            ' Date values are normalized through formatdate to a date with no time part. Empty
            ' values are left as they are, so no date is forced into an empty cell.
            For Each dr As DataRow In dsprofile.Tables("Prof").Rows
                If dr("DATATYPE") = "Date" Then
                    If Not (dr(2).ToString() Is Nothing Or dr(2).ToString() = "") Then
                        dr(2) = formatdate(dr(2)).Date
                    End If
                End If
            Next
            gdProfile.DataSource = dsprofile.Tables("Prof")

            ' The grid columns are remapped by position, so the view must already have at least
            ' five columns.
            gvProfile.Columns(0).FieldName = "PROPERTYID"
            gvProfile.Columns(1).FieldName = "PROPERTYNAME"
            If blnApndflg Or (rdgnew_apndScan.SelectedIndex = 1) Then
                With gvProfile
                    .Columns(2).FieldName = "PROPERTYVALUE"
                    .Columns(2).Visible = True
                    .Columns(2).Caption = "Value"
                    ' Column 2 is renamed colValue in both modes, so the code below can address
                    ' the value column by name whatever field it is bound to.
                    .Columns(2).Name = "colValue"
                End With
            Else
                With gvProfile
                    .Columns(2).FieldName = "DEFAULTVALUE"
                    .Columns(2).Visible = True
                    .Columns(2).Caption = "Value"
                    .Columns(2).Name = "colValue"
                End With
            End If

            gvProfile.Columns(3).FieldName = "REQUIREDFIELD"
            gvProfile.Columns(4).FieldName = "DATATYPE"

            gvProfile.Columns("PROPERTYID").Visible = False
            gvProfile.Columns("DATATYPE").Visible = False
            gvProfile.Columns("PROPERTYNAME").Caption = "Property"
            gvProfile.Columns("REQUIREDFIELD").Caption = "Required?"
            gvProfile.OptionsBehavior.Editable = True
            gvProfile.OptionsCustomization.AllowColumnMoving = False
            gvProfile.OptionsCustomization.AllowFilter = False
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowSize = True
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowFocus = False
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowEdit = False
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowSize = False
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowFocus = False
            gvProfile.Columns.ColumnByName("colValue").OptionsColumn.AllowEdit = True
            gvProfile.Columns.ColumnByName("colValue").OptionsColumn.AllowFocus = True
            gvProfile.Columns("PROPERTYNAME").Width = 42
            gvProfile.Columns("REQUIREDFIELD").Width = 30
            gvProfile.Columns.ColumnByName("colValue").Width = 85
            gdProfile.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            dsprofile.Dispose()

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Keeps the scan options consistent with the chosen file format. In append mode this runs only
    ''' when the target file name is set and does not end in .pdf, and a .tif or .tiff target also
    ''' turns OCR off. Format 0 forces scan mode 0 and quality 3 and locks the scan-mode box.
    ''' </summary>
    Private Sub cmbFileFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFileFormat.SelectedIndexChanged
        Try
            If blnApndflg Or (rdgnew_apndScan.SelectedIndex = 1) Then
                If Not cmdflname.Text.Trim = "" Then
                    If Not cmdflname.Text.ToLower.EndsWith(".pdf") Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            cmbScanMode.SelectedIndex = 0
                            cmbQuality.SelectedIndex = 3
                            cmbScanMode.Enabled = False
                        Else
                            ' Scan mode is enabled again only while the scanner's own UI option is
                            ' off, which matches chkScanUI_CheckStateChanged.
                            If chkScanUI.Checked = False Then
                                cmbScanMode.Enabled = True
                            End If
                        End If
                        If cmdflname.Text.ToLower.EndsWith(".tiff") OrElse cmdflname.Text.ToLower.EndsWith(".tif") Then
                            grpOCR.Enabled = False
                            chkOCR.Checked = False
                        End If
                    End If
                End If
            Else
                If cmbFileFormat.SelectedIndex = 0 Then
                    cmbScanMode.SelectedIndex = 0
                    cmbQuality.SelectedIndex = 3
                    cmbScanMode.Enabled = False
                Else
                    If chkScanUI.Checked = False Then
                        cmbScanMode.Enabled = True
                    End If
                End If
                ' Formats above index 2 disable multipage, new-file splitting, blank-page handling
                ' and OCR. The handler then returns early, so none of the re-enabling below runs.
                If cmbFileFormat.SelectedIndex > 2 Then
                    chkMultiplePage.Enabled = False
                    chkMultiplePage.Checked = False
                    chkMakeNewFile.Enabled = False
                    chkblnkpage.Enabled = False
                    chkMakeNewFile.Checked = False
                    chkOCR.Checked = False
                    grpOCR.Enabled = False
                    spnNoOfPages.Enabled = False
                    lblpages.Enabled = False
                    Exit Sub
                End If
                chkMultiplePage.Enabled = True
                chkMultiplePage.Checked = True
                ' Only format 2 offers OCR. When blnOCR_Trl_Comp is False, the checkbox starts
                ' from the saved "ocrflag" setting; otherwise it is forced on and the group's
                ' enabled state is left unchanged.
                If cmbFileFormat.SelectedIndex = 2 Then
                    If blnOCR_Trl_Comp = False Then

                        grpOCR.Enabled = True
                        chkOCR.Checked = getXml("ocrflag")
                    Else
                        chkOCR.Checked = True
                    End If
                Else
                    grpOCR.Enabled = False
                    chkOCR.Checked = False
                End If


                chkMakeNewFile.Enabled = True
                chkblnkpage.Enabled = True


                ' The page-count spinner is enabled only while new-file splitting is checked. It
                ' is never disabled on this path.
                If chkMakeNewFile.Checked = True Then
                    spnNoOfPages.Enabled = True
                    lblpages.Enabled = True
                End If
                If chkMakeNewFile.Checked = True Then
                    spnNoOfPages.Enabled = True
                    lblpages.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#Region "Form Closed"
    ''' <summary>
    ''' Releases the advanced-settings form if one was created. The final size is saved as
    ''' "width,height", for example "800,600".
    ''' </summary>
    Private Sub frmScanner_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            OptimizeMemory()
            Application.DoEvents()
            If Not objfrmAdvancedSettings Is Nothing Then objfrmAdvancedSettings.Dispose()

            ScannerSize = Me.Width.ToString & "," & Me.Height.ToString
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Form Closing"

    ''' <summary>
    ''' The first close asks On_Closing and keeps the answer in blnclose, so a close that has
    ''' already been confirmed is not asked about again. A refused close sets e.Cancel.
    ''' </summary>
    Private Sub frmScanner_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If blnclose = False Then

                blnclose = On_Closing()
            End If
            If blnclose = True Then
                ' The multipage file is ended before the scanner is closed and the temporary files
                ' are deleted.
                EZTwain.EndMultipageFile()
                CloseClearScanner()
                ' If this temp subfolder does not exist, GetFiles throws. The catch then logs the
                ' error, the close is not cancelled, and FillTabPage is skipped.
                Dim myFolder As New System.IO.DirectoryInfo(System.IO.Path.GetTempPath & "Docsvault")
                For Each myFile As System.IO.FileInfo In myFolder.GetFiles
                    ' Each check lists exact names or Like patterns with specific casings.
                    ' Single-image temp files have fixed names, while the TIFF and PDF patterns
                    ' also match numbered names such as "_tmpScan3.tif".
                    If myFile.Name = "_tmpScan.jpg" Or myFile.Name = "_tmpScan.Jpeg" Then
                        Kill(myFile.FullName)
                    End If
                    If myFile.Name = "_tmpScan.png" Or myFile.Name = "_tmpScan.Png" Then
                        Kill(myFile.FullName)
                    End If
                    If myFile.Name Like "_tmpScan*.tif" Or myFile.Name Like "_tmpScan*.tiff" Then
                        Kill(myFile.FullName)
                    End If
                    If myFile.Name = "_tmpScan.bmp" Or myFile.Name = "_tmpScan.Bmp" Then
                        Kill(myFile.FullName)
                    End If
                    If myFile.Name Like "_tmpScan*.pdf" Or myFile.Name Like "_tmpScan*.Pdf" Then
                        Kill(myFile.FullName)
                    End If
                Next

            Else
                e.Cancel = True
            End If
            ' The main form's tab page is refreshed whenever blnfillPage is set, even if the close
            ' was just cancelled.
            If blnfillPage = True Then
                objMain.FillTabPage()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Chooses a cell editor per row from the row's DATATYPE. The column check works only while the
    ''' value column is bound to DEFAULTVALUE, so editors are swapped only in new-scan mode. In
    ''' append mode the PROPERTYVALUE column keeps the grid's default editor.
    ''' </summary>
    Private Sub gvProfile_CustomRowCellEdit(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProfile.CustomRowCellEdit
        Try
            If e.Column.FieldName = "DEFAULTVALUE" Then
                Dim strProp As String = CStr(gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("PROPERTYNAME")))
                If gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("DATATYPE")) = "Static" Then
                    ' A Static property gets a sorted drop-down of its allowed values.
                    ' HideTextEditor means a value can only be picked from the list, not typed.
                    cmbStatic = New RepositoryItemComboBox
                    With cmbStatic
                        .HotTrackItems = True
                        .ImmediatePopup = True
                        .AutoComplete = True
                        .Sorted = True
                        .TextEditStyle = TextEditStyles.HideTextEditor
                        .NullText = ""
                    End With
                    Dim strstatic As String = "select pid, propertyvalue from propertyvalue where propertyid = (select propertyid from properties where propertyname = '" & Replace(strProp, "'", "''") & "') order by propertyvalue"
                    Dim drstatic As FbDataReader = objDb.cmdExecuteReader(strstatic)
                    If drstatic.HasRows Then
                        While drstatic.Read
                            cmbStatic.Items.Add(drstatic.Item(1))
                        End While
                    End If
                    e.RepositoryItem = cmbStatic
                    ' The reader is closed only after every row has been read into the combo
                    ' items.
                    drstatic.Close()
                End If
                If gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("DATATYPE")) = "Text" Then
                    rpilookupedit = New RepositoryItemLookUpEdit
                    ' Lookup data is cached in dslkp as one table per property name. Each Text
                    ' property is therefore queried at most once per dataset, while a new editor
                    ' object is still built on every call.
                    If Not dslkp.Tables.Contains(strProp) Then

                        Dim strProfValue As String = "select  pid,propertyvalue,propertyvalue from propertyvalue where propertyid= (select propertyid from properties where propertyname='" & Replace(strProp, "'", "''") & "') order by upper(propertyvalue)"
                        objDb.cmdDataset(strProfValue, dslkp, strProp)
                    End If
                    rpilookupedit.Properties.DataSource = dslkp.Tables(strProp)
                    ' Lookup columns are added in the order 1, 2, 0, and the captions below follow
                    ' that order. The first two columns are hidden by name, leaving the second
                    ' value column as both the displayed text and, through column 1, the stored
                    ' value.
                    rpilookupedit.Properties.Columns.Add(New LookUpColumnInfo(dslkp.Tables(strProp).Columns(1).ToString))
                    rpilookupedit.Properties.Columns.Add(New LookUpColumnInfo(dslkp.Tables(strProp).Columns(2).ToString))
                    rpilookupedit.Properties.Columns.Add(New LookUpColumnInfo(dslkp.Tables(strProp).Columns(0).ToString))
                    rpilookupedit.Properties.Columns(0).Caption = "PID"
                    rpilookupedit.Properties.Columns(1).Caption = "Property Value"
                    rpilookupedit.Properties.Columns(2).Caption = "Property Value1"
                    rpilookupedit.Properties.Columns(dslkp.Tables(strProp).Columns(0).ToString).Visible = False
                    rpilookupedit.Properties.Columns(dslkp.Tables(strProp).Columns(1).ToString).Visible = False
                    rpilookupedit.Properties.DisplayMember = dslkp.Tables(strProp).Columns(2).ToString
                    rpilookupedit.Properties.ValueMember = dslkp.Tables(strProp).Columns(1).ToString
                    rpilookupedit.TextEditStyle = TextEditStyles.Standard
                    rpilookupedit.ImmediatePopup = False
                    rpilookupedit.AutoHeight = False
                    rpilookupedit.CaseSensitiveSearch = False
                    rpilookupedit.DropDownRows = 7
                    rpilookupedit.HotTrackItems = True
                    rpilookupedit.NullText = ""
                    rpilookupedit.ReadOnly = False
                    rpilookupedit.ShowFooter = False
                    rpilookupedit.ShowHeader = False
                    rpilookupedit.SortColumnIndex = 3

                    ' These handlers let the user add new values and react to key presses. They
                    ' are attached to the new editor each time one is built.
                    AddHandler rpilookupedit.ProcessNewValue, AddressOf rpilookupedit_ProcessNewValue
                    AddHandler rpilookupedit.KeyUp, AddressOf rpilookupedit_KeyUp
                    e.RepositoryItem = rpilookupedit
                End If
                If gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("DATATYPE")) = "Date" Then
                    ' Records which row is using the date editor and sets blnhandle, so other
                    ' handlers can find the row being edited.
                    dtpDate = New RepositoryItemDateEdit
                    e.RepositoryItem = dtpDate
                    inthandle = e.RowHandle
                    blnhandle = True
                ElseIf gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("DATATYPE")) = "Numeric" Then
                    Dim strnum(1) As String

                    spnNum = New RepositoryItemSpinEdit
                    e.RepositoryItem = spnNum
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' While the scanner's own UI is checked, quality, paper size and scan mode are locked.
    ''' Unchecking restores them using the same format rules as cmbFileFormat_SelectedIndexChanged.
    ''' </summary>
    Private Sub chkScanUI_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkScanUI.CheckStateChanged
        Try
            If chkScanUI.Checked = True Then
                cmbQuality.Enabled = False
                cmbPaperSize.Enabled = False
                cmbScanMode.Enabled = False
            Else
                cmbQuality.Enabled = True
                cmbPaperSize.Enabled = True
                If blnApndflg Or (rdgnew_apndScan.SelectedIndex = 1) Then
                    ' When appending to a PDF target, scan mode is always enabled. Otherwise
                    ' format 0 again forces scan mode 0 and locks it.
                    If Not strSaveto.ToLower.EndsWith(".pdf") Then

                        If cmbFileFormat.SelectedIndex = 0 Then
                            cmbScanMode.SelectedIndex = 0
                            cmbScanMode.Enabled = False
                        Else
                            cmbScanMode.Enabled = True
                        End If


                    Else

                        cmbScanMode.Enabled = True

                    End If
                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        cmbScanMode.SelectedIndex = 0
                        cmbScanMode.Enabled = False
                    Else
                        cmbScanMode.Enabled = True
                    End If

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
#Region "Check File Exist"
    ''' <summary>
    ''' Finds the first numbered file name not in arrlst. The result is stored in strFiletosave
    ''' rather than returned. Example: strsave "C:\Scans\Inv", no = 1, format 0 gives "C:\Scans\Inv
    ''' - 1.tif". If arrlst holds "c:\scans\inv - 1.tif", the function recurses with 2 and stores
    ''' "C:\Scans\Inv - 2.tif".
    ''' </summary>
    Private Function Chk_File_Exist(ByVal no As Long, ByVal strsave As String, ByVal arrlst As ArrayList) As String
        Try
            Dim MyFile As String = strsave
            MyFile = strsave & " - " & no.ToString()
            ' Formats 0 and 1 get a .tif extension and format 2 gets .pdf. Other formats get no
            ' extension.
            Select Case cmbFileFormat.SelectedIndex
                Case 0, 1
                    If Not MyFile.EndsWith(".tif") Then
                        MyFile = MyFile + ".tif"
                    End If
                Case 2
                    If Not MyFile.EndsWith(".pdf") Then
                        MyFile = MyFile + ".pdf"
                    End If
            End Select
            ' The candidate name is lowercased before lookup, so arrlst must hold lowercase names
            ' for a match to be found. Each taken number adds one recursion level.
            If arrlst.Contains(MyFile.ToLower) Then
                no += 1
                Chk_File_Exist(no, strsave, arrlst)
            Else
                strFiletosave = MyFile
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

End Class
End Namespace
