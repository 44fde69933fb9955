' Lets the user override a folder's owner by picking a user from a lookup and saving the choice
' through the UPDATEOWNER stored procedure. The constructor receives the folder id and the current
' owner id. On Load, the override box is ticked when an owner id was passed. Ticking it enables
' the lookup and subsetting box and fills the lookup from USERLIST. On OK with override ticked,
' the chosen user's id and display text go into the public fields and the dialog returns OK;
' otherwise a message is shown and the dialog stays open.
Imports GalbeRio

Namespace ZenvaVan
Public Class FrmOwnership
    ''' <summary>
    ''' Folder whose owner is updated; set only by the constructor.
    ''' </summary>
    Dim strFolderId As String
    ''' <summary>
    ''' Passed in by the caller and, after an OK result, holds the chosen user id that the caller
    ''' can read back.
    ''' </summary>
    Public strOwnershipId As String
    Public strOwnershipName As String
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            If chkOverride.Checked = True Then
                ' arrParam and arrValue are paired by index, so both are recreated before each
                ' stored procedure call.
                arrParam = New ArrayList
                arrValue = New ArrayList

                arrParam.Add("APPLYTOFILEFOLDERS") : arrValue.Add(IIf(ChkSubsetting.CheckState = CheckState.Checked, 1, 0))
                arrParam.Add("FILEFOLDERID") : arrValue.Add(strFolderId)
                arrParam.Add("NEWUID") : arrValue.Add(LkpOveruser.EditValue)
                arrParam.Add("CURUID") : arrValue.Add(strUserId)
                ' OWNERSETTING is always 1 here, because this branch runs only when override is
                ' ticked.
                arrParam.Add("OWNERSETTING") : arrValue.Add(IIf(chkOverride.CheckState = CheckState.Checked, 1, 0))
                objDB.storeProcedureNonQuery("UPDATEOWNER", arrParam, arrValue)

                strOwnershipId = CStr(LkpOveruser.EditValue)
                strOwnershipName = LkpOveruser.Properties.GetDisplayText(LkpOveruser.EditValue)

                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A90"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub filluserData()
        Try
            Dim ds As DataSet
            ds = New DataSet
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("PARTYPE") : arrValue.Add("L")
            ds = objDB.storeProcedureDataset("USERLIST", arrParam, arrValue)

            LkpOveruser.Properties.DataSource = ds.Tables(0)
            LkpOveruser.Properties.DisplayMember = ds.Tables(0).Columns("USERNAME").ColumnName
            LkpOveruser.Properties.ValueMember = ds.Tables(0).Columns("USERID").ColumnName
            LkpOveruser.Properties.PopulateColumns()
            ' Hides column 0 and every column from index 2 on, so only column 1 stays visible in
            ' the dropdown.
            LkpOveruser.Properties.Columns(0).Visible = False
            For i As Integer = 2 To LkpOveruser.Properties.Columns.Count - 1
                LkpOveruser.Properties.Columns(i).Visible = False
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub FrmOwnership_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            If strOwnershipId Is Nothing Then
                chkOverride.Checked = False
            Else
                chkOverride.Checked = True
            End If
            If chkOverride.Checked = True Then
                LkpOveruser.EditValue = strOwnershipId
            Else
                ' No event fires when the box was already unticked, so the controls are disabled
                ' explicitly here.
                LkpOveruser.Enabled = False
                ChkSubsetting.Enabled = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Public Sub New(ByVal strFId As String, ByVal strOShipId As String)
        ' Both fields are set before InitializeComponent so that Load can read them.
        strFolderId = strFId
        strOwnershipId = strOShipId
        InitializeComponent()

    End Sub

    Private Sub chkOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverride.CheckedChanged
        If chkOverride.Checked = True Then
            LkpOveruser.Enabled = True
            ChkSubsetting.Enabled = True
            filluserData()
        Else
            LkpOveruser.Enabled = False
            ChkSubsetting.Enabled = False
        End If
    End Sub
End Class
End Namespace
