' Lets the user point the server at a different SQL Server instance and an existing database, then
' stores that choice under a LocalMachine registry key. The instance comes from the browse dialog
' or is typed in. One link tests an 'sa' login. The verify link fills the database lookup, which
' stays read-only until verify succeeds. Each change to the database re-runs chkEmpty_DB, which
' checks for two expected tables. OK repeats that check when needed before writing the registry.
' The shared state is the module-level connectionString together with the blnDBExists and
' blnGotoDBempyfuncion flags.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports GalbeRio
Imports TaskScheduler
Imports Microsoft.Win32
Imports System.Environment
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Controls


Public Class frmDBChange

    ''' <summary>
    ''' Set only by chkEmpty_DB, and True only when both expected tables were found in the selected
    ''' database.
    ''' </summary>
    Dim blnDBExists As Boolean
    ''' <summary>
    ''' Always written as False by btnOk_Click before it is saved to the registry.
    ''' </summary>
    Dim blnInstallDBbyUs As Boolean
    Dim sqlInstanceName As String
    Dim DBName As String
    Dim dbAdminpwd As String
    ''' <summary>
    ''' Rebuilt on each successful verify and used to list the databases of the typed instance.
    ''' </summary>
    Dim objsqlInstance As SQLINSTANCES.SQLInfoEnumerator

    ''' <summary>
    ''' Created at the start of lnkVerify_OpenLink and disposed in its outer Finally.
    ''' </summary>
    Dim connWait As DevExpress.Utils.WaitDialogForm

    ''' <summary>
    ''' Picking a new instance clears and locks the database lookup, so its database list must be
    ''' rebuilt by the verify link.
    ''' </summary>
    Private Sub hlGetInstance_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hlGetInstance.OpenLink
        Try

            ledatabase.EditValue = ""
            ledatabase.Properties.ReadOnly = True
            lblDB.Enabled = False
            Dim frm As New frmSQLInstancesOnNetwork
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A negative handle means no row is focused, and the instance box then keeps its
                ' old text. Otherwise the first column of the focused row is taken as the instance
                ' name.
                If frm.gvinstances.FocusedRowHandle >= 0 Then
                    txtInstanceName.Text = frm.gvinstances.GetRowCellValue(frm.gvinstances.FocusedRowHandle, frm.gvinstances.Columns(0).FieldName)
                End If
            End If
            frm.Dispose()
        Catch ex As Exception
            GalbeRio.ModMain.WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Only reports whether master opens with 'sa' and the typed password. It fills no lists and
    ''' sets no flags.
    ''' </summary>
    Private Sub hlSAValidate_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hlSAValidate.OpenLink
        Dim sqlConPath As SqlConnection
        Try

            ' This test opens master as 'sa' with the password typed in the 'sa' password field.
            Dim csb As New SqlConnectionStringBuilder("Data Source=" & txtInstanceName.Text & ";Initial Catalog=master;User ID=sa")
            ' Setting Password through the builder quotes it when needed, so a password containing
            ' ';' or '=' does not break the connection string.
            csb.Password = txtpwd.Text
            ' Overwrites the shared connectionString, which later checks replace again.
            connectionString = csb.ConnectionString
            sqlConPath = New SqlConnection(connectionString)

            Try 'test if you can open the connection
                sqlConPath.Open()
            Catch ex As Exception
                ' Failures are sorted by the start of the exception text: one message for network
                ' errors, one for failed logins, and a third for anything else. Each branch
                ' returns without the success message.
                If ex.Message.StartsWith("A network-related") Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("SE11"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                ElseIf ex.Message.StartsWith("Login failed") Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("SE12"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("SE13"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End Try

            If sqlConPath.State = ConnectionState.Open Then
                XtraMessageBox.Show(Message("SE14"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' sqlConPath stays Nothing when the builder or connection constructor throws, so this
            ' guard keeps Finally from failing.
            If sqlConPath IsNot Nothing Then
                sqlConPath.Close()
                sqlConPath.Dispose()
            End If
        End Try

    End Sub

    Private Sub frmDBChange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleServer
            lblExistInstance.Text = "Specifying a new database above will not move the current data to the new database specified. This option should only be used to connect to a different database that already contains Melranex Data."
            ' Cleared on load so that the first OK click cannot skip chkEmpty_DB.
            blnGotoDBempyfuncion = False
        Catch ex As Exception
            GalbeRio.ModMain.WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when no database is chosen, when the connection fails, or when the tables are
    ''' missing. A Nothing EditValue throws inside the Try, which is logged, and the function then
    ''' returns False by default.
    ''' </summary>
    Function chkEmpty_DB() As Boolean
        Try
            If ledatabase.EditValue.ToString.Trim = "" Then
                Return False
            End If
            ' Unlike the 'sa' test, this check connects with Windows authentication to the chosen
            ' database.
            connectionString = "Data Source=" & txtInstanceName.Text & ";Initial Catalog=" & ledatabase.EditValue.ToString.Trim & " ;Integrated Security=True"

            Using sqlConPath As New SqlConnection(connectionString)

            Try 'test if you can open the connection
                sqlConPath.Open()
            Catch ex As Exception
                GalbeRio.ModMain.WriteLogServer(ex.ToString)
                If GalbeRio.ModMain.show_error Then
                    MessageBox.Show(ex.ToString)
                End If
                Return False
            End Try
            ' Marks that a check actually reached the database, which btnOk_Click uses to decide
            ' whether to check again.
            blnGotoDBempyfuncion = True

            If sqlConPath.State = ConnectionState.Open Then
                ' Lists user tables ('U') named container or folderstructure, so a database
                ' holding both yields two rows.
                Dim cmd = New SqlClient.SqlCommand("SELECT * FROM dbo.sysobjects WHERE xtype = 'U' and (name='container' or name='folderstructure')")
                cmd.Connection = sqlConPath
                Dim dt As New DataSet
                Dim daSQLTable As SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
                daSQLTable.Fill(dt)

                ' Example: a database with only 'container' returns 1 row, so blnDBExists becomes
                ' False, the CR3 message appears, and the function returns False.
                If dt.Tables(0).Rows.Count <> 2 Then
                    blnDBExists = False
                    XtraMessageBox.Show(Message("CR3"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Me.blnDBExists = True
                End If
                daSQLTable.Dispose()
                cmd.Dispose()
            End If
            End Using
            Return blnDBExists
        Catch ex As Exception
            GalbeRio.ModMain.WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Fires on every value change, including a user pick. During the programmatic first selection
    ''' in lnkVerify_OpenLink, events are locked.
    ''' </summary>
    Private Sub ledatabase_EditValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ledatabase.EditValueChanged
        Try
            chkEmpty_DB()
        Catch ex As Exception
            GalbeRio.ModMain.WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Validates the inputs, confirms the database, and then saves the instance and database to the
    ''' registry.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try


            If txtInstanceName.Text.Trim = "" Then
                XtraMessageBox.Show(Message("SE9"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf txtpwd.Text.Trim = "" Then
                XtraMessageBox.Show(Message("SE7"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK)
                Exit Sub
            End If

            ' The check is repeated unless a previous call both opened the database and found both
            ' tables.
            If Not blnGotoDBempyfuncion OrElse Not blnDBExists Then
                If Not chkEmpty_DB() Then Exit Sub
            End If


            blnInstallDBbyUs = False
            sqlInstanceName = txtInstanceName.Text
            DBName = ledatabase.EditValue.ToString.Trim

            ' Guards against saving an empty database name when the check above was skipped.
            If DBName = "" Then
                XtraMessageBox.Show("first select the database", GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK)
                Exit Sub
            End If

            ' CreateSubKey opens the key or creates it under HKLM, which needs write access there.
            ' Any failure is caught below, and the dialog stays open.
            Using dvKey As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
                ' A Boolean passed to SetValue is stored as its string form, "False".
                dvKey.SetValue("InstallDBbyUs", blnInstallDBbyUs)
                dvKey.SetValue("SQLInstanceName", sqlInstanceName)
                dvKey.SetValue("DBName", DBName)
            End Using

            ' Setting DialogResult closes the modal form with OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            GalbeRio.ModMain.WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' A blank password ends the method silently, with no message.
    ''' </summary>
    Private Sub lnkVerify_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkVerify.OpenLink
        If txtpwd.Text.Trim = "" Then
            Exit Sub
        End If
        Dim sqlConPath As SqlConnection
        Try
            ' The wait dialog stays up until the outer Finally disposes it, on every return path.
            connWait = New DevExpress.Utils.WaitDialogForm("", "verfying connection...", New Size(200, 50), Me)
            connWait.Show()

            Try

                ' The test uses Windows authentication. The typed password is only passed to the
                ' enumerator below.
                connectionString = "Data Source=" & txtInstanceName.Text & ";Initial Catalog=master;Integrated Security=True"
                sqlConPath = New SqlConnection(connectionString)

                Try 'test if you can open the connection
                    sqlConPath.Open()
                Catch ex As Exception
                    ' Each failure branch clears the password box before showing its message.
                    If ex.Message.StartsWith("A network-related") Then
                        txtpwd.Text = ""
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("SE11"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    ElseIf ex.Message.StartsWith("Login failed") Then
                        txtpwd.Text = ""
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("SE12"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    Else
                        txtpwd.Text = ""
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("SE13"), GalbeRio.ModMain.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End Try

                ' Lists the databases of the instance as 'sa' with the typed password and binds
                ' the result to the lookup.
                objsqlInstance = New SQLINSTANCES.SQLInfoEnumerator
                objsqlInstance.Username = "sa"
                objsqlInstance.Password = txtpwd.Text
                objsqlInstance.SQLServer = txtInstanceName.Text
                ledatabase.Properties.DataSource = objsqlInstance.EnumerateSQLServersDatabases()
                gvleDatabase.Columns(0).Caption = "Database"
                ' Events are locked while the first row's value is pre-selected, then unlocked.
                ' The lookup and OK button are enabled only after the listing succeeds.
                ledatabase.Properties.LockEvents()

                ledatabase.EditValue = gvleDatabase.GetRowCellValue(0, gvleDatabase.Columns(0).FieldName)
                ledatabase.Properties.ReadOnly = False
                ledatabase.Properties.UnLockEvents()
                lblDB.Enabled = True
                btnOk.Enabled = True
            Catch ex As Exception
                GalbeRio.ModMain.WriteLogServer(ex.ToString)
                If GalbeRio.ModMain.show_error Then
                    MessageBox.Show(ex.ToString)
                End If
            Finally
                If sqlConPath IsNot Nothing Then
                    sqlConPath.Close()
                    sqlConPath.Dispose()
                End If
            End Try
        Catch ex As Exception
            GalbeRio.ModMain.WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            connWait.Dispose()
        End Try
    End Sub

End Class
