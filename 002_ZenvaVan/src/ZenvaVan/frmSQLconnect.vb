' Lets the user replace the host part of the stored SQL Server instance name. The text box starts
' with the host part of the current server name and is editable only while the remember checkbox
' is ticked. On OK, the machine-wide registry value is rewritten with the new host and the stored
' instance part, and the checkbox state is saved for the current user. Any failure is logged and
' shown, and the dialog stays open.
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors
Imports Microsoft.Win32

Namespace ZenvaVan
Public Class frmSQLconnect

#Region "Variables"
#End Region

#Region "form events"
    Private Sub frmSQLconnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient
            txtSQLServer.Properties.ReadOnly = True
            txtSQLServer.Enabled = False
            ' For "HOST\INST", Split gives {"HOST","INST"}, so only "HOST" is shown; a name with
            ' no backslash is shown whole.
            txtSQLServer.Text = strDBServerName.Split("\")(0)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim DVinstall As String
        Dim DVInstName() As String
        Try
            If txtSQLServer.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A117"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' A missing key or value makes the later calls throw, which the Catch below logs and
            ' reports.
            Using keyRead As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False)
                DVinstall = keyRead.GetValue("sqlinstanceName")
            End Using
            DVInstName = DVinstall.Split("\")
            ' Only the host part of the typed text is used: stored "OLD\SQLEXP" with typed "NEW\X"
            ' gives {"NEW","SQLEXP"}.
            DVInstName(0) = txtSQLServer.Text.Trim.Split("\")(0)
            Using keyWrite As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                ' Math.Min keeps at most two segments, so stored "A\B\C" becomes "NEW\B" and a
                ' bare "A" becomes "NEW".
                keyWrite.SetValue("sqlinstanceName", String.Join("\", DVInstName, 0, Math.Min(DVInstName.Length, 2)))
            End Using

            ' A Boolean passed to SetValue is stored as the string "True" or "False".
            Using keyUser As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                If chkRemSQL.CheckState = CheckState.Checked Then
                    keyUser.SetValue("remUsrSQLsrv", True)
                Else
                    keyUser.SetValue("remUsrSQLsrv", False)
                End If
            End Using
            ' The result is set only after both registry writes succeed, so an exception leaves
            ' the dialog open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            Else
                XtraMessageBox.Show(ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub
    Private Sub hleConnection_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hleConnection.OpenLink
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/redir/connection.TS.redir.htm")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the server field editable only while the checkbox is ticked, matching its read-only
    ''' start in Load.
    ''' </summary>
    Private Sub chkRemSQL_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemSQL.CheckStateChanged
        Try
            If chkRemSQL.Checked Then
                txtSQLServer.Properties.ReadOnly = False
                txtSQLServer.Enabled = True
            Else
                txtSQLServer.Properties.ReadOnly = True
                txtSQLServer.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "sub routines"
#End Region

End Class
End Namespace
