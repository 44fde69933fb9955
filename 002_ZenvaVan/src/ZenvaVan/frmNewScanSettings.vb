' Lets the user name a new scan profile while listing existing profiles in a lookup topped by a
' blank placeholder row. Load fills the dataset from Scan_Setting, adds the placeholder and
' selects the first row, and EditValueChanged keeps scanid in step with the lookup. OK rejects an
' empty name or one that matches an existing profile ignoring case, and only then closes with
' DialogResult OK. Each handler logs any exception and shows it only when show_error is set.
Namespace ZenvaVan
Public Class frmNewScanSettings
    Dim dsscansettings As New DataSet
    Dim scanid As String
    Private Sub NewScanSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Call SkinSettings(strSkinName, objMain.DefaultLookAndFeel_Skins)
            Me.Text = strDVTitleClient & "-New Scan Profile"
            objDB.cmdDataset("Select * from Scan_Setting order by ScanSettingName", dsscansettings)
            Dim dr As DataRow
            dr = dsscansettings.Tables(0).NewRow
            ' The placeholder gets ID "-1" and a single-space name, and InsertAt puts it at index
            ' 0 so it comes before the sorted profiles.
            dr("Scan_Setting_ID") = "-1"
            dr("ScanSettingName") = " "
            dsscansettings.Tables(0).Rows.InsertAt(dr, 0)
            dsscansettings.Tables(0).TableName = "dtscanSetting"

            Dim PrimaryKeyColumns(1) As DataColumn
            ' The first column becomes the table key so the lookup can match EditValue to a row by
            ' ID.
            PrimaryKeyColumns(0) = dsscansettings.Tables(0).Columns(0)
            dsscansettings.Tables(0).PrimaryKey = PrimaryKeyColumns
            lkpscansettings.Properties.DataSource = dsscansettings.Tables(0)
            lkpscansettings.Properties.DisplayMember = "ScanSettingName"
            lkpscansettings.Properties.ValueMember = "Scan_Setting_ID"
            lkpscansettings.Properties.DataSource = dsscansettings.Tables(0)
            lkpscansettings.Properties.DisplayMember = "ScanSettingName"
            lkpscansettings.Properties.ValueMember = "Scan_Setting_ID"

            Dim col1 As DevExpress.XtraEditors.Controls.LookUpColumnInfo = New DevExpress.XtraEditors.Controls.LookUpColumnInfo("ScanSettingName", 0)
            lkpscansettings.Properties.Columns.Add(col1)
            ' The placeholder was just inserted, so this branch always runs and scanid starts as
            ' "-1".
            If dsscansettings.Tables(0).Rows.Count <> 0 Then
                scanid = dsscansettings.Tables(0).Rows(0).Item(0)
            Else
                scanid = "-1"
            End If
            lkpscansettings.EditValue = scanid
            txtnName.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)

            End If
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If txtnName.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A236"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Both sides are upper-cased, so "Scan A" and "scan a" count as the same name, and
            ' single quotes are doubled so the name can sit inside the SQL string literal.
            Dim temp As String = objDB.cmdExecuteScalar("select ScanSettingName from Scan_Setting where Upper(ScanSettingName)='" & Replace(UCase(Trim(txtnName.Text)), "'", "''") & "'")
            ' Any result other than "-1" is treated as an existing profile with this name.
            If temp <> CStr(-1) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A247"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information) ' Scan setting name already exists
                Exit Sub
            End If
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)

            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)

            End If
        End Try
    End Sub

    Private Sub lkpscansettings_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkpscansettings.EditValueChanged
        scanid = lkpscansettings.EditValue
    End Sub
End Class
End Namespace
