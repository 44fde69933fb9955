' Runs an options dialog: on load it builds a skin list, reads start-up and row-colour settings,
' focuses the default tree node and calls the tree click handler to show its page. The click
' handler switches tab pages by node caption. Most pages fill their controls only on the first
' visit, and the Tasks, CheckIn/Out, Others, Import and Alerts pages set a flag when they load. On
' OK, the password step runs first and can cancel the save. Then the general settings are saved,
' and each flagged page's options are saved, so pages that were never loaded are not saved.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan

    Partial Public Class frmOptions
        Inherits DevExpress.XtraEditors.XtraForm

        Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
            Dim dccSkin As DataColumn
            Dim dccSkinImg As DataColumn
            Try

                ' Hides the tree node at index 6, so it cannot be selected.
                trvOptions.Nodes(6).Visible = False

                LoadApplicationIcon(Me)
                Me.Text = strDVTitleClient & " - " & "Options"
                repcmbType.Items.AddRange(New String() {"Immediate", "Daily", "Weekly", "Monthly"})
                repcmbType.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                RefreshEmailAlertFlags()
                tcOptions.HeaderButtons = DevExpress.XtraTab.TabButtons.None
                ' The columns must exist before InitSkins, which fills rows by the column names
                ' SkinName and SkinImg.
                dccSkin = New DataColumn("SkinName", System.Type.GetType("System.String"))
                dccSkinImg = New DataColumn("SkinImg", System.Type.GetType("System.Object"))
                dtskin.Columns.AddRange(New System.Data.DataColumn() {dccSkin, dccSkinImg})
                InitSkins()
                CheckoutOptionDisp()
                tcOptions.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
                'Load the plugins
                PluginsSettings()
                blnload = True

                ' The run key is opened writable here only to read it.
                Using runKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True)
                    ' A missing value or an empty one both leave the box unchecked.
                    ' GeneralSettings writes an empty string when the box is cleared, so that
                    ' state reads back as unchecked.
                    cbxStartMelranex.Checked = IIf(runKey.GetValue("DVPro") = "", False, True)
                End Using
                chkPdfOpen.Checked = useDVPDFView
                chkEvenRows.Checked = alternateRow
                chkOddRows.Checked = colorOddrows
                ' The master row-colour box is checked when either the even or the odd option is
                ' on.
                If chkEvenRows.Checked = True OrElse chkOddRows.Checked = True Then chkRowColor.Checked = True
                cbxStartMelranex.Focus()
                lblIcon.Appearance.Image = imglstOption.Images(0)
                ' Focuses the node whose TreeListColumn1 value equals DefaultTab; the click call
                ' below then shows the matching page.
                trvOptions.SetFocusedNode(trvOptions.FindNodeByFieldValue("TreeListColumn1", DefaultTab))

                ' Right-aligns the Apply button with the right edge of txtRePwd and places it 6
                ' pixels below txtpwd.
                btnChangePwd.Left = txtRePwd.Left + txtRePwd.Width - btnChangePwd.Width
                btnChangePwd.Top = txtpwd.Top + txtpwd.Height + 6
                btnChangePwd.Text = "Apply"
                btnChangePwd.Enabled = False
                txtpwd.Enabled = False
                txtRePwd.Enabled = False
                txtRePwd.Visible = True
                lblReEnter.Visible = True
                txtpwd.Text = ""
                txtRePwd.Text = ""
                ' Calling the click handler syncs the visible tab page with the node focused
                ' above, because setting focus alone does not switch pages.
                trvOptions_Click(eventSender, eventArgs)
                cbxStartMelranex.Focus()
                cbxStartMelranex.Select()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MsgBox(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Picks the page from the focused node's display text, so captions must match the Case
        ''' strings exactly. Unmatched text leaves the current page as it is. Tab indexes used:
        ''' General 0, Tasks 2, Profiles 3, CheckIn/Out 4, Others 5, Import 6, Alerts 7.
        ''' </summary>
        Private Sub trvOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles trvOptions.Click
            Dim CaptionPath As String
            Dim i As Integer
            Dim itm As Object
            Dim item As Object
            Dim deviceName As Short
            Dim strEmailValue As String
            Try
                If Not trvOptions.FocusedNode.GetDisplayText(0) Is Nothing Then
                    CaptionPath = trvOptions.FocusedNode.GetDisplayText(0)
                    Select Case CaptionPath
                        Case "General"
                            lblSelectedBar.Text = "General"
                            lblIcon.Appearance.Image = imglstOption.Images(0)
                            tcOptions.SelectedTabPageIndex = 0
                            cbxStartMelranex.Focus()
                            lblIcon.BringToFront()

                        Case "Tasks"
                            lblSelectedBar.Text = "Tasks"
                            lblIcon.Appearance.Image = imglstOption.Images(1)
                            tcOptions.SelectedTabPageIndex = 2
                            ' Loads only on the first visit, guarded by blnTaskFill. blnTask tells
                            ' cmdOk_Click to call SaveTaskOptions.
                            If blnTaskFill = False Then
                                blnTask = True
                                ' Only the exact text "False" unchecks the box; any other stored
                                ' value checks it.
                                If getXml("Donotpopupreminder").Trim = "False" Then
                                    cbxPopUpReminders.Checked = False
                                Else
                                    cbxPopUpReminders.Checked = True
                                End If
                                If getXml("donotnotifytask").Trim = "False" Then
                                    cbxSysTrayNotification.Checked = False
                                Else
                                    cbxSysTrayNotification.Checked = True
                                End If
                                ' A non-numeric value makes CInt throw. The outer Catch logs it,
                                ' and blnTaskFill stays False, so the next visit tries to load
                                ' again.
                                spinMarkDone.Value = CInt(getXml("FileTaskDuration"))
                                dsetTaskMember = New DataSet
                                MemberName = New ArrayList
                                userid = New ArrayList
                                username = New ArrayList
                                arrParam = New ArrayList
                                arrValue = New ArrayList
                                arrParam.Add("ownerid")
                                arrValue.Add(strUserId)
                                ' Both procedures fill the same DataSet, under the table names
                                ' "All Users" and "Member Users", which the loops below read.
                                objDB.storeProcedureDataset("GETALLUSERS", dsetTaskMember, arrParam, arrValue, "All Users", Nothing)
                                arrParam = New ArrayList
                                arrValue = New ArrayList
                                arrParam.Add("userid")
                                arrValue.Add(strUserId)
                                objDB.storeProcedureDataset("GETTASKMEMBER", dsetTaskMember, arrParam, arrValue, "Member Users", Nothing)
                                ' userid and username are filled in the same order, so the same
                                ' index refers to the same user in both lists.
                                For i = 0 To dsetTaskMember.Tables("All Users").Rows.Count - 1
                                    userid.Add(dsetTaskMember.Tables("All Users").Rows(i)("userid"))
                                    username.Add(dsetTaskMember.Tables("All Users").Rows(i)("username"))
                                Next


                                For i = 0 To dsetTaskMember.Tables("Member Users").Rows.Count - 1
                                    MemberName.Add(dsetTaskMember.Tables("Member Users").Rows(i)("membername"))
                                Next
                                ' Users who are not already members go to lbUsers. For example,
                                ' all users A, B and C with member B gives lbUsers A and C, and
                                ' lbMembers B.
                                For Each item In username
                                    If MemberName.Contains(item) = False Then
                                        lbUsers.Items.Add(item)
                                    End If
                                Next
                                For Each itm In MemberName
                                    lbMembers.Items.Add(itm)
                                Next
                                blnTaskFill = True
                                cbxPopUpReminders.Focus()
                            End If
                        Case "Profiles"
                            lblSelectedBar.Text = "Profiles/Indexes"
                            lblIcon.Appearance.Image = imglstOption.Images(2)
                            tcOptions.SelectedTabPageIndex = 3
                            ' Profile and property data reload on every visit, because this page
                            ' has no first-visit flag.
                            Load_ProfileData()
                            Load_PropertyData()
                            ' A single application right enables or disables all six profile and
                            ' property buttons together.
                            If Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) = True Then
                                cmdAddProf.Enabled = True
                                cmdEditProf.Enabled = True
                                cmdDeleteProf.Enabled = True
                                cmdAddProp.Enabled = True
                                cmdEditProp.Enabled = True
                                cmdDelProp.Enabled = True
                            Else
                                cmdAddProf.Enabled = False
                                cmdEditProf.Enabled = False
                                cmdDeleteProf.Enabled = False
                                cmdAddProp.Enabled = False
                                cmdEditProp.Enabled = False
                                cmdDelProp.Enabled = False
                            End If

                        Case "CheckIn/Out"
                            ' Set on every visit, so OK always writes check-in/out settings once
                            ' this page has been opened.
                            blnCheckout = True
                            lblSelectedBar.Text = "Check In/Check Out"
                            lblIcon.Appearance.Image = imglstOption.Images(3)
                            tcOptions.SelectedTabPageIndex = 4
                            txtChkFld.Focus()

                        Case "Others"
                            lblSelectedBar.Text = "Others"
                            lblIcon.Appearance.Image = imglstOption.Images(4)
                            ProtectMelranex()
                            If blnOthers = False Then
                                For deviceName = 0 To (MCDBurner.DeviceCount - 1)
                                    ' Keeps the text after the first comma of each device name. A
                                    ' name without a comma gives IndexOf -1, so +1 keeps the whole
                                    ' name.
                                    cmbDevice.Properties.Items.Add(MCDBurner.DeviceName(deviceName).Substring(MCDBurner.DeviceName(deviceName).IndexOf(",") + 1))
                                Next
                                ' Val returns 0 for empty or non-numeric text, which selects the
                                ' first device.
                                cmbDevice.SelectedIndex = Val(getXml("BurningDevice"))
                                cmbCD.Text = getXml("CDWriteSpeed")
                                cmbDVD.Text = getXml("DVDWriteSpeed")
                                If getXml("VerifyData") = "True" Then
                                    cbxVerifyData.Checked = True
                                Else
                                    cbxVerifyData.Checked = False
                                End If
                                ' The stored flag is inverted: ShowCDForm "False" means direct
                                ' burn is checked.
                                If getXml("ShowCDForm") = "False" Then
                                    cbxDirectBurn.Checked = True
                                Else
                                    cbxDirectBurn.Checked = False
                                End If
                                blnOthers = True
                            End If
                            tcOptions.SelectedTabPageIndex = 5
                            cmbDevice.Focus()
                        Case "Import"
                            lblSelectedBar.Text = "Import"
                            lblIcon.Appearance.Image = imglstOption.Images(5)
                            tcOptions.SelectedTabPageIndex = 6
                            ' The index is reset and the stored DropLoc text is applied only on
                            ' the first visit.
                            If blnImport = False Then
                                blnImport = True
                                ' Index 0 is set first, then the stored DropLoc text overrides it.
                                cmbDropLoc.SelectedIndex = 0
                                ' With Option Strict Off, the stored strings convert to Boolean
                                ' implicitly; text other than a Boolean literal throws and is
                                ' logged.
                                chkDropfolder.Checked = getXml("DropFolder")
                                cmbDropLoc.Text = getXml("DropLoc")
                                chkImportDeleteSource.Checked = getXml("ImportDeleteSource")
                                chkImportKeepSysDate.Checked = getXml("ImportKeepSysDate")
                            End If
                            ' Watch-folder data reloads on every visit, outside the first-visit
                            ' block.
                            getwatchfolderdata()
                        Case "Alerts"
                            lblSelectedBar.Text = "Alerts"
                            lblIcon.Appearance.Image = imglstOption.Images(6)
                            tcOptions.SelectedTabPageIndex = 7
                            If blnAlert = False Then
                                blnAlert = True
                                ' TASKEMAILALERT holds one T/F character per alert, in the same
                                ' format cmdOk_Click writes.
                                strEmailValue = CType(objDB.cmdExecuteScalar("Select TASKEMAILALERT from usermaster where userid='" & Replace(strUserId, "'", "''") & "'", False), String)
                                ' The first character drives the task email alert and the second
                                ' drives the own-task alert. A value shorter than two characters
                                ' makes Substring throw; the Catch logs it.
                                chkTaskEmailAlert.Checked = IIf(strEmailValue.Substring(0, 1) = "T", True, False)
                                chkTaskEmailAlertOwn.Checked = IIf(strEmailValue.Substring(1, 1) = "T", True, False)
                                FillAlertGrid()
                            End If
                            ' Edit and Delete stay disabled while the alert table has no rows.
                            ' FillAlertGrid fills dsAlerts on the first visit.
                            If dsAlerts.Tables(0).Rows.Count = 0 Then
                                cmbEdit.Enabled = False
                                cmdDelete.Enabled = False
                            Else
                                cmbEdit.Enabled = True
                                cmdDelete.Enabled = True
                            End If
                            cmbEdit.Text = "&Edit"
                            cmdDelete.Text = "&Delete"
                            ' Leaves edit mode on each visit: intEditRow goes to -999, blnEdit is
                            ' cleared and the grid becomes read-only.
                            intEditRow = -999
                            blnEdit = False
                            gvAlert.OptionsBehavior.Editable = False
                    End Select
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MsgBox(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Restyles one reusable button with each installed skin and renders it to a 32x17 preview.
        ''' It then binds the rows to the theme grid, with the image column first, and preselects
        ''' the current skin name.
        ''' </summary>
        Private Sub InitSkins()
            Dim btn As SimpleButton
            Dim pict As RepositoryItemPictureEdit
            Dim item As DevExpress.Skins.SkinContainer
            Dim newrow As DataRow
            Try
                btn = New SimpleButton()
                ' Create an Image Edit cell editor. 
                pict = New RepositoryItemPictureEdit()

                For Each item In DevExpress.Skins.SkinManager.Default.Skins
                    btn.LookAndFeel.SetSkinStyle(item.SkinName)
                    newrow = dtskin.NewRow
                    newrow("SkinName") = item.SkinName
                    newrow("SkinImg") = GetSkinImage(btn, 32, 17, 2)
                    dtskin.Rows.Add(newrow)
                Next
                gdThemes.DataSource = dtskin
                gvThemes.Columns("SkinImg").ColumnEdit = pict
                gvThemes.Columns("SkinImg").VisibleIndex = 0
                gvThemes.Columns("SkinName").VisibleIndex = 1
                gvThemes.Columns("SkinImg").Width = 32
                gvThemes.Columns("SkinImg").AppearanceCell.BackColor = Color.Gainsboro
                gvThemes.Columns("SkinName").Width = 100
                popUpConThemes.EditValue = strSkinName
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MsgBox(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Draws the group panel and border over the whole bitmap, then the button inset by indent
        ''' on each side. For 32x17 with indent 2, the button rectangle is (2, 2, 28, 13). The
        ''' caller owns the returned bitmap.
        ''' </summary>
        Private Function GetSkinImage(ByVal button As SimpleButton, ByVal width As Integer, ByVal height As Integer, ByVal indent As Integer) As Bitmap
            Dim btnImg As Bitmap
            btnImg = New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(btnImg)
                Dim info As New StyleObjectInfoArgs(New GraphicsCache(g))
                info.Bounds = New Rectangle(0, 0, width, height)
                button.LookAndFeel.Painter.GroupPanel.DrawObject(info)
                button.LookAndFeel.Painter.Border.DrawObject(info)
                info.Bounds = New Rectangle(indent, indent, width - indent * 2, height - indent * 2)
                button.LookAndFeel.Painter.Button.DrawObject(info)
            End Using
            Return btnImg
        End Function

        ''' <summary>
        ''' Writes the General page to the registry, the XML settings and global flags, then applies
        ''' the chosen skin. Any error outside the inner Try blocks is rethrown to cmdOk_Click.
        ''' </summary>
        Private Sub GeneralSettings()
            Dim showDvOnOpen As Int32
            Dim sql As String
            Try
                If cbxStartMelranex.Checked = True Then
                    Using runKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True)
                        ' The run entry is the quoted executable path followed by a quoted "S"
                        ' argument. The Startdocs XML flag is written to match.
                        runKey.SetValue("DVPro", Chr(34) & Application.StartupPath.ToString & "\DVPro.exe" & Chr(34) & " " & Chr(34) & "S" & Chr(34))
                    End Using
                    editXml("Startdocs", "True", False)
                Else
                    Using runKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True)
                        ' Clearing writes an empty value rather than deleting it; frmOptions_Load
                        ' treats empty as unchecked.
                        runKey.SetValue("DVPro", "")
                    End Using
                    editXml("Startdocs", "False", False)
                End If
                Try
                    ' Office add-in keys are written only when blnAddinChange is set. Each checked
                    ' host gets LoadBehavior 3 and each unchecked host gets 2. A failure is only
                    ' logged, so later hosts in this block are skipped but the rest of the save
                    ' goes on.
                    If blnAddinChange Then
                        If chkOutlook.Checked Then
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\Outlook\Addins\ZenvaVan.Addins", True).SetValue("LoadBehavior", 3)
                        Else
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\Outlook\Addins\ZenvaVan.Addins", True).SetValue("LoadBehavior", 2)
                        End If
                        If chkPowerpoint.Checked Then
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ZenvaVan.Addins", True).SetValue("LoadBehavior", 3)
                        Else
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ZenvaVan.Addins", True).SetValue("LoadBehavior", 2)
                        End If
                        If chkExcel.Checked Then
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\excel\Addins\ZenvaVan.Addins", True).SetValue("LoadBehavior", 3)
                        Else
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\excel\Addins\ZenvaVan.Addins", True).SetValue("LoadBehavior", 2)
                        End If
                        If chkWord.Checked Then
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\Word\Addins\ZenvaVan.Addins", True).SetValue("LoadBehavior", 3)
                        Else
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\Word\Addins\ZenvaVan.Addins", True).SetValue("LoadBehavior", 2)
                        End If
                    End If
                Catch ex As Exception
                    WriteLog(ex.ToString)
                End Try
                Try
                    ' Each LocalMachine write has its own Try, so a failed write is logged without
                    ' stopping the later settings.
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("ShowOpenDV", showDvOnOpen.ToString)
                Catch ex As Exception
                    WriteLog(ex.ToString)
                End Try
                ' Updates the shared display flags that frmOptions_Load reads into the check
                ' boxes.
                alternateRow = chkEvenRows.Checked
                colorOddrows = chkOddRows.Checked
                useDVPDFView = chkPdfOpen.Checked
                Try
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Skin", strSkinName)
                Catch ex As Exception
                    WriteLog(ex.ToString)
                End Try
                ' Radio index 0 means LayoutView and 1 means GridView. Only a real change deletes
                ' this user's foldersetting rows with property TH0000.
                If rdoView.SelectedIndex = 0 And strDefView <> "LayoutView" Then
                    strDefView = "LayoutView"
                    sql = "delete from foldersetting where propertyid='TH0000' and userid='" & Replace(strUserId, "'", "''") & "'"
                    objDB.cmdExecuteNonQuery(sql, Nothing, Nothing, Nothing, Nothing)
                ElseIf rdoView.SelectedIndex = 1 And strDefView <> "GridView" Then
                    strDefView = "GridView"
                    sql = "delete from foldersetting where propertyid='TH0000' and userid='" & Replace(strUserId, "'", "''") & "'"
                    objDB.cmdExecuteNonQuery(sql, Nothing, Nothing, Nothing, Nothing)
                End If
                ' Applies strSkinName to the main form's look-and-feel after the registry write.
                SkinSettings(strSkinName, objMain.DefaultLookAndFeel_Skins)
            Catch ex As Exception
                WriteLog(ex.ToString)
                ' Rethrowing lets cmdOk_Click stop before the later saves, leaving DialogResult
                ' unset.
                Throw
            End Try
        End Sub

        Private Sub trvOptions_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles trvOptions.KeyUp
            Try
                ' Arrow keys move the focused node without a click, so the click handler is run
                ' again to show the matching page.
                If eventArgs.KeyCode = Keys.Up Or eventArgs.KeyCode = Keys.Down Then
                    trvOptions_Click(eventSender, eventArgs)
                    trvOptions.Focus()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MsgBox(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' The steps run in order, and a failure at any step leaves the dialog open. The password
        ''' step runs first, and blnCancelPwd aborts the whole save. GeneralSettings always runs.
        ''' After that, only pages whose load flag was set are saved.
        ''' </summary>
        Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
            Dim value As String
            Try

                btnChangePwd_Click(Nothing, Nothing)
                If blnCancelPwd Then Exit Sub
                GeneralSettings()
                If blnCheckout Then UpdateCheckoutCheckin()
                If blnTask Then SaveTaskOptions()
                If blnOthers Then
                    ' A False result stops the save here, so Import and Alerts options are not
                    ' written and the dialog stays open.
                    If SaveOthersOptions() = False Then
                        Exit Sub
                    End If
                End If
                If blnImport Then SaveImportOptions()
                If blnAlert Then
                    ' Builds one character per box; for example, both checked gives "TT" and only
                    ' the first gives "TF".
                    value = IIf(chkTaskEmailAlert.Checked, "T", "F") & IIf(chkTaskEmailAlertOwn.Checked, "T", "F")
                    objDB.cmdExecuteNonQuery("Update usermaster set TASKEMAILALERT='" & value & "' where userid='" & Replace(strUserId, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                End If
                ' Reached only after every save step succeeds; exceptions are logged and the
                ' dialog is not closed.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MsgBox(ex.ToString)
            End Try
        End Sub


    End Class

End Namespace
