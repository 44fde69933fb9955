' Loads and applies several option-page settings: which Office add-ins are registered to load,
' row-colouring checkbox rules, an administrator password with idle-lock options, and a full
' settings reset. PluginsSettings and ProtectMelranex read registry values into the checkboxes and
' password fields. The CheckedChanged and Click handlers keep the controls' enabled, visible and
' checked states consistent with each other. The caption on btnChangePwd doubles as a state flag,
' "Apply" or "Change", that decides what its click does. FormLoadAddins is shared between
' PluginsSettings and chkIntegrateMSOffice_CheckStateChanged, so loading can set the master box
' without its handler rewriting the four add-in boxes.
Imports GalbeRio.ModMain
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports System.Configuration
Imports PdfVBNet
Imports System.Management
Imports System.DirectoryServices
Namespace ZenvaVan
Partial Public Class frmOptions : Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each Office add-in box is checked only if its ZenvaVan.Addins key exists under that
    ''' application's Addins key with LoadBehavior equal to 3. A missing key makes OpenSubKey return
    ''' Nothing, the GetValue call throws, and the inner Catch leaves the box unchecked.
    ''' </summary>
    Public Sub PluginsSettings()
        Try
            ' If the application key under CurrentUser is absent, this throws to the outer Catch
            ' and nothing below runs. When OPlugins is anything other than "3", the
            ' per-application checks are skipped.
            If Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("OPlugins") = "3" Then

                OfficeVersion = CStr(Registry.ClassesRoot.OpenSubKey("Word.application\CurVer").GetValue(""))
                ' CurVer holds a versioned ProgID. For example, "Word.Application.14" passes and
                ' "Word.Application.15" does not; in the failing case the four boxes keep whatever
                ' state they already had.
                If OfficeVersion.EndsWith("12") OrElse OfficeVersion.EndsWith("14") Then

                    Try
                        If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\word\Addins\ZenvaVan.Addins").GetValue("LoadBehavior") = 3 Then
                            chkWord.Checked = True
                        Else
                            chkWord.Checked = False
                        End If
                    Catch ex As Exception
                        chkWord.Checked = False
                    End Try


                    Try
                        If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\Excel\Addins\ZenvaVan.Addins").GetValue("LoadBehavior") = 3 Then
                            chkExcel.Checked = True
                        Else
                            chkExcel.Checked = False
                        End If
                    Catch ex As Exception
                        chkExcel.Checked = False
                    End Try

                    Try
                        If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ZenvaVan.Addins").GetValue("LoadBehavior") = 3 Then
                            chkPowerpoint.Checked = True

                        Else
                            chkPowerpoint.Checked = False
                        End If
                    Catch ex As Exception
                        chkPowerpoint.Checked = False
                    End Try

                    Try
                        If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\Outlook\Addins\ZenvaVan.Addins").GetValue("LoadBehavior") = 3 Then
                            chkOutlook.Checked = True

                        Else
                            chkOutlook.Checked = False
                        End If
                    Catch ex As Exception
                        chkOutlook.Checked = False
                    End Try
                End If
            Else
                chkIntegrateMSOffice.Checked = False
            End If


            ' The master box follows the four add-in boxes: any one of them checked turns the
            ' master on and enables all four.
            If chkWord.Checked = True OrElse chkExcel.Checked = True OrElse chkPowerpoint.Checked = True OrElse chkOutlook.Checked = True Then
                ' Raised before setting the master box, so chkIntegrateMSOffice_CheckStateChanged
                ' exits early instead of forcing all four boxes to checked.
                FormLoadAddins = True
                chkIntegrateMSOffice.Checked = True
                chkWord.Enabled = True
                chkExcel.Enabled = True
                chkPowerpoint.Enabled = True
                chkOutlook.Enabled = True

            Else
                ' FormLoadAddins is still False here. If this changes the state, the handler runs
                ' and clears and disables the four boxes, which are already unchecked on this
                ' path.
                chkIntegrateMSOffice.Checked = False
            End If
            ' Reset so that later user clicks on the master box are handled normally.
            FormLoadAddins = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Serves both row checkboxes. Once blnload is True, clearing both even and odd rows also
    ''' clears chkRowColor, so it is not left on with neither row set selected.
    ''' </summary>
    Private Sub chkEvenRows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEvenRows.CheckedChanged, chkOddRows.CheckedChanged
        Try
            If blnload = True Then
                If chkEvenRows.Checked = False AndAlso chkOddRows.Checked = False Then
                    chkRowColor.Checked = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both branches park btnChangePwd beside txtRePwd with the caption "Apply", so a newly enabled
    ''' password needs both entries before it is saved. Turning the option off also empties both
    ''' fields.
    ''' </summary>
    Private Sub chkUsePwd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUsePwd.CheckedChanged
        Try
            chkSysIdle.Enabled = chkUsePwd.Checked
            If chkUsePwd.Checked = True Then
                btnChangePwd.Left = txtRePwd.Left + txtRePwd.Width + 10
                btnChangePwd.Top = txtpwd.Top - 1
                btnChangePwd.Text = "Apply"
                txtRePwd.Visible = True
                lblReEnter.Visible = True
                txtpwd.Enabled = True
                txtRePwd.Enabled = True
                btnChangePwd.Enabled = True
            Else
                btnChangePwd.Left = txtRePwd.Left + txtRePwd.Width + 10
                btnChangePwd.Top = txtpwd.Top - 1
                btnChangePwd.Text = "Apply"
                btnChangePwd.Enabled = False
                txtpwd.Enabled = False
                txtRePwd.Enabled = False
                txtRePwd.Visible = True
                lblReEnter.Visible = True
                txtpwd.Text = ""
                txtRePwd.Text = ""
                ' Unchecking this also disables spnIdleTime through chkSysIdle_CheckedChanged; the
                ' assignment after the If re-syncs it when no change event fired.
                chkSysIdle.Checked = False
            End If
            spnIdleTime.Enabled = chkSysIdle.Checked
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Zval under LocalMachine decides whether a password is in force, while the idle options come
    ''' from getXml.
    ''' </summary>
    Private Sub ProtectMelranex()
        Try
            ' btnChangePwd_Click writes Zval as the strings "TRUE" or "FALSE", and Visual Basic's
            ' implicit conversion turns them into this Boolean.
            Dim istick As Boolean = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("Zval")
            chkSysIdle.Checked = Convert.ToBoolean(getXml("SysIdle"))
            spnIdleTime.Value = getXml("Idleinterval")

            ' If this changes the box, chkUsePwd_CheckedChanged runs first; when it unchecks, it
            ' clears the chkSysIdle value loaded just above. The branches below then replace the
            ' layout the handler set.
            chkUsePwd.Checked = istick
            If istick = True Then
                btnChangePwd.Left = txtpwd.Left + txtpwd.Width + 10
                btnChangePwd.Top = txtpwd.Top - 1
                btnChangePwd.Text = "Change"

                ' The adminpwd value is passed to Decrypt with the same argument list that
                ' btnChangePwd_Click gives Encrypt when saving it.
                txtpwd.Text = Decrypt(CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("adminpwd")), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                txtRePwd.Text = txtpwd.Text
                ' With a saved password the form shows a single disabled field with a "Change"
                ' button beside it; clicking Change reopens both fields.
                txtRePwd.Visible = False
                lblReEnter.Visible = False
                txtpwd.Enabled = False
                txtRePwd.Enabled = False
                btnChangePwd.Enabled = True
                chkSysIdle.Enabled = True
            Else
                btnChangePwd.Left = txtRePwd.Left + txtRePwd.Width + 10
                btnChangePwd.Top = txtpwd.Top - 1
                btnChangePwd.Text = "Apply"
                btnChangePwd.Enabled = False
                txtpwd.Enabled = False
                txtRePwd.Enabled = False
                txtRePwd.Visible = True
                lblReEnter.Visible = True
                txtpwd.Text = ""
                txtRePwd.Text = ""
                chkSysIdle.Enabled = False
            End If
            spnIdleTime.Enabled = chkSysIdle.Checked
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The button's caption selects the action: "Apply" validates and stores the password, and
    ''' "Change" reopens the fields for new input. blnCancelPwd is cleared at the start and left
    ''' True whenever validation stops the save.
    ''' </summary>
    Private Sub btnChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePwd.Click
        Try
            If btnChangePwd.Text = "Apply" Then
                blnCancelPwd = False
                If chkUsePwd.Checked = True Then
                    ' Empty or whitespace-only input is rejected. The form switches to tab page 5
                    ' and focuses the "Others" tree node so the password field is on screen before
                    ' it takes focus.
                    If txtpwd.Text.Trim = "" Then
                        XtraMessageBox.Show(Me, Message("A3"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tcOptions.SelectedTabPageIndex = 5
                        trvOptions.SetFocusedNode(trvOptions.FindNodeByFieldValue("TreeListColumn1", "Others"))
                        txtpwd.Focus()
                        blnCancelPwd = True
                        Exit Sub
                    Else
                        ' Both entries are compared after trimming, and the trimmed text is what
                        ' gets stored, so "abc " and "abc" match and save as "abc".
                        If txtpwd.Text.Trim <> txtRePwd.Text.Trim Then
                            XtraMessageBox.Show(Message("A55"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            tcOptions.SelectedTabPageIndex = 5
                            trvOptions.SetFocusedNode(trvOptions.FindNodeByFieldValue("TreeListColumn1", "Others"))
                            txtpwd.Focus()
                            blnCancelPwd = True
                            Exit Sub
                        End If
                    End If
                Else
                    ' With the option off, only Zval is set to "FALSE". The stored adminpwd is
                    ' left in place, and the method returns before syncing spnIdleTime.
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Zval", "FALSE")
                    Exit Sub
                End If
                Dim epwd As String = Encrypt(Trim(txtpwd.Text), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                ' Zval and the encrypted password are written together under the LocalMachine key
                ' opened for writing, which the Using block disposes afterwards.
                Using dvKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                    dvKey.SetValue("Zval", "TRUE")
                    dvKey.SetValue("adminpwd", epwd)
                End Using
                ' Puts the UI into the same saved state ProtectMelranex produces: a single
                ' disabled field, a hidden re-entry box and a button reading "Change".
                btnChangePwd.Text = "Change"
                btnChangePwd.Left = txtpwd.Left + txtpwd.Width + 10
                btnChangePwd.Top = txtpwd.Top - 1
                txtRePwd.Visible = False
                lblReEnter.Visible = False
                txtpwd.Enabled = False
                chkSysIdle.Enabled = True
            ElseIf btnChangePwd.Text = "Change" Then
                ' Change empties both fields rather than showing the stored password for editing,
                ' and moves the button back beside txtRePwd.
                txtRePwd.Visible = True
                lblReEnter.Visible = True
                txtpwd.Enabled = True
                txtRePwd.Enabled = True
                txtpwd.Text = ""
                txtRePwd.Text = ""
                btnChangePwd.Text = "Apply"
                btnChangePwd.Left = txtRePwd.Left + txtRePwd.Width + 10
                btnChangePwd.Top = txtpwd.Top - 1
                txtpwd.Focus()

            End If
            spnIdleTime.Enabled = chkSysIdle.Checked
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the idle interval editable only while idle locking is checked.
    ''' </summary>
    Private Sub chkSysIdle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSysIdle.CheckedChanged
        Try
            spnIdleTime.Enabled = chkSysIdle.Checked
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkIntegrateMSOffice_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntegrateMSOffice.CheckStateChanged
        ' PluginsSettings raises FormLoadAddins while it sets this box, so loading does not
        ' overwrite the individual add-in states it just read.
        If FormLoadAddins = True Then
            Exit Sub
        End If

        ' Checking the master box sets the four boxes from OPlugins; unchecking it clears and
        ' disables them.
        If chkIntegrateMSOffice.Checked = True AndAlso Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("OPlugins") = "3" Then
            chkWord.Checked = True
            chkWord.Enabled = True
            chkExcel.Checked = True
            chkExcel.Enabled = True
            chkPowerpoint.Checked = True
            chkPowerpoint.Enabled = True
            chkOutlook.Checked = True
            chkOutlook.Enabled = True

        Else
            chkWord.Checked = False
            chkWord.Enabled = False
            chkExcel.Checked = False
            chkExcel.Enabled = False
            chkPowerpoint.Checked = False
            chkPowerpoint.Enabled = False
            chkOutlook.Checked = False
            chkOutlook.Enabled = False
        End If

    End Sub

    Private Sub peInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles peInfo.Click
        Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restores defaults and then shuts the application down; unless the confirmation is answered
    ''' Yes, nothing is touched.
    ''' </summary>
    Private Sub btnResetSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetSettings.Click
        Try
            ' On Yes, the user's usersetting is copied from setting row SR_NO 1. Single quotes in
            ' strUserId are doubled, so O'Neil becomes O''Neil inside the SQL literal.
            If XtraMessageBox.Show(Message("UL7"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                '********Performing Reset Settings here
                objDB.cmdExecuteNonQuery(String.Format("update usermaster set usersetting =(select usersetting from setting where SR_NO=1) where userid='{0}'", Replace(strUserId, "'", "''")), Nothing, Nothing, Nothing, Nothing)
                ' LIn is set to "2", and the per-user ZenvaVan.xml under the roaming
                ' application-data folder is deleted if present.
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("LIn", "2")
                If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Melranex\ZenvaVan.xml") = True Then
                    IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Melranex\ZenvaVan.xml")
                End If

                ' Every form held in hstfrmedit is disposed before the table is cleared.
                If hstfrmedit.Count > 0 Then
                    Dim itrhstfrmedit As IDictionaryEnumerator = hstfrmedit.GetEnumerator
                    While itrhstfrmedit.MoveNext
                        Dim indexfrmedit As String = itrhstfrmedit.Key.ToString
                        hstfrmedit(indexfrmedit).dispose()
                    End While
                End If
                hstfrmedit.Clear()

                If hstfrmPdfEditor.Count > 0 Then
                    Dim itr As IDictionaryEnumerator = hstfrmPdfEditor.GetEnumerator
                    While itr.MoveNext
                        Dim indexP As String = itr.Key.ToString
                        CType(hstfrmPdfEditor(indexP), DevExpress.XtraEditors.XtraForm).Close()
                        ' A fresh enumerator is taken after each Close, so the loop ends only when
                        ' MoveNext finds hstfrmPdfEditor empty.
                        itr = hstfrmPdfEditor.GetEnumerator
                    End While
                End If
                hstfrmPdfEditor.Clear()

                ' The watchers are stopped, the notification object is hidden and disposed, and
                ' the database object is released before Application.Exit.
                Call StartPDFPrintWatcher(False)
                Call StartDropFolder(False, getXml("DropLoc"))
                objMain.dvNotify.Visible = False
                objMain.dvNotify.Dispose()
                If Not objDB Is Nothing Then
                    objDB.Dispose()
                End If
                Application.Exit()
            End If
        Catch ex As Exception
            ' Reset failures go to WriteLogServer and a plain MessageBox, unlike the other
            ' handlers in this class.
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
