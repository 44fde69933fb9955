' Sets up the main form's bottom information tabs. One routine picks which property-grid rows and
' grid columns each tab page shows, and sets their captions, widths, order and editors. Another
' toggles the general-tab labels, text boxes and preview controls, based on whether a grid row was
' clicked and whether thumbnail mode is on. A third empties every bottom-tab text box and grid
' data source. They share the form's flags blnClickOnGrid, blnthumbnail and show_error, the
' focused row of gvActiveView, and the dataset dsInfo; each public routine logs any exception and
' shows it in a message box only when show_error is set.
Imports System.IO
Imports DevExpress.Utils
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Tab & Grid Setting"

    ''' <summary>
    ''' The tab name is matched after ToUpper, so "tpVersion" and "TPVERSION" pick the same case,
    ''' and a name matching no case changes nothing. Because every column and row is addressed by
    ''' name, one that cannot be found raises an exception inside the Try, so the settings after
    ''' that point are skipped and the error only reaches the log or message box.
    ''' </summary>
    Public Sub TabInformation_GridSetting(ByVal strTab As String)

        Try
            ' A Nothing tab name fails on ToUpper and goes straight to the Catch.
            Select Case strTab.ToUpper
                Case "TPGENERAL"
                    ' Rows are changed only when the vertical grid already has rows and dsInfo
                    ' holds a "General" table; otherwise this tab only hides the panel.
                    If Me.vgdFlag.Rows.Count > 0 Then
                        If dsInfo.Tables("General") IsNot Nothing Then
                            If dsInfo.Tables("General").Columns.Contains("USERNAME") Then
                                Me.vgdFlag.Rows("rowUSERNAME").Visible = False
                            End If
                            If dsInfo.Tables("General").Columns.Contains("FLGNAME") Then
                                Me.vgdFlag.Rows("rowFLGNAME").Visible = False
                            End If
                            ' The CHECKOUTBY column alone decides whether the icon and the three
                            ' folder rows are hidden as well.
                            If dsInfo.Tables("General").Columns.Contains("CHECKOUTBY") Then
                                Me.vgdFlag.Rows("rowCHECKOUTBY").Visible = False
                                Me.vgdFlag.Rows("rowICONID").Visible = False
                                Me.vgdFlag.Rows("rowFOLDERDESC").Visible = False
                                Me.vgdFlag.Rows("rowFOLDERCREATEDATE").Visible = False
                                Me.vgdFlag.Rows("rowFOLDERMODIFIEDDATE").Visible = False

                            End If
                            ' rowFLGNAME is hidden whenever the General table exists, whether or
                            ' not the FLGNAME column check above matched.
                            Me.vgdFlag.Rows("rowFLGNAME").Visible = False
                            Me.vgdFlag.Rows("rowFLAGIMAGEID").Visible = False
                            ' The flag image row keeps a fixed height but stays editable through
                            ' the imgflagVgd editor.
                            Me.vgdFlag.Rows("rowFlagImg").OptionsRow.AllowSize = False
                            Me.vgdFlag.Rows("rowFlagImg").Properties.RowEdit = imgflagVgd
                            Me.vgdFlag.Rows("rowFlagImg").Properties.ReadOnly = False
                        End If
                    End If
                    ' PanelControl1 is shown by the relation tab always and by the shortcuts tab
                    ' conditionally; every other tab hides it.
                    Me.PanelControl1.Visible = False

                Case "TPVERSION"
                    Me.PanelControl1.Visible = False
                    ' The shared iconCombo editor is added to this grid's repository items and
                    ' then bound to the ICON column; the relation and shortcuts grids use the same
                    ' item.
                    Me.gdVersion.RepositoryItems.Add(iconCombo)

                    Me.gvVersion.Columns("ICON").ColumnEdit = iconCombo

                    ' Resulting left-to-right order is ICON 0, VERSION 1, DISPLAYSIZE 2,
                    ' FILECREATEDATE 3, VERSIONNOTE 4, PAGECOUNT 5.
                    Me.gvVersion.Columns("ICON").VisibleIndex = 0
                    Me.gvVersion.Columns("ICON").Caption = " "
                    Me.gvVersion.Columns("ICON").Width = 10
                    Me.gvVersion.Columns("USERID").Visible = False
                    Me.gvVersion.Columns("VERSION").VisibleIndex = 1
                    Me.gvVersion.Columns("VERSION").Caption = "Ver#"
                    Me.gvVersion.Columns("VERSION").Width = 40
                    Me.gvVersion.Columns("VERSION").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                    ' The raw FILESIZE column is hidden, and DISPLAYSIZE carries the size shown to
                    ' the user.
                    Me.gvVersion.Columns("FILESIZE").Visible = False
                    Me.gvVersion.Columns("FILEID").Visible = False
                    Me.gvVersion.Columns("DISPLAYSIZE").VisibleIndex = 2
                    Me.gvVersion.Columns("DISPLAYSIZE").Caption = "Size"
                    Me.gvVersion.Columns("DISPLAYSIZE").Width = 60
                    Me.gvVersion.Columns("DISPLAYSIZE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near

                    Me.gvVersion.Columns("FILECREATEDATE").VisibleIndex = 3
                    ' "g" is the .NET general short pattern, a short date followed by a short
                    ' time.
                    Me.gvVersion.Columns("FILECREATEDATE").DisplayFormat.FormatString = "g"
                    Me.gvVersion.Columns("FILECREATEDATE").Caption = "Version Date"
                    Me.gvVersion.Columns("FILECREATEDATE").Width = 130
                    Me.gvVersion.Columns("FILECREATEDATE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near

                    Me.gvVersion.Columns("VERSIONNOTE").VisibleIndex = 4
                    Me.gvVersion.Columns("VERSIONNOTE").OptionsColumn.AllowEdit = False
                    Me.gvVersion.Columns("VERSIONNOTE").Caption = "Version Note"
                    Me.gvVersion.Columns("VERSIONNOTE").Width = 240
                    Me.gvVersion.Columns("VERSIONNOTE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near

                    ' A VisibleIndex of -1 hides USERNAME while its caption and width remain
                    ' configured.
                    Me.gvVersion.Columns("USERNAME").VisibleIndex = -1
                    Me.gvVersion.Columns("USERNAME").Caption = "Ver Owner"
                    Me.gvVersion.Columns("USERNAME").Width = 70
                    Me.gvVersion.Columns("USERNAME").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near

                    Me.gvVersion.Columns("PAGECOUNT").VisibleIndex = 5
                    Me.gvVersion.Columns("PAGECOUNT").Caption = "Pages"
                    Me.gvVersion.Columns("PAGECOUNT").Width = 40
                    Me.gvVersion.Columns("PAGECOUNT").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near

                Case "TPTASK"
                    Me.PanelControl1.Visible = False

                Case "TPRELATION"
                    Me.hypbtmpnl.Text = "Set Relation"
                    Me.hypbtmpnl.ToolTip = "Set Relation"
                    Me.PanelControl1.Visible = True
                    Me.gdRelation.RepositoryItems.Add(iconCombo)
                    Me.gvRelation.Columns("ICON").ColumnEdit = iconCombo
                    Me.gvRelation.Columns("FFID").Visible = False
                    Me.gvRelation.Columns("FPATH").Visible = False
                    Me.gvRelation.Columns("CHECKOUTBY").Visible = False
                    Me.gvRelation.Columns("ICONID").Visible = False

                    Me.gvRelation.Columns("FNAME").Caption = "Path"
                    Me.gvRelation.Columns("NAME").Caption = "Name"

                    Me.gvRelation.Columns("ICON").Caption = " "
                    Me.gvRelation.Columns("ICON").VisibleIndex = 0
                    Me.gvRelation.Columns("NAME").VisibleIndex = 1
                    Me.gvRelation.Columns("FNAME").VisibleIndex = 2

                    Me.gvRelation.Columns("ICON").Width = 10
                    Me.gvRelation.Columns("NAME").Width = 100
                    ' NAME and ICON keep fixed widths, and the path column takes the rest of the
                    ' grid width minus 7. For example, a 400-pixel grid gives 400 - 100 - 10 - 7 =
                    ' 283. The value is computed once per call, so later resizes do not update it.
                    Me.gvRelation.Columns("FNAME").Width = gdRelation.Width - Me.gvRelation.Columns("NAME").Width - Me.gvRelation.Columns("ICON").Width - 7
                Case "TPSECURITY"
                    Me.PanelControl1.Visible = False
                Case "TPAUDITTRAIL"
                    Me.PanelControl1.Visible = False


                    ' The audit columns are bound by names containing spaces ("EVENT TIME", "USER
                    ' NAME"), and only the captions are re-cased.
                    Me.gvAuditTrail.Columns("EVENT TIME").DisplayFormat.FormatString = "g"
                    Me.gvAuditTrail.Columns("EVENT TIME").Caption = "Event Time"

                    Me.gvAuditTrail.Columns("USER NAME").Width = 100
                    ' USER NAME gets a width and caption but is hidden through VisibleIndex -1.
                    Me.gvAuditTrail.Columns("USER NAME").VisibleIndex = -1
                    Me.gvAuditTrail.Columns("USER NAME").Caption = "User Name"
                    Me.gvAuditTrail.Columns("EVENT TIME").Width = 130
                    Me.gvAuditTrail.Columns("EVENT").Width = 130
                    Me.gvAuditTrail.Columns("EVENT").Caption = "Event"
                Case "TPSHORTCUTS"
                    ' Panel visibility changes here only after a grid click; otherwise the panel
                    ' keeps whatever state it had before.
                    If blnClickOnGrid Then
                        ' Shown only for a row with no LinkTo value whose ID starts with "FL"
                        ' (case-sensitive here, unlike the FD/DR checks below). ID is read only
                        ' when LinkTo has no value and ID can be read.
                        If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LinkTo") Is DBNull.Value AndAlso gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID") IsNot Nothing AndAlso gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.StartsWith("FL") Then
                            Me.PanelControl1.Visible = True
                            Me.hypbtmpnl.Text = "Create Link"
                            Me.hypbtmpnl.ToolTip = "Create Link"
                        Else
                            Me.PanelControl1.Visible = False
                        End If
                    End If

                    ' These column settings run on every call, whether or not a row was clicked.
                    Me.gvShortcuts.Columns("Column1").Visible = False
                    Me.gvShortcuts.Columns("Icon").ColumnEdit = iconCombo
                    Me.gvShortcuts.Columns("Icon").VisibleIndex = 0
                    Me.gvShortcuts.Columns("Icon").OptionsColumn.ShowCaption = False
                    ' With ColumnAutoWidth on, the view scales column widths to fill the grid, so
                    ' the Icon width of 20 is relative rather than an exact pixel size.
                    Me.gvShortcuts.OptionsView.ColumnAutoWidth = True
                    Me.gvShortcuts.Columns("Icon").Width = 20


            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Picks one of three layouts. With no grid click, only the image group and preview picture are
    ''' shown. With a click in thumbnail mode, the date fields are shown and the preview and
    ''' previous/next panel are hidden. With a click outside thumbnail mode, the preview and
    ''' previous/next panel are shown and the dates and size are hidden. In both click layouts, an
    ''' ID starting with FD or DR hides the version fields.
    ''' </summary>
    Public Sub visibility_GnrlTb_Bottom()
        Try
            If blnClickOnGrid Then
                If blnthumbnail Then
                    Me.grpImage.Visible = True
                    Me.lblModifd.Visible = True
                    Me.txtmodifd.Visible = True
                    Me.lblcreated.Visible = True
                    Me.txtCreated.Visible = True
                    ' Negative row handles (no focus, group rows) and a DBNull ID skip the ID
                    ' test, leaving the size and version controls as they were.
                    If Me.gvActiveView.FocusedRowHandle >= 0 AndAlso Me.gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID") IsNot DBNull.Value Then
                        ' The comparison ignores case. For example, "fd12" becomes "FD12" and
                        ' hides size and version, while "FL5" shows them.
                        If Me.gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.ToUpper.StartsWith("FD") OrElse Me.gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.ToUpper.StartsWith("DR") Then
                            Me.lblsize.Visible = False
                            Me.txtsize.Visible = False
                            Me.lblversion.Visible = False
                            Me.txtVerNote.Visible = False
                            Me.txtVer.Visible = False
                            Me.lblVernote.Visible = False
                        Else
                            Me.lblsize.Visible = True
                            Me.txtsize.Visible = True
                            Me.lblversion.Visible = True
                            Me.txtVerNote.Visible = True
                            Me.txtVer.Visible = True
                            Me.lblVernote.Visible = True
                        End If
                    End If
                    Me.pictbtmpanel.Visible = False
                    Me.pnlPrevNext.Visible = False
                Else
                    ' In this layout, size and date fields are hidden for any ID; only the version
                    ' fields depend on the row.
                    Me.grpImage.Visible = True
                    Me.lblModifd.Visible = False
                    Me.txtmodifd.Visible = False
                    Me.lblcreated.Visible = False
                    Me.txtCreated.Visible = False
                    Me.lblsize.Visible = False
                    Me.txtsize.Visible = False
                    Me.pictbtmpanel.Visible = True
                    Me.pnlPrevNext.Visible = True
                    ' lblversion and txtVerNote are first shown as defaults. The ID test below may
                    ' override them, while txtVer and lblVernote change only when that test runs.
                    Me.lblversion.Visible = True
                    Me.txtVerNote.Visible = True
                    If Me.gvActiveView.FocusedRowHandle >= 0 AndAlso Me.gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID") IsNot DBNull.Value Then
                        If Me.gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID") IsNot Nothing Then
                            If Me.gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.ToUpper.StartsWith("FD") OrElse Me.gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.ToUpper.StartsWith("DR") Then
                                Me.lblversion.Visible = False
                                Me.txtVerNote.Visible = False
                                Me.txtVer.Visible = False
                                Me.lblVernote.Visible = False
                            Else
                                Me.lblversion.Visible = True
                                Me.txtVerNote.Visible = True
                                Me.txtVer.Visible = True
                                Me.lblVernote.Visible = True
                            End If
                        End If
                    End If


                End If
            Else
                ' With no row clicked, the target label and box are hidden as well; neither
                ' clicked layout changes them.
                Me.grpImage.Visible = True
                Me.lblModifd.Visible = False
                Me.txtmodifd.Visible = False
                Me.lblcreated.Visible = False
                Me.txtCreated.Visible = False
                Me.lblsize.Visible = False
                Me.txtsize.Visible = False
                Me.pictbtmpanel.Visible = True
                Me.pnlPrevNext.Visible = False
                Me.lblversion.Visible = False
                Me.lblVernote.Visible = False
                Me.lbltarget.Visible = False
                Me.txtVerNote.Visible = False
                Me.txtVer.Visible = False
                Me.lblVernote.Visible = False
                Me.txtTarget.Visible = False
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns the bottom tabs to an empty state. It clears each text box, unbinds the six bottom
    ''' grids, puts the image from SetNoPreviewImage in the preview picture and hides the panel.
    ''' </summary>
    Public Sub ClearBottomTabs()
        Try
            txtDescp.Text = ""
            txtOwner.Text = ""
            txtVer.Text = ""
            txtVerNote.Text = ""
            txtTarget.Text = ""
            txtmodifd.Text = ""
            txtCreated.Text = ""
            txtCheckOutBy.Text = ""

            ' Setting each DataSource to Nothing detaches the grid from its data, so none of them
            ' keeps showing the previous item.
            vgdFlag.DataSource = Nothing
            gdShortcuts.DataSource = Nothing
            gdRight.DataSource = Nothing
            gdRelation.DataSource = Nothing
            gdAudittrail.DataSource = Nothing
            gdVersion.DataSource = Nothing
            ' The preview shows whatever SetNoPreviewImage returns instead of being left blank.
            pictbtmpanel.Image = SetNoPreviewImage()
            Me.PanelControl1.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Hides the check-out label and box plus Label3 and txtOwner. Unlike the public routines, it
    ''' has no Try block, so any exception passes to the caller.
    ''' </summary>
    Private Sub AppyZenvaVan4()
        Me.lblCheckout.Visible = False
        Me.txtCheckOutBy.Visible = False

        Me.Label3.Visible = False
        Me.txtOwner.Visible = False
    End Sub

End Class
End Namespace
