' Event handlers for a search dialog. They enable or disable the Search button and related editors
' as criteria are entered, fill a pair of linked lookups (property, then that property's values)
' from the database, and on closing reset the main window's toolbar and search tab. The handlers
' share form-level state: the flags blnSearchThread, blnSaveSearch, blnFreeSearch, blnedit and
' blnrefine, plus strpropID and strDataType, which are set when a property is picked.
' lkupProperty_EditValueChanged only acts on a key found in the lookup's bound rows, so
' fillDefaultLukups must have bound them first. Every handler with a Try block logs exceptions
' through WriteLog and shows them only when show_error is set.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports DocsVaultImaging
Imports System.Data
Imports System.Data.DataTable
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' On close, if a search ran, Search is re-enabled. Save Search is enabled only when the search
    ''' is not already saved, is not a free-text search, and the selected tab holds controls. After
    ''' that, the main window is made to show a tab tagged "&lt;Search&gt;", adding one if the
    ''' current tab is not one.
    ''' </summary>
    Private Sub frmSearch_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If blnSearchThread Then
                objMain.tbtnSearch.Enabled = True
                If blnSaveSearch Then
                    objMain.tbtnSaveSearch.Enabled = False
                Else
                    If blnFreeSearch = False Then
                        If objMain.tcmain.SelectedTabPage.Controls.Count > 0 Then
                            objMain.tbtnSaveSearch.Enabled = True
                        Else
                            objMain.tbtnSaveSearch.Enabled = False
                        End If
                    Else
                        objMain.tbtnSaveSearch.Enabled = False
                    End If
                End If
            End If
            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.AddTabPage()
                ' This selects the second-to-last page, not the last one. For example, with five
                ' pages after AddTabPage, index 3 becomes the search tab.
                objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                objMain.tcmain.SelectedTabPage.Text = "Search"
                ' The numeric index is converted to a string and used as the page name.
                objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex
                ' The tag is what the check above tests, so closing again while this tab is
                ' selected adds no further page.
                objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                objMain.tcmain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Search is enabled by any non-empty text, including text that is only spaces, or by profile
    ''' search being checked. The flag handler below trims the text instead.
    ''' </summary>
    Private Sub txtSearchText_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchText.EditValueChanged
        Try
            If txtSearchText.Text <> "" Then
                cmdSearch.Enabled = True
            Else
                If chkProfileSearch.Checked Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If

            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The version option stays enabled while either the version-note box or the file-name box is
    ''' checked. This handler reacts only to the version-note box.
    ''' </summary>
    Private Sub cbkversionnote_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbkversionnote.CheckedChanged
        Try
            If cbkversionnote.Checked Then
                rdoVersion.Enabled = True
            Else
                If cbkFileName.Checked Then
                    rdoVersion.Enabled = True
                Else
                    rdoVersion.Enabled = False
                End If

            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The minus keystroke is swallowed so a negative day count cannot be typed.
    ''' </summary>
    Private Sub spnDays_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles spnDays.KeyPress
        Try
            If e.KeyChar = "-" Then
                e.Handled = True
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Any negative value that still gets in, for example by pasting -5, is clamped to 0. The
    ''' EditValueChanged handler below repeats this check.
    ''' </summary>
    Private Sub spnDays_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnDays.ValueChanged
        Try
            If spnDays.Value < 0 Then
                spnDays.Value = 0
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' When leaving the Search button, focus jumps to Close unless profile search is on.
    ''' </summary>
    Private Sub cmdSearch_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.LostFocus
        Try
            If chkProfileSearch.Checked = False Then
                cmdClose.Focus()
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#Region "FIRST STEP SEARCH"
    Private Sub spnDays_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnDays.EditValueChanged
        Try
            If spnDays.Value < 0 Then
                spnDays.Value = 0
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The handler does nothing unless the edit value matches a bound row. The key "-99" is the
    ''' blank row added by fillDefaultLukups.
    ''' </summary>
    Private Sub lkupProperty_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProperty.EditValueChanged
        Try

            If lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue) IsNot Nothing Then
                If lkupProperty.EditValue <> "-99" Then
                    lkpPropval.Properties.Columns.Clear()
                    Dim strdrvField As DataRowView
                    strdrvField = lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue)
                    strpropID = strdrvField("PROPERTYID").ToString()
                    strDataType = strdrvField("DATATYPE").ToString()
                    ' A data type of "STATIC", compared without regard to case, is treated as
                    ' "Text".
                    If strDataType.ToUpper = "STATIC" Then
                        strDataType = "Text"
                    End If
                    Dim dsPropertyVal As New DataSet
                    Dim dtrowVal As DataRow
                    ' Distinct values are gathered from both file and folder properties for this
                    ' property id. Single quotes in the id are doubled so the id fits inside the
                    ' quoted literal.
                    objDB.cmdDataset("Select distinct(PropertyValue),PropertyValue Propval from fileproperties WHERE PROPERTYID ='" & strpropID.Trim.Replace("'", "''") & "'", dsPropertyVal, "Propval1")
                    objDB.cmdDataset("Select distinct(PropertyValue),PropertyValue Propval from folderproperties WHERE PROPERTYID ='" & strpropID.Trim.Replace("'", "''") & "'", dsPropertyVal, "Propval2")
                    ' The folder values are merged into the file-value table, and that one table
                    ' becomes the data source.
                    dsPropertyVal.Tables("PropVal1").Merge(dsPropertyVal.Tables("PropVal2"))
                    ' Tables(0) is the first table filled, Propval1, so the new row has the same
                    ' columns. It becomes the blank choice: key "-99", empty display text.
                    dtrowVal = dsPropertyVal.Tables(0).NewRow
                    dtrowVal("Propval") = "-99"
                    dtrowVal("PropertyValue") = ""
                    dsPropertyVal.Tables("PropVal1").Rows.Add(dtrowVal)
                    lkpPropval.Properties.DataSource = dsPropertyVal.Tables("PropVal1")

                    lkpPropval.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsPropertyVal.Tables("PropVal1").Columns(0).ToString))
                    lkpPropval.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsPropertyVal.Tables("PropVal1").Columns(1).ToString))
                    ' Both columns carry the same text for real values. Only the blank row
                    ' differs, with key "-99" and display "". The key column is hidden but serves
                    ' as ValueMember.
                    lkpPropval.Properties.Columns("Propval").Visible = False
                    lkpPropval.Properties.Columns("PropertyValue").Caption = "Property Value"

                    lkpPropval.Properties.ValueMember = dsPropertyVal.Tables(0).Columns("Propval").ColumnName
                    lkpPropval.Properties.DisplayMember = dsPropertyVal.Tables(0).Columns("PropertyValue").ColumnName
                    ' The value lookup is reset to the blank row. The free-entry MRU editor is
                    ' cleared and hidden so the list of known values is shown instead.
                    lkpPropval.EditValue = "-99"
                    MruEditPropVal.EditValue = Nothing
                    cmdSearch.Enabled = True
                    MruEditPropVal.Visible = False
                    lkpPropval.Visible = True
                Else
                    ' Choosing the blank property clears the stored type and swaps back to the
                    ' free-entry editor.
                    strProfID = ""
                    strDataType = ""
                    lkpPropval.Visible = False
                    MruEditPropVal.Visible = True
                    lkpPropval.EditValue = "-99"
                    MruEditPropVal.EditValue = Nothing
                End If
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the property lookup to all rows of PROPERTIES plus a blank "-99" row. It also gives
    ''' the value lookup a placeholder table holding only a blank row, until a property is chosen.
    ''' </summary>
    Sub fillDefaultLukups()
        Try

            lkupProperty.Properties.Columns.Clear()
            Dim dscombo As DataSet
            Dim dtrow As DataRow
            dscombo = objDB.cmdDataset("select P.PROPERTYID,P.PROPERTYNAME,P.DATATYPE  FROM PROPERTIES P")
            dtrow = dscombo.Tables(0).NewRow
            dtrow("PROPERTYID") = "-99"
            dtrow("PROPERTYNAME") = ""
            dtrow("DATATYPE") = ""
            dscombo.Tables(0).Rows.Add(dtrow)
            lkupProperty.Properties.DataSource = dscombo.Tables(0)
            lkupProperty.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dscombo.Tables(0).Columns("PROPERTYID").ToString))
            lkupProperty.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dscombo.Tables(0).Columns("PROPERTYNAME").ToString))
            lkupProperty.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dscombo.Tables(0).Columns("DATATYPE").ToString))
            lkupProperty.Properties.Columns("PROPERTYID").Visible = False
            lkupProperty.Properties.Columns("DATATYPE").Visible = False
            lkupProperty.Properties.Columns("PROPERTYNAME").Caption = ""
            lkupProperty.Properties.DisplayMember = dscombo.Tables(0).Columns("PROPERTYNAME").ColumnName
            lkupProperty.Properties.ValueMember = dscombo.Tables(0).Columns("PROPERTYID").ColumnName
            ' Edit values are reset to the blank row only when neither editing nor refining. This
            ' keeps any selection already set for an edited or refined search.
            If blnedit = False And blnrefine = False Then
                lkupProperty.EditValue = "-99"
            End If
            lkpPropval.Properties.Columns.Clear()
            Dim dtpropval As New DataTable
            ' P1 holds the key and P2 the displayed text, matching the key/display pairing used
            ' for real property values.
            dtpropval.Columns.Add(New DataColumn("P1", Type.GetType("System.String")))
            dtpropval.Columns.Add(New DataColumn("P2", Type.GetType("System.String")))
            Dim Drow As DataRow
            Drow = dtpropval.NewRow
            Drow("P1") = "-99"
            Drow("P2") = ""
            dtpropval.Rows.Add(Drow)
            lkpPropval.Properties.DataSource = dtpropval
            lkpPropval.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtpropval.Columns("P1").ToString))
            lkpPropval.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtpropval.Columns("P2").ToString))
            lkpPropval.Properties.Columns("P1").Visible = False
            lkpPropval.Properties.Columns("P2").Caption = ""
            lkpPropval.Properties.DisplayMember = dtpropval.Columns("P2").ColumnName
            lkpPropval.Properties.ValueMember = dtpropval.Columns("P1").ColumnName
            If blnedit = False And blnrefine = False Then
                lkpPropval.EditValue = "-99"
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The profile columns are cleared and GetProfile is called every time the lookup gains focus.
    ''' </summary>
    Private Sub lkupProfile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.GotFocus
        Try
            lkupProfile.Properties.Columns.Clear()
            GetProfile()
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checking the flag box enables the flag picker and Search. Unchecking disables the picker and
    ''' keeps Search enabled only if another criterion remains: trimmed text, size, date, profile,
    ''' checkout or owner. For example, text of "  " with nothing else checked disables Search.
    ''' </summary>
    Private Sub cbkFlag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbkflag.CheckedChanged
        Try
            If cbkflag.Checked Then
                imgCmbFlag.Enabled = True
                lblflag.Enabled = True
                cmdSearch.Enabled = True
            Else
                imgCmbFlag.Enabled = False
                lblflag.Enabled = False
                If ((txtSearchText.Text.Trim <> "" Or cbkSize.Checked Or cbkDate.Checked Or chkProfileSearch.Checked Or lkupCheckout.EditValue <> "" Or lkupOwner.EditValue <> "")) Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub imgCmbFlag_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCmbFlag.EditValueChanged
        Try

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The text of the chosen flag item is kept in strFlagName.
    ''' </summary>
    Private Sub imgCmbFlag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCmbFlag.SelectedIndexChanged
        Try
            strFlagName = imgCmbFlag.SelectedItem.ToString
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Space on the link does the same as clicking it. It leaves free-text mode, reapplies
    ''' the layout through formSetting and puts focus in the search text.
    ''' </summary>
    Private Sub HlnkAdvSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HlnkAdvSearch.KeyUp
        Try
            If e.KeyCode = Keys.Space Then
                blnFreeSearch = False
                formSetting()
                txtSearchText.Focus()
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A click switches to advanced search, with blnFreeSearch cleared before formSetting runs.
    ''' </summary>
    Private Sub HlnkAdvSearch_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HlnkAdvSearch.OpenLink
        Try
            blnFreeSearch = False
            formSetting()
            txtSearchText.Focus()
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Character code 13 (Enter) runs the free-text search as if its button were clicked. The
    ''' Finally block shows objMain.grpImage after every keypress, whether or not the search fails.
    ''' </summary>
    Private Sub txtFreeTextSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFreeTextSearch.KeyPress
        Try
            If Asc(e.KeyChar) = 13 Then
                btnFreeTextSearch_Click(sender, e)
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            objMain.grpImage.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' The global close button reuses the Close button's handler with the same sender and
    ''' arguments.
    ''' </summary>
    Private Sub cmdGlobalClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGlobalClose.Click
        cmdClose_Click(sender, e)
    End Sub
End Class
End Namespace
