' Builds an email dialog that lists a set of file paths as attachment rows in a grid and sends
' them with a typed message through GalbeRio.clsSendEmail, using the shared SMTP settings. The
' constructor keeps the caller's path list, Load copies it into the DataTable dt, and FillFiles
' binds dt to the grid. From then on dt is the working attachment set: ShowOpenVault exports
' picked vault items to a temp folder and appends rows, and the Delete key removes rows.
' SetFormHeight resizes the form after each change. On send, the caller's list is cleared and
' refilled from dt, so the caller sees the final set.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing
Imports System.IO.Directory
Imports System.Collections
Imports OpenVault
Imports GalbeRio

Namespace ZenvaVan
Public Class frmQuickEmail

    ''' <summary>
    ''' Holds a reference to the caller's list, not a copy, so clearing and refilling it in
    ''' cmdSend_Click changes the caller's list too.
    ''' </summary>
    Dim arrFileList As ArrayList
    ''' <summary>
    ''' Declared WithEvents so that objOpenvault_NewCabinetFolder stays hooked up when ShowOpenVault
    ''' assigns a new instance.
    ''' </summary>
    Dim WithEvents objOpenvault As New frmOpenvault
    ''' <summary>
    ''' Rows have Icon, FileName and FilePath columns; the grid is bound to this table, and only
    ''' FilePath is read when sending.
    ''' </summary>
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim UserFullname As String

    Sub New(ByVal arrFileList As ArrayList)
        InitializeComponent()
        Me.arrFileList = arrFileList
    End Sub

    ''' <summary>
    ''' Each handler in this form catches its own exceptions, writes them to the log, and shows them
    ''' only when show_error is set.
    ''' </summary>
    Private Sub frmQuickEmail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LoadApplicationIcon(Me)

            lblFrom.Tag = strUserEmail
            ' Doubling single quotes keeps a user id containing an apostrophe inside the SQL
            ' string literal.
            UserFullname = objDB.cmdExecuteScalar("Select fullname from usermaster where userid='" & Replace(strUserId, "'", "''") & "'", False)
            ' When the lookup returns "-1", the label falls back to the bare address.
            If UserFullname <> "-1" Then
                lblFrom.Text = UserFullname & " <" & strUserEmail & ">"
            Else
                lblFrom.Text = strUserEmail
            End If


            GridView1.Appearance.Empty.BackColor = Me.BackColor
            GridView1.Appearance.Row.BackColor = Me.BackColor

            dt.Columns.Add("Icon", System.Type.GetType("System.Object"))
            dt.Columns.Add("FileName", System.Type.GetType("System.String"))
            dt.Columns.Add("FilePath", System.Type.GetType("System.String"))

            For f As Int16 = 0 To arrFileList.Count - 1
                dr = dt.NewRow
                ' The icon index comes from the file extension; the third argument is True only
                ' for a ".lnk" extension.
                dr("Icon") = GetIconIDX(Path.GetExtension(arrFileList.Item(f).ToString), 0, IIf(Path.GetExtension(arrFileList.Item(f).ToString) = ".lnk", True, False))
                ' Keeps the text after the last backslash, so "C:\a\b.pdf" gives "b.pdf"; a path
                ' with no backslash gives LastIndexOf -1 plus 1, which is 0, so the whole string
                ' is kept.
                dr("FileName") = arrFileList.Item(f).ToString.Substring(arrFileList.Item(f).ToString.LastIndexOf("\") + 1)
                dr("FilePath") = arrFileList.Item(f).ToString
                dt.Rows.Add(dr)
            Next

            Call FillFiles()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds dt and regenerates the grid columns, so it is called again after rows are added to
    ''' reapply the column settings.
    ''' </summary>
    Private Sub FillFiles()
        Try
            iconCombo.SmallImages = objMain.imglstMain

            GridControl1.DataSource = dt
            GridView1.PopulateColumns()
            GridView1.Columns("Icon").Width = 20
            GridView1.Columns("FileName").Width = GridControl1.Width - 20

            ' The image combo editor is attached to the Icon column, and editing and focus are
            ' then turned off, so the column only displays the icon.
            GridView1.Columns("Icon").OptionsColumn.AllowEdit = True
            GridView1.Columns("Icon").ColumnEdit = iconCombo
            GridView1.Columns("Icon").OptionsColumn.AllowEdit = False
            GridView1.Columns("Icon").OptionsColumn.AllowFocus = False
            GridView1.Columns("Icon").VisibleIndex = 0
            GridView1.Columns("Icon").OptionsColumn.ShowCaption = False

            GridView1.Columns("FileName").OptionsColumn.AllowEdit = False
            ' A VisibleIndex of -1 hides FilePath while keeping it in the bound table.
            GridView1.Columns("FilePath").VisibleIndex = -1

            SetFormHeight()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The base height is 400 while the CC panel is shown and 380 otherwise; the grid grows 22 per
    ''' row, up to 3 rows. With CC hidden and 2 rows, the grid is 44 and the form 402; with 5 rows,
    ''' the grid is 66 and the form 424. With 0 rows the grid height is left unchanged.
    ''' </summary>
    Private Sub SetFormHeight()
        Try
            Dim iHeight As Single
            Dim Regdel As Single = 22

            ' Reads the link caption as the CC state, so it must match the strings set in
            ' lnkCC_OpenLink.
            If lnkCC.Text = "Hide CC" Then
                Me.Height = 400
                iHeight = 400
            Else
                Me.Height = 380
                iHeight = 380
            End If

            If dt.Rows.Count = 1 Then
                GridControl1.Height = Regdel
                Me.Height = iHeight
            ElseIf dt.Rows.Count = 2 Then
                GridControl1.Height = Regdel * 2
                Me.Height = iHeight + Regdel
            ElseIf dt.Rows.Count >= 3 Then
                GridControl1.Height = Regdel * 3
                Me.Height = iHeight + Regdel + Regdel
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Try
            Dim strfrom, retstring As String

            Try

                ' The checks run in the order To, Subject, Body, and the send stops at the first
                ' empty field; only Subject and Body take focus.
                If txtTo.Text.Trim = "" Then
                    XtraMessageBox.Show(Me, Message("A234"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If txtSubject.Text.Trim = "" Then
                    txtSubject.Focus()
                    XtraMessageBox.Show(Me, Message("A232"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If txtBody.Text.Trim = "" Then
                    txtBody.Focus()
                    XtraMessageBox.Show(Me, Message("A233"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' The user's address is passed as the second argument only when chkSendMe is
                ' checked; otherwise an empty string is passed.
                strfrom = ""
                If chkSendMe.Checked = True Then
                    strfrom = strUserEmail
                End If

                ' Rebuilds the list from dt so that rows deleted from the grid or added from the
                ' vault are the ones attached.
                arrFileList.Clear()
                For f As Int16 = 0 To dt.Rows.Count - 1
                    arrFileList.Add(dt.Rows(f).Item("FilePath").ToString)
                Next

                WaitDialogFrm("Sending email...")

                ' The body is sent as HTML; the user's address and full name go along with the
                ' SMTP host, port, credentials and SSL flag.
                retstring = GalbeRio.clsSendEmail.SendEmail(txtTo.Text, strfrom, txtCC.Text.Trim, strUserEmail, txtSubject.Text, txtBody.HtmlText, arrFileList, GalbeRio.SMTPSettings.SMTPHost, GalbeRio.SMTPSettings.PortNo, _
                                                            GalbeRio.SMTPSettings.UserName, GalbeRio.SMTPSettings.Pwd, GalbeRio.SMTPSettings.EnabledSSL, UserFullname)

                WaitDialogFormClose(False)

                ' An empty return string means success; any other text is appended to the failure
                ' message, and DialogResult stays unset so the user can edit and retry.
                If retstring = "" Then
                    XtraMessageBox.Show(Me, Message("A273"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    XtraMessageBox.Show(Me, Message("A274") & vbCrLf & retstring, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        Finally
        End Try
    End Sub

    Private Sub HyperLinkEdit1_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HyperLinkEdit1.OpenLink
        Try
            ShowOpenVault()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub ShowOpenVault()
        Try
            ' Opens the vault picker; the chosen items come back in arrIDPath and arrNamePath,
            ' which are read as parallel lists paired by index.
            objOpenvault = New frmOpenvault(strUserId, "TASK", "", False, "*.msg", "DV", False, False)
            Application.DoEvents()
            Dim care(0) As String
            Dim TempFolderPath, TempFilePath As String
            ' Every exported attachment lands in this one folder under the system temp path.
            TempFolderPath = Path.GetTempPath & "Melranex\Email_Attach"
            If objOpenvault.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' This first pass checks every chosen name before anything is exported, and if any
                ' name already exists in the temp folder it cancels the whole import.
                For f As Int16 = 0 To objOpenvault.arrIDPath.Count - 1
                    If File.Exists(TempFolderPath & "\" & Path.GetFileName(objOpenvault.arrNamePath.Item(f).ToString)) Then
                        XtraMessageBox.Show(Me, Path.GetFileName(objOpenvault.arrNamePath.Item(f).ToString) & " " & Message("A275"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        objOpenvault.Dispose()
                        Exit Sub
                    End If
                Next

                For f As Int16 = 0 To objOpenvault.arrIDPath.Count - 1
                    ' Shortcut items are skipped and never exported.
                    If objOpenvault.arrNamePath.Item(f).ToString.ToLower.EndsWith(".lnk") Then
                        Continue For
                    End If
                    ' The one-element array is reused to export one item at a time into the temp
                    ' folder.
                    care(0) = objOpenvault.arrIDPath.Item(f).ToString
                    TempFilePath = TempFolderPath & "\" & Path.GetFileName(objOpenvault.arrNamePath.Item(f).ToString)

                    clsFile.Export(care, TempFolderPath, True)
                    dr = dt.NewRow
                    dr("Icon") = GetIconIDX(Path.GetExtension(TempFilePath), 0, IIf(Path.GetExtension(TempFilePath) = ".lnk", True, False))
                    dr("FileName") = TempFilePath.Substring(TempFilePath.LastIndexOf("\") + 1)
                    ' The row points at the exported temp copy rather than at the vault item.
                    dr("FilePath") = TempFilePath
                    dt.Rows.Add(dr)
                Next
                ' Rebinding resizes the form for the new rows.
                FillFiles()
            End If
            objOpenvault.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmQuickEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Delete removes only the focused row, and only while the grid holds focus, so
            ' pressing Delete in the text boxes does not touch attachments.
            If e.KeyCode = Keys.Delete Then
                If GridControl1.ContainsFocus AndAlso GridView1.SelectedRowsCount > 0 Then
                    ' Deleting from the bound view removes the row from dt, so the file is left
                    ' out when sending.
                    GridView1.DeleteRow(GridView1.FocusedRowHandle)
                    SetFormHeight()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lnkCC_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkCC.OpenLink
        Try
            ' The link caption doubles as the toggle state that SetFormHeight reads.
            If lnkCC.Text = "Show CC" Then
                lnkCC.Text = "Hide CC"
                pnlCC.Visible = True
            Else
                lnkCC.Text = "Show CC"
                pnlCC.Visible = False
            End If

            SetFormHeight()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtBody_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBody.KeyDown
        Try
            ' Sends Tab from the body editor straight to the Send button.
            If e.KeyCode = Windows.Forms.Keys.Tab Then
                cmdSend.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub objOpenvault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles objOpenvault.NewCabinetFolder
        Try
            ' Passes the vault's new folder request on to the shared NewCabinetFolder routine with
            ' True as the third argument.
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
