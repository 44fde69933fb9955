' A dialog that builds one search condition row (profile, property, criteria operator, value) and
' appends it to a DataSet handed in by the caller. Focusing the profile lookup loads the profile
' list; choosing a profile reloads the property lookup; choosing a property fills the operator and
' value lists from its data type and stored values. CheckData runs after each of these changes and
' enables Add only when all four editors hold text. Add writes the row into the caller's DataSet
' and closes, so the caller reads the result from the object it passed in.
Imports DevExpress.XtraEditors
Namespace DranoLia
Public Class frmAdvSearch
    Dim strProfID As String
    Dim strpropID As String
    Dim strDataType As String
    ''' <summary>
    ''' Caller-owned DataSet that receives the new condition row; it is shared by reference, so rows
    ''' added here are visible to the caller after the dialog closes.
    ''' </summary>
    Dim dsTempProfProp As DataSet
    ''' <summary>
    ''' Written unchanged into the Condition column of every row this dialog adds.
    ''' </summary>
    Dim strCond As String
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The DataSet and condition must be supplied for Add to work; with the parameterless
    ''' constructor both fields stay Nothing and Add fails inside its Try, so the error is only
    ''' logged.
    ''' </summary>
    Public Sub New(ByRef ds As DataSet, ByVal strCondition As String)
        InitializeComponent()
        dsTempProfProp = ds
        strCond = strCondition
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            'condition,profileID,Profilname, propertyID,propertyName,criteria,propertyvalue
            If lkupProfile.Text = "" Or lkupProperty.Text = "" Or cmbCriteria.Text = "" Or cmbProptyVal.Text = "" Then Exit Sub
            Dim NewRow As DataRow
            ' The table is created on first use only. If the caller passes a DataSet that already
            ' has tables, Tables(0) is assumed to have these seven columns.
            If dsTempProfProp.Tables.Count = 0 Then
                Dim dtPropSearch As New DataTable
                dtPropSearch.Columns.Add("Condition")
                dtPropSearch.Columns.Add("ProfileID")
                dtPropSearch.Columns.Add("ProfileName")
                dtPropSearch.Columns.Add("PropertyID")
                dtPropSearch.Columns.Add("PropertyName")
                dtPropSearch.Columns.Add("Criteria")
                dtPropSearch.Columns.Add("PropertyValue")
                dtPropSearch.TableName = "PropertySearch"
                dsTempProfProp.Tables.Add(dtPropSearch)
            End If

            ' The IDs come from the lookup handlers, not from the editors' text. If no row was
            ' matched, the ID field is Nothing, Trim throws, and the catch below logs it.
            NewRow = dsTempProfProp.Tables(0).NewRow
            NewRow.Item("Condition") = strCond.Trim
            NewRow.Item("ProfileID") = strProfID.Trim
            NewRow.Item("ProfileName") = lkupProfile.Text.Trim
            NewRow.Item("PropertyID") = strpropID.Trim
            NewRow.Item("PropertyName") = lkupProperty.Text.Trim
            NewRow.Item("Criteria") = cmbCriteria.Text.Trim
            NewRow.Item("PropertyValue") = cmbProptyVal.Text.Trim
            dsTempProfProp.Tables(0).Rows.Add(NewRow)
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Column 1 of the profile query (Profileid) is kept as the key, and the property list is
    ''' rebuilt for that profile.
    ''' </summary>
    Private Sub lkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.EditValueChanged
        Try
            If lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue) IsNot Nothing Then
                Dim drvProf As DataRowView = CType(lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue), DataRowView)
                strProfID = drvProf(1).ToString
                NewFilePropFile()
            End If
            CheckData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Refills the property lookup with the properties linked to strProfID through
    ''' PROFILEPROPERTIES. It clears the old column layout first so repeated profile changes do not
    ''' stack duplicate columns.
    ''' </summary>
    Private Sub NewFilePropFile()
        Try
            lkupProperty.Properties.Columns.Clear()
            ' Single quotes in the profile ID are doubled so the value stays inside the SQL string
            ' literal.
            Dim propertyselected As String = "select P.PROPERTYID,P.PROPERTYNAME,S.DEFAULTVALUE,P.DATATYPE " _
                                     & " FROM PROPERTIES P, PROFILEPROPERTIES S, PROFILE  PF " _
                                     & "WHERE P.PROPERTYID=S.PROPERTYID  AND PF.PROFILEID=S.PROFILEID  AND PF.PROFILEID ='" & strProfID.Replace("'", "''") & "'"

            Dim ds As New Data.DataSet
            objDB.cmdDataset(propertyselected, ds, "Profile")
            lkupProperty.Properties.DataSource = ds.Tables(0)

            lkupProperty.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
            lkupProperty.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
            lkupProperty.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
            lkupProperty.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(3).ToString))

            lkupProperty.Properties.DisplayMember = ds.Tables(0).Columns("PROPERTYNAME").ColumnName
            lkupProperty.Properties.ValueMember = ds.Tables(0).Columns("PROPERTYID").ColumnName
            ' Only PROPERTYNAME stays visible. PROPERTYID is the key, and DEFAULTVALUE and
            ' DATATYPE are kept for lkupProperty_EditValueChanged, which reads DATATYPE by index
            ' 3.
            lkupProperty.Properties.Columns(0).Visible = False
            lkupProperty.Properties.Columns(2).Visible = False
            lkupProperty.Properties.Columns(3).Visible = False
            lkupProperty.Properties.GetDataSourceRowByDisplayValue(lkupProperty.EditValue)
            ' Preselects the property whose key equals 1, if there is one; that raises
            ' lkupProperty_EditValueChanged. With no match, the handler finds no row and the
            ' property stays unset.
            lkupProperty.EditValue = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads every profile into the lookup, showing the name and keying on Profileid.
    ''' lkupProfile_GotFocus clears the columns before calling this, so Columns(0) and Columns(1)
    ''' are the two added here.
    ''' </summary>
    Private Sub GetProfile()
        Try
            Dim ds_Profile As DataSet = objDB.cmdDataset("Select Profilename,Profileid from Profile")
            lkupProfile.Properties.DataSource = ds_Profile.Tables(0)
            lkupProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds_Profile.Tables(0).Columns(0).ToString))
            lkupProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds_Profile.Tables(0).Columns(1).ToString))
            lkupProfile.Properties.DisplayMember = ds_Profile.Tables(0).Columns(0).ToString
            lkupProfile.Properties.ValueMember = ds_Profile.Tables(0).Columns(1).ToString
            lkupProfile.Properties.Columns(0).Caption = "Profile Name"
            lkupProfile.Properties.Columns(1).Caption = "Profile ID"
            lkupProfile.Properties.Columns(ds_Profile.Tables(0).Columns(1).ToString).Visible = False
            lkupProfile.Properties.GetDataSourceRowByDisplayValue(lkupProfile.EditValue)
            ' Preselects the profile with key 1, if present. That fires
            ' lkupProfile_EditValueChanged, which then loads its properties.
            lkupProfile.EditValue = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupProfile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.GotFocus
        Try
            ' The profile list is queried on the first focus. Clearing first keeps GetProfile's
            ' Columns(0) and Columns(1) captions on a two-column list.
            If lkupProfile.Properties.DataSource Is Nothing Then
                lkupProfile.Properties.Columns.Clear()
                GetProfile()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupProperty_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProperty.EditValueChanged
        Try
            If lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue) IsNot Nothing Then
                Dim drvProp As DataRowView = CType(lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue), DataRowView)
                ' Index 0 is PROPERTYID and index 3 is DATATYPE, following the column order of the
                ' query in NewFilePropFile.
                strpropID = drvProp(0).ToString
                strDataType = drvProp(3).ToString
                cmbCriteria.Properties.Items.Clear()
                ' Date and Numeric properties get the six comparison operators. Static and Text
                ' get only Is and Like. Any other data type leaves the criteria list empty.
                If strDataType = "Date" Or strDataType = "Numeric" Then
                    cmbCriteria.Properties.Items.Add("=")
                    cmbCriteria.Properties.Items.Add(">=")
                    cmbCriteria.Properties.Items.Add("<=")
                    cmbCriteria.Properties.Items.Add(">")
                    cmbCriteria.Properties.Items.Add("<")
                    cmbCriteria.Properties.Items.Add("<>")
                ElseIf strDataType = "Static" Or strDataType = "Text" Then
                    cmbCriteria.Properties.Items.Add("Is")
                    cmbCriteria.Properties.Items.Add("Like")
                End If

                Dim dsProptyValue As New Data.DataSet
                ' Offers the distinct values already stored for this property as choices; the
                ' quote-doubling matches NewFilePropFile.
                dsProptyValue = objDB.cmdDataset("Select distinct(PropertyValue) from FILEPROFILE WHERE PROPERTYID ='" & strpropID.Trim.Replace("'", "''") & "'")
                cmbProptyVal.Properties.Items.Clear()
                Dim k As Integer
                For k = 0 To dsProptyValue.Tables(0).Rows.Count - 1
                    ' For Date properties, each non-empty stored string is converted through
                    ' formatdate and shown as a short date in the current culture. Empty values
                    ' are added as they are.
                    If strDataType = "Date" Then
                        If dsProptyValue.Tables(0).Rows(k).Item(0).ToString <> "" Then
                            Dim dtemp As Date = Nothing
                            dtemp = formatdate(CStr(dsProptyValue.Tables(0).Rows(k).Item(0)))
                            cmbProptyVal.Properties.Items.Add(dtemp.ToShortDateString)
                        Else
                            cmbProptyVal.Properties.Items.Add(dsProptyValue.Tables(0).Rows(k).Item(0))
                        End If
                    Else
                        cmbProptyVal.Properties.Items.Add(dsProptyValue.Tables(0).Rows(k).Item(0))
                    End If
                Next
            End If
            CheckData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Enables Add only when all four editors have non-empty text. It is called from every editor's
    ''' change handler, so the button follows the current input.
    ''' </summary>
    Private Sub CheckData()
        Try
            If (lkupProfile.Text <> "") And (lkupProperty.Text <> "") And (cmbCriteria.Text <> "") And (cmbProptyVal.Text <> "") Then
                cmdAdd.Enabled = True
            Else
                cmdAdd.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmAdvSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Search Parameter"
            ' Add starts disabled until CheckData sees all four fields filled.
            Me.cmdAdd.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmbCriteria_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCriteria.EditValueChanged
        CheckData()
    End Sub

    Private Sub cmbProptyVal_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProptyVal.EditValueChanged
        CheckData()
    End Sub

    Private Sub cmbProptyVal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProptyVal.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Free-typed values are checked against the selected property's type. For example, with a
    ''' Numeric property, "12abc" fails IsNumeric, so the text is cleared and e.Cancel keeps focus
    ''' in the editor. Other data types and empty text pass without a check.
    ''' </summary>
    Private Sub cmbProptyVal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbProptyVal.Validating
        Try
            If strDataType = "Date" And cmbProptyVal.Text <> "" Then
                If IsDate(cmbProptyVal.Text) = False Then
                    XtraMessageBox.Show(Message("A210"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' Clearing the text also raises EditValueChanged, so CheckData disables Add
                    ' again.
                    cmbProptyVal.Text = ""
                    e.Cancel = True
                    Exit Sub
                End If
            ElseIf strDataType = "Numeric" And cmbProptyVal.Text <> "" Then
                If IsNumeric(cmbProptyVal.Text) = False Then
                    XtraMessageBox.Show(Message("A210"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    cmbProptyVal.Text = ""
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
