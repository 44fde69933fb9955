Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports GalbeRio

Namespace ZenvaVan
Public Class frmLogin
    ''' <summary>
    ''' Set from the constructor's visible argument; when True, Load hides the form and publishes
    ''' its window handle in the registry instead of showing the login fields.
    ''' </summary>
    Public blnDontShow As Boolean

    Public intVisible As Int16 = 0

    ''' <summary>
    ''' Windows sends 0x11 (WM_QUERYENDSESSION) when the session is ending; WndProc compares
    ''' incoming messages against this value.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = &H11

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' The argument is stored before InitializeComponent, so blnDontShow is already set when the
    ''' Load handler runs.
    ''' </summary>
    Sub New(ByVal visible As Boolean)

        ' This call is required by the Windows Form Designer.
        blnDontShow = visible
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Runs the whole login sequence, stopping at the first failed check. On success it fills the
    ''' shared session globals (strUserName, strUserId, strUserEmail, blnIsAdmin, NFR,
    ''' strConnectMode, dtGroup), marks the user as logged in, and closes the form with DialogResult
    ''' OK.
    ''' </summary>
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        Try
            Dim dtControl As DataTable
            ' validation returns True when a field is missing, so True here means stop.
            If validation() = True Then
                Exit Sub
            End If
            If VerifyServer() = False Then
                Return
            End If

            strUserName = txtUserName.Text.Trim
            ' The typed password is run through Encrypt with fixed parameters, and the result is
            ' compared later with the stored PASSWARD column. Stored values must therefore have
            ' been produced with the same parameters.
            Dim strpwd As String = Encrypt(Trim(txtPasswd.Text), "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
            ' Any connection left from an earlier attempt is disposed, so each click builds a new
            ' one. The connection string uses the global strDBServerName and dbName, not the
            ' server text box.
            If Not objDB Is Nothing Then
                objDB.Dispose()
                objDB = Nothing
            End If
            connectionString = "Data Source=" & strDBServerName & ";Initial Catalog=" & dbName & ";connect timeout=0;Integrated Security=True"
            objDB = New clsSQLDBOperation(connectionString)

            ' The user name is upper-cased on both sides, so the lookup ignores case. Doubling
            ' single quotes keeps a name such as O'Neil inside the SQL literal. Only rows with
            ' delFlag '1' are found.
            dtControl = objDB.cmdDataTable("select USERID,USERNAME,AUTHENTICATION,computername,DELFLAG,ACTIVE,lOGIN,PASSWARD, EMAIL from usermaster where upper(username)='" & Replace(strUserName.ToUpper, "'", "''") & "' and  delFlag='1'")
            ' An unknown user gets the same A4 message as a wrong password below.
            If dtControl.Rows.Count < 1 Then
                XtraMessageBox.Show(Message("A4"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            If dtControl.Rows(0)("ACTIVE") = False Then
                XtraMessageBox.Show(Message("A272"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            If strUserName.ToUpper = dtControl.Rows(0)("USERNAME").ToString.ToUpper Then
                ' If the login flag is already set and the stored computer name differs from this
                ' machine, the user is refused. A flagged login from the same computer is allowed
                ' through.
                If dtControl.Rows(0)("login") = True Then
                    If dtControl.Rows(0)("computername") <> strComputerName Then
                        XtraMessageBox.Show(Message("A118"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Sub
                    End If
                End If
            End If
            WaitCursor()
            Dim enPwd As String = dtControl.Rows(0)("PASSWARD").ToString
            ' StrComp returns 0 only when both encrypted strings match. On a mismatch the password
            ' box is cleared and the cursor restored before leaving.
            If StrComp(strpwd, enPwd) <> 0 Then
                XtraMessageBox.Show(Message("A4"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                txtPasswd.Text = ""
                DefaultCursorSB()
                Exit Sub
            End If
            strUserId = dtControl.Rows(0)("USERID")
            ' A NULL email is stored as an empty string, so later code never sees DBNull.
            If dtControl.Rows(0)("EMAIL") Is DBNull.Value Then
                strUserEmail = ""
            Else
                strUserEmail = dtControl.Rows(0)("EMAIL")
            End If
            ' Records the login flag, this machine's name, its IP address and the server time.
            ' This is the state that the check at the login flag reads on the next attempt.
            objDB.cmdExecuteNonQuery("update UserMaster set Login='1', ComputerName='" & strComputerName & "',IPAddress = '" & strIpAdd & "', LogInTime = GETDATE() where USERID='" & strUserId & "'", Nothing, Nothing, Nothing, Nothing)
            ' Any result other than "-1" from the scalar query counts as membership in group
            ' GR0001. blnIsAdmin is only ever set to True here, never reset.
            If CStr(objDB.cmdExecuteScalar("select userid from usergroup where userid='" & strUserId & "' and groupid='GR0001'", False)) <> "-1" Then
                blnIsAdmin = True
            End If
            NFR = CBool(objDB.cmdExecuteScalar("select tagval from serversettings where tagname='NFR'", False))
            strConnectMode = VaultMode.Server
            dtGroup = objDB.cmdDataTable("select groupid from usergroup where userid='" & strUserId & "'")
            DefaultCursorSB()
            DialogResult = Windows.Forms.DialogResult.OK

            ' This must be set before Close. btnCancel_Click also handles FormClosed, and with
            ' blnEnd still False it would terminate the application.
            blnEnd = True
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            DefaultCursorSB()
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles both the Cancel button and the form's FormClosed event. Unless a login has succeeded
    ''' (blnEnd True), it writes LIn = "2" to the application's HKLM key, disposes the database
    ''' object, and ends the process with End.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, Me.FormClosed
        Dim regkey As RegistryKey
        Try
            If blnEnd = False Then
                regkey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                regkey.SetValue("LIn", "2")
                If objDB IsNot Nothing Then
                    objDB.Dispose()
                End If
                End
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when input is missing, after showing A2 for an empty user name or A3 for an
    ''' empty password. The user name is checked first, so at most one message appears.
    ''' </summary>
    Private Function validation() As Boolean
        Try
            If txtUserName.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A2"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return True
            End If
            If txtPasswd.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A3"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return True
            End If
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Fills the server box from the registry value Server and keeps the original text in Tag. It
    ''' starts the form in collapsed height and builds the skin table.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim regkey As RegistryKey
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - Login"
            regkey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False)
            Me.txtDocsServer.Text = regkey.GetValue("Server")
            regkey.Close()
            Me.txtDocsServer.Tag = Me.txtDocsServer.Text
            If blnDontShow = True Then
                ' Reading Me.Handle creates the window handle if needed. The handle is saved as
                ' DVHandle so it can be found while the form is hidden.
                Me.Visible = False
                regkey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                regkey.SetValue("DVHandle", Me.Handle)
                regkey.Close()
            End If
            ' Starts collapsed: the server panel's height plus 15 pixels is removed.
            ' cmdOption_Click adds back the same amount when ImageIndex is 0.
            Me.Height = Me.Height - pnlServerName.Height - 15
            Dim dcSkinName As New DataColumn("SkinName", Type.GetType("System.String"))

            Dim dcSkinImg As New DataColumn("SkinImg", Type.GetType("System.Object"))
            dtskin.Columns.AddRange(New DataColumn() {dcSkinName, dcSkinImg})
            InitSkins()
            Me.txtUserName.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' On session end it sets the global blnExit and disposes the form. The message is still passed
    ''' to MyBase.WndProc afterwards, so Windows receives its normal handling.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                Case WM_QUERYENDSESSION
                    blnExit = True

                    Me.Dispose()
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' True only after a successful login. btnCancel_Click reads it to decide between closing
    ''' normally and ending the process.
    ''' </summary>
    Dim blnEnd As Boolean
    ''' <summary>
    ''' ImageIndex records the state: 0 is collapsed, 1 is expanded. With a 60-pixel panel, a
    ''' 300-pixel form goes to 375 when expanded and back to 300 when collapsed, matching the
    ''' reduction applied in Load.
    ''' </summary>
    Private Sub cmdOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOption.Click
        Try
            If Me.cmdOption.ImageIndex = 0 Then
                Me.cmdOption.ImageIndex = 1
                Me.Height = Me.Height + pnlServerName.Height + 15

            ElseIf Me.cmdOption.ImageIndex = 1 Then
                Me.cmdOption.ImageIndex = 0
                Me.Height = Me.Height - pnlServerName.Height - 15
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Its columns are added in Load, and InitSkins fills one row per registered skin to feed the
    ''' theme grid.
    ''' </summary>
    Dim dtskin As New DataTable
    Private Sub InitSkins()
        Try
            Dim button As SimpleButton = New SimpleButton
            Dim edit As RepositoryItemPictureEdit = New RepositoryItemPictureEdit

            Dim row As DataRow
            ' One off-screen button is reused. Its skin is switched before each preview is
            ' rendered, so every bitmap shows that row's skin.
            For Each skin As DevExpress.Skins.SkinContainer In DevExpress.Skins.SkinManager.Default.Skins
                button.LookAndFeel.SetSkinStyle(skin.SkinName)

                row = dtskin.NewRow
                row("SkinName") = skin.SkinName

                row("SkinImg") = GetSkinImage(button, 32, 17, 2)
                dtskin.Rows.Add(row)
            Next

            Me.gdThemes.DataSource = dtskin

            ' The image column is given a picture editor so the bitmap previews display as
            ' pictures in the grid.
            Me.gvThemes.Columns("SkinImg").ColumnEdit = edit
            Me.gvThemes.Columns("SkinImg").VisibleIndex = 0
            Me.gvThemes.Columns("SkinName").VisibleIndex = 1

            Me.gvThemes.Columns("SkinImg").Width = 32
            Me.gvThemes.Columns("SkinImg").AppearanceCell.BackColor = Color.Gainsboro
            Me.gvThemes.Columns("SkinName").Width = 100
            Me.popUpConThemes.EditValue = strSkinName
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Draws a group panel and border over the full bitmap, then a button inset by indent on every
    ''' side. With 32x17 and indent 2, the button fills Rectangle(2, 2, 28, 13).
    ''' </summary>
    Private Function GetSkinImage(ByVal button As SimpleButton, ByVal width As Integer, ByVal height As Integer, ByVal indent As Integer) As Bitmap
        Dim bmp As Bitmap = New Bitmap(width, height)
        Using gr As Graphics = Graphics.FromImage(bmp)
            Dim cache As DevExpress.Utils.Drawing.GraphicsCache = New DevExpress.Utils.Drawing.GraphicsCache(gr)
            Dim args As DevExpress.Utils.Drawing.StyleObjectInfoArgs = New DevExpress.Utils.Drawing.StyleObjectInfoArgs(cache)
            args.Bounds = New Rectangle(0, 0, width, height)


            button.LookAndFeel.Painter.GroupPanel.DrawObject(args)
            button.LookAndFeel.Painter.Border.DrawObject(args)

            args.Bounds = New Rectangle(indent, indent, width - indent * 2, height - indent * 2)

            button.LookAndFeel.Painter.Button.DrawObject(args)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Enter applies the focused row's skin both to this form and to the global default
    ''' look-and-feel, and stores it in strSkinName.
    ''' </summary>
    Private Sub gvThemes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvThemes.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Dim view As Views.Grid.GridView = sender

                strSkinName = view.GetRowCellValue(view.FocusedRowHandle, "SkinName")
                Me.LookAndFeel.SkinName = strSkinName
                DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(strSkinName)
                view.ClearSelection()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A click applies the skin only when it lands on a row. Selection is cleared in either case.
    ''' </summary>
    Private Sub gvThemes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvThemes.MouseDown
        Try
            Dim view As Views.Grid.GridView = sender
            Dim hitInfo As Views.Grid.ViewInfo.GridHitInfo = view.CalcHitInfo(e.Location)

            If hitInfo.InRow Then
                strSkinName = view.GetRowCellValue(hitInfo.RowHandle, "SkinName")

                Me.LookAndFeel.SkinName = strSkinName
                DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(strSkinName)
            End If

            view.ClearSelection()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' EditValue passes through an empty string before taking the skin name, so the final
    ''' assignment is a change even when the name is unchanged. The choice is then saved as Skin
    ''' under the HKLM key.
    ''' </summary>
    Private Sub popUpConThemes_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles popUpConThemes.Closed
        Try
            Dim regkey As RegistryKey
            Dim edit As PopupContainerEdit = sender
            edit.EditValue = ""
            edit.EditValue = strSkinName
            edit.ToolTip = strSkinName
            regkey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
            regkey.SetValue("Skin", strSkinName)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' CheckConnection receives the trimmed server text. A failure or an exception both return
    ''' False, which stops btnConnect_Click before any database work.
    ''' </summary>
    Private Function VerifyServer() As Boolean
        Try
            If CheckConnection(Me.txtDocsServer.Text.Trim) = False Then
                XtraMessageBox.Show(Me, Message("A285"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Return False
        End Try
    End Function

End Class
End Namespace
