' Manages parts of the cabinet/folder edit form: change tracking for Apply, an icon picker panel,
' and dialogs for linking, ownership and owner changes. Edit handlers set per-section bln flags
' and enable CmdApply, and the two SetParametrSetting routines later turn those flags into
' matching digit strings. The icon panel runs in a fixed order: HypChangeIcon checks rights and
' calls LoadIcon to fill layoutIcon from iconmaster, then ChangeIcon copies the chosen row's ICON
' and ICONID into PictIcon. The owner and ownership links pass a single id or a collection string
' to a dialog and copy its results back onto labels and fields.
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Appends one section digit to strIndex and a parallel 0/1 digit to strRec for each changed
    ''' section, so the nth character of strRec belongs to the nth character of strIndex. Only
    ''' sections 0 to 3 are checked, and each also needs its tab's ImageIndex to be 0. Example:
    ''' blnGeneral and blnSecurity set, both tabs at ImageIndex 0, Security subsettings checked, and
    ''' both strings start empty: strIndex becomes "03" and strRec becomes "01".
    ''' </summary>
    Private Sub SetParametrSettingMultiple(ByRef strIndex, ByRef strRec)
        Try
            ' And does not short-circuit, so TabPages(0) is read even when the flag is False.
            If blnGeneral = True And tabctrlNew.TabPages(0).ImageIndex = 0 Then
                ' The untyped ByRef parameters are joined with &, so each digit is added as text
                ' rather than summed.
                strIndex = strIndex & 0
                strRec = strRec & 0
            End If
            If blnProfile = True And tabctrlNew.TabPages(1).ImageIndex = 0 Then
                strIndex = strIndex & 1
                ' strRec records whether the section's subsetting checkbox is ticked; sections
                ' without one always add 0.
                If chkSubsettingProfile.Checked = True Then
                    strRec = strRec & 1
                Else
                    strRec = strRec & 0
                End If
            End If

            If blnProperty = True And tabctrlNew.TabPages(2).ImageIndex = 0 Then
                strIndex = strIndex & 2
                strRec = strRec & 0
            End If

            If blnSecurity = True And tabctrlNew.TabPages(3).ImageIndex = 0 Then
                strIndex = strIndex & 3
                If chkSubsettingSecurity.Checked = True Then
                    strRec = strRec & 1
                Else
                    strRec = strRec & 0
                End If
            End If
        Catch Exp As Exception
            WriteLog(Exp.ToString)
            If show_error = True Then
                MessageBox.Show(Exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same digit-pair encoding as SetParametrSettingMultiple, but covers all eight sections 0 to 7
    ''' and ignores tab images. Example: Profile changed and unchecked, Audit trail changed and
    ''' checked, Section change set: strIndex gains "147" and strRec gains "010".
    ''' </summary>
    Private Sub SetParametrSetting(ByRef strIndex, ByRef strRec)
        Try
            If blnGeneral = True Then
                strIndex = strIndex & 0
                strRec = strRec & 0
            End If

            If blnProfile = True Then
                strIndex = strIndex & 1
                If chkSubsettingProfile.Checked = True Then
                    strRec = strRec & 1
                Else
                    strRec = strRec & 0
                End If
            End If

            If blnProperty = True Then
                strIndex = strIndex & 2
                strRec = strRec & 0
            End If

            If blnSecurity = True Then
                strIndex = strIndex & 3
                If chkSubsettingSecurity.Checked = True Then
                    strRec = strRec & 1
                Else
                    strRec = strRec & 0
                End If
            End If

            ' Sections 4 to 6 each take their strRec digit from their own subsetting or customize
            ' checkbox.
            If blnAudittrail = True Then
                strIndex = strIndex & 4
                If chkSubsettingsAudit.Checked = True Then
                    strRec = strRec & 1
                Else
                    strRec = strRec & 0
                End If
            End If

            If blnColoumnChoser = True Then
                strIndex = strIndex & 5
                If chkSubFolderCustomize.Checked = True Then
                    strRec = strRec & 1
                Else
                    strRec = strRec & 0
                End If
            End If

            If blnEmailAlertSettingCheck = True Then
                strIndex = strIndex & 6
                If chkSubsettingsEmail.Checked = True Then
                    strRec = strRec & 1
                Else
                    strRec = strRec & 0
                End If
            End If

            ' Section 7 has no subsetting checkbox, so its strRec digit is fixed at 0.
            If blnSectionChange = True Then
                strIndex = strIndex & 7
                strRec = strRec & 0
            End If
        Catch Exp As Exception
            WriteLog(Exp.ToString)
            If show_error = True Then
                MessageBox.Show(Exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ChangeIcon already hides the panel after a selection, so this extra hide also closes the
    ''' panel when no row is selected.
    ''' </summary>
    Private Sub cmdIconOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconOk.Click
        Try
            ChangeIcon()
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub HypChangeIcon_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HypChangeIcon.OpenLink
        Try
            ' The picker opens only if FileFolderRight grants OVERWRITEANDDELETE for strOwnID;
            ' otherwise the A49 message is shown and the panel stays hidden.
            If FileFolderRight(SecurityTid, strOwnID, RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) = True Then
                ' LoadIcon runs before the panel is shown, so the list is re-queried every time
                ' the link is opened.
                LoadIcon()
                pnlIcon.Visible = True
                pnlIcon.BringToFront()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub LoadIcon()
        Try
            ' Position and size are reset on each load, so the panel always opens in the same
            ' place.
            pnlIcon.Location = New Point(112, 75)
            pnlIcon.Size = New Size(308, 190)
            ' A new DataSet is created on each call, so rows from an earlier load are not kept.
            dsIcon = New DataSet
            ' blnfolder picks icon type F or D, so folders and documents get separate icon sets.
            If blnfolder = True Then
                objDB.cmdDataset("select * from iconmaster where icontype='F'", dsIcon, Nothing)
            Else
                objDB.cmdDataset("select * from iconmaster where icontype='D'", dsIcon, Nothing)
            End If
            gdIcon.DataSource = dsIcon.Tables(0)
            ' Columns are built from the table as queried, so the settings below rely on the
            ' result order: column 1 is shown as the picture, and columns 0 and 2 are hidden.
            layoutIcon.PopulateColumns(dsIcon.Tables(0))
            layoutIcon.TemplateCard.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
            layoutIcon.OptionsView.ViewMode = LayoutViewMode.MultiRow
            ' ByteArray mode keeps each cell value as raw bytes, the same form ChangeIcon sets on
            ' PictIcon.
            RepoPict.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
            RepoPict.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
            RepoPict.ShowMenu = False
            layoutIconCard.Size = New Size(20, 20)

            layoutIcon.OptionsSelection.MultiSelect = False
            layoutIcon.Columns(1).LayoutViewField.TextVisible = False
            layoutIcon.Columns(1).LayoutViewField.AllowHotTrack = True
            layoutIcon.Columns(1).LayoutViewField.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
            layoutIcon.Columns(1).LayoutViewField.MinSize = New Size(20, 20)
            layoutIcon.Columns(1).LayoutViewField.MaxSize = New Size(20, 20)
            layoutIcon.OptionsBehavior.Editable = False
            layoutIcon.Columns(1).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            layoutIcon.Columns(1).OptionsFilter.AllowFilter = True
            layoutIcon.Columns(1).OptionsFilter.AllowAutoFilter = True
            layoutIcon.Columns(1).OptionsColumn.AllowFocus = True
            layoutIcon.Columns(1).ColumnEdit = RepoPict
            layoutIcon.Columns(1).LayoutViewField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            layoutIcon.OptionsFilter.AllowFilterEditor = False
            layoutIcon.Columns(0).Visible = False
            layoutIcon.Columns(2).Visible = False
            layoutIcon.CardMinSize = New Size(20, 20)
            ' The wrap threshold matches the 20-pixel card minimum width.
            layoutIcon.OptionsView.PartialCardWrapThreshold = layoutIcon.CardMinSize.Width
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Marks a selected icon with a 2-pixel blue frame drawn 2 pixels outside the field. Example:
    ''' bounds at (10,10) sized 20x20 give a rectangle at (8,8) sized 24x24.
    ''' </summary>
    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try
            If layoutIcon.IsRowSelected(e.RowHandle) Then
                Using borderPen As New Pen(Color.Blue, 2)
                    e.Graphics.DrawRectangle(borderPen, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A double-click applies the icon the same way as the OK button.
    ''' </summary>
    Private Sub layoutIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles layoutIcon.DoubleClick
        Try
            ChangeIcon()
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless a row is selected. With MultiSelect off, the single selected card is
    ''' read through the focused-row accessors.
    ''' </summary>
    Private Sub ChangeIcon()
        Try
            If layoutIcon.SelectedRowsCount > 0 Then
                PictIcon.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
                PictIcon.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
                ' PictIcon.Tag carries the icon id beside the image bytes in EditValue.
                PictIcon.Tag = layoutIcon.GetFocusedRowCellValue("ICONID")
                pnlIcon.Visible = False
                ' Sets blnGeneral so the General section (digit 0) is included on apply, and sets
                ' blnIconChange to mark the icon itself as changed.
                blnGeneral = True
                blnIconChange = True
                CmdApply.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub hypAddRemove_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hypAddRemove.OpenLink
        Try
            ' Managing the icon list needs the CUSTOMIZEFLAGS_ICONS application right, not the
            ' file-level right used for picking an icon.
            If Applicationright(APPRIGHT.CUSTOMIZEFLAGS_ICONS) = True Then
                pnlIcon.Visible = False
                Dim frm As FrmIcon
                ' FrmIcon gets 2 for folders and 1 otherwise. The panel is hidden first, so
                ' reopening it through LoadIcon shows any edits made in the dialog.
                If blnfolder = True Then
                    frm = New FrmIcon(2)
                Else
                    frm = New FrmIcon(1)
                End If
                frm.ShowDialog()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdIconClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconClose.Click
        pnlIcon.Visible = False
    End Sub

    ''' <summary>
    ''' The panel also closes when it loses focus, so clicking elsewhere cancels the picker without
    ''' applying anything.
    ''' </summary>
    Private Sub pnlIcon_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlIcon.LostFocus
        pnlIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Name, description and ReOCR edits all use the same pattern: mark the General section dirty
    ''' and enable Apply.
    ''' </summary>
    Private Sub txtName_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.EditValueChanged
        Try
            blnGeneral = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtDescr_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescr.EditValueChanged
        Try
            blnGeneral = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtVer_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub hkLinkTo_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hkLinkTo.OpenLink
        Try
            ' The link dialog receives the trimmed strFileFolderID and the Name field of drObj.
            Dim objFrmLink As frmLinkFiles = New frmLinkFiles(strFileFolderID.Trim, drObj("Name").ToString)
            objFrmLink.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkReOCR_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReOCR.EditValueChanged
        Try
            blnGeneral = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    'OWNERSHIP CHANGE
    Private Sub HypChangeOwnership_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HypChangeOwnership.OpenLink
        Dim fileids As String

        ' If strFileFolCollection is empty, the single strFileFolderID is sent; otherwise the
        ' collection string is passed as is.
        If strFileFolCollection = "" Then
            fileids = strFileFolderID
        Else
            fileids = strFileFolCollection
        End If

        Dim frm As FrmOwnership
        Try
            ' The current ownership id travels in lblOwnershipText.Tag. On OK, both the label text
            ' and the Tag are replaced with the dialog's name and id.
            frm = New FrmOwnership(fileids, lblOwnershipText.Tag)
            If frm.ShowDialog = DialogResult.OK Then
                lblOwnershipText.Text = frm.strOwnershipName
                lblOwnershipText.Tag = frm.strOwnershipId
            End If
            frm.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            frm.Dispose()
        End Try
    End Sub

    'OWNER CHANGE
    Private Sub HypChangeOwner_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HypChangeOwner.OpenLink
        Dim Oform As frmChangeOwner
        Try
            Dim fileids As String
            If strFileFolCollection = "" Then
                fileids = strFileFolderID
            Else
                fileids = strFileFolCollection
            End If

            ' The dialog receives the current owner id and the same single-or-collection id string
            ' used for ownership.
            Oform = New frmChangeOwner(strOwnID, fileids)
            Oform.ShowDialog()
            If Oform.DialogResult = Windows.Forms.DialogResult.OK Then
                ' The new owner id is trimmed before it is stored, because RefreshSecurity runs
                ' next and works from the updated owner.
                strOwnID = Oform.strOwnIDNew.Trim
                lblOwnerName.Text = Oform.strOwnr.Trim
                strOwnerName = Oform.strOwnr.Trim
                'to refresh the owner tid
                RefreshSecurity()
                ' Only when IsMultiple is False does it set blnOwnerChange and call UpdateInfo
                ' straight away, without waiting for Apply.
                If IsMultiple = False Then
                    blnOwnerChange = True
                    UpdateInfo()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            Oform.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the change link 10 pixels right of the owner name as the label resizes. Example: label
    ''' at X=100 with width 80 places the link at X=190.
    ''' </summary>
    Private Sub lblOwnerName_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOwnerName.Resize
        HypChangeOwner.Location = New System.Drawing.Point(lblOwnerName.Location.X + lblOwnerName.Width + 10, HypChangeOwner.Location.Y)
    End Sub

    Private Sub lblOwnershipText_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblOwnershipText.Resize
        HypChangeOwnership.Location = New System.Drawing.Point(lblOwnershipText.Location.X + lblOwnershipText.Width + 10, HypChangeOwnership.Location.Y)
    End Sub

    ''' <summary>
    ''' Handles EditValueChanging, so the Profile section is marked dirty and Apply enabled before
    ''' the checkbox value is committed.
    ''' </summary>
    Private Sub chkProfileSub_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles chkSubsettingProfile.EditValueChanging
        Try
            CmdApply.Enabled = True
            blnProfile = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


End Class
End Namespace
