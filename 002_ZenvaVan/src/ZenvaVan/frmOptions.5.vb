' Event handlers and helpers of the options form. They move users between two list boxes, save
' miscellaneous settings through editXml, and open the audit and flag dialogs only when
' Applicationright allows it. They also switch an office integration value kept in the current
' user's registry, and apply skins picked from a themes grid. Most handlers run inside Try, write
' any exception with WriteLog and show it only when show_error is set. Several handlers report
' changes to the rest of the form through shared flags such as blnFavoriteChanged, blnGeneral,
' blnPlugins and blnAddinChange. Two helpers, DeleteFolderRep and copyDirectory, walk directory
' trees recursively.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports Microsoft.Win32
Imports System.IO
Imports DevExpress.XtraLayout
Imports System.DirectoryServices
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports GalbeRio


Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Namespace ZenvaVan
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Moves every selected entry of lbMembers into lbUsers and marks the favorites as changed so
    ''' the form knows to save them.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click

        Try

            ' The selected indices are copied first because removing items from lbMembers changes
            ' its SelectedIndices collection. The array declared with Count as its upper bound has
            ' one spare slot that is never filled.
            Dim MyArrayList(lbMembers.SelectedIndices.Count) As Short
            Dim intCounter As Short
            For intCounter = 0 To lbMembers.SelectedIndices.Count - 1
                MyArrayList(intCounter) = lbMembers.SelectedIndices(intCounter)
            Next

            'Add Each selected Item to VB.Net teh listbox
            For intCounter = 0 To lbMembers.SelectedIndices.Count - 1
                ' Items are added in ascending index order. For selected indices {1, 3}, item 1
                ' and then item 3 are appended to lbUsers.
                lbUsers.Items.Add(lbMembers.Items(MyArrayList(intCounter)))
            Next

            'Remove each selected item from the members listbox
            For intCounter = lbMembers.SelectedIndices.Count - 1 To 0 Step -1
                ' Removal runs from the highest saved index down, so earlier indices stay valid.
                ' With {1, 3}, item 3 goes first and item 1 still points at the same entry. The
                ' loop bound is evaluated once, before any removal shrinks the selection.
                lbMembers.Items.Remove(lbMembers.Items(MyArrayList(intCounter)))
            Next
            blnFavoriteChanged = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Writes the burning, verification, direct-burn and idle settings through editXml and applies
    ''' the idle timer at once. It returns True on success, or False after logging any exception;
    ''' settings written before the failure stay written.
    ''' </summary>
    Private Function SaveOthersOptions() As Boolean
        Try
            ''Crete Burning Device
            editXml("BurningDevice", cmbDevice.SelectedIndex, False)

            ''Create CD Writing Speed
            editXml("CDWriteSpeed", cmbCD.Text, False)

            ''Create DVDWriteSpeed
            editXml("DVDWriteSpeed", cmbDVD.Text, False)

            ''Creaate VerifyData
            If cbxVerifyData.Checked = True Then
                editXml("VerifyData", "True", False)
            Else
                editXml("VerifyData", "False", False)
            End If

            ''create CDForm

            If cbxDirectBurn.Checked = True Then
                ' The stored flag is the inverse of the check box: choosing direct burn means the
                ' CD form is not shown.
                editXml("ShowCDForm", "False", False)
            Else
                editXml("ShowCDForm", "True", False)
            End If

            ''System Idle
            If chkSysIdle.Checked = True Then
                editXml("SysIdle", "TRUE", False)
                editXml("IdleInterval", spnIdleTime.Value, False)
                ' The spin value is multiplied by 60 before it goes into tmIdle, so a value of 5
                ' gives 300. The timer on the main form is enabled in the same step so the new
                ' interval takes effect without a restart.
                tmIdle = spnIdleTime.Value * 60
                objMain.tmrSystemIdle.Enabled = True
            Else
                editXml("SysIdle", "FALSE", False)
                ' When idle handling is off, IdleInterval is left as it was and only the flag and
                ' the timer change.
                objMain.tmrSystemIdle.Enabled = False
            End If

            Return True

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the audit events dialog modally if the user holds the audit query right, and otherwise
    ''' shows message A49. The dialog is disposed right after it closes.
    ''' </summary>
    Private Sub btnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuery.Click
        Try
            If Applicationright(APPRIGHT.QUERYAUDITTRAIL) Then
                Dim _frmAE As frmAuditevents = New frmAuditevents(1, "")
                _frmAE.ShowDialog()
                _frmAE.Dispose()
            Else
                Call XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes a directory tree depth first: each subdirectory is emptied and removed before the
    ''' files and then the directory itself. Directory.Delete without the recursive flag needs the
    ''' folder to be empty, which is why the children go first.
    ''' </summary>
    Private Sub DeleteFolderRep(ByVal dirName As String)
        Try
            Dim dir As New IO.DirectoryInfo(dirName)
            Dim IsReadOnly As Boolean = False
            Dim subdirectories As IO.DirectoryInfo() = dir.GetDirectories
            Dim intCounter As Short
            For intCounter = 0 To subdirectories.Length - 1
                ' Each recursive call has its own Try, so a failure in one subfolder is logged
                ' there and the remaining siblings are still processed.
                DeleteFolderRep(subdirectories(intCounter).FullName)
            Next
            Dim filesInDir As IO.FileInfo() = dir.GetFiles
            For intCounter = 0 To filesInDir.Length - 1

                ' Per-file errors are swallowed so one locked file does not stop the rest. The
                ' parent Directory.Delete will then fail and be logged.
                Try
                    ' Setting the attributes to Normal clears read-only and similar flags, without
                    ' which File.Delete would refuse read-only files.
                    filesInDir(intCounter).Attributes = IO.FileAttributes.Normal
                    IO.File.Delete(filesInDir(intCounter).FullName)
                Catch ex As Exception

                End Try

            Next
            If Not IsReadOnly Then

                dir.Attributes = IO.FileAttributes.Normal
                IO.Directory.Delete(dirName)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies oldDir into newDir recursively, creating target folders as needed and overwriting
    ''' existing files. If an exception escapes, it is logged and the function returns the default
    ''' False, because the Catch has no Return.
    ''' </summary>
    Public Function copyDirectory(ByVal oldDir As String, ByVal newDir As String) As Boolean
        Try


            If Not Directory.Exists(newDir) Then

                Directory.CreateDirectory(newDir)

            End If

            ' Files and folders come back together in one array, so each entry is tested with
            ' File.Exists and Directory.Exists to decide whether to copy it or recurse into it.
            Dim arr As String() = Directory.GetFileSystemEntries(oldDir)

            For Each s As String In arr

                If File.Exists(s) Then

                    File.Copy(s, newDir & "\" + Path.GetFileName(s), True)

                ElseIf Directory.Exists(s) Then

                    ' The recursive call handles its own errors, so a failing subtree is logged
                    ' and the outer loop goes on with the next entry.
                    copyDirectory(s, newDir & "\" + Path.GetFileName(s))

                End If

            Next

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Reacts to the office integration check box only after the form has loaded (blnload), keeping
    ''' the OPlugins registry value in step with the box. Unchecking the box inside this handler
    ''' raises CheckedChanged again. Because the nested call still reads the old OPlugins value, it
    ''' changes nothing, and the outer code then writes 1 or 4.
    ''' </summary>
    Private Sub chkIntegrateMSOffice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntegrateMSOffice.CheckedChanged
        Dim result As String = ""
        Try
            If blnload = True Then
                If (chkIntegrateMSOffice.Checked = True) Then
                    Dim oPluginsKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro")
                    Dim oPlugins As Object = oPluginsKey.GetValue("OPlugins")
                    oPluginsKey.Close()
                    ' Only the values 0, 1 and 4 lead to the installed version check. Other values
                    ' go to the Else branch below, where 2 becomes 3.
                    If (oPlugins = "1") OrElse _
                        (oPlugins = "0") OrElse _
                        (oPlugins = "4") Then
                        Try

                            ' If the CurVer key is missing, OpenSubKey returns Nothing and
                            ' GetValue throws, which sends control to the Catch below.
                            result = Registry.ClassesRoot.OpenSubKey("Word.application\CurVer").GetValue("")
                        Catch ex As Exception
                            ' Two confirmations are needed. Yes then Yes runs
                            ' PluginsPrerqisite_Registry and stores 3. Yes then No unchecks and
                            ' stores 1. A first No unchecks and stores 4.
                            If XtraMessageBox.Show(Message("A329"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                If XtraMessageBox.Show(Message("A325"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                    PluginsPrerqisite_Registry()
                                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "3")
                                Else
                                    chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked

                                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "1")
                                End If
                            Else
                                chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked
                                Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "4")
                            End If
                            ' Leaving here skips the blnGeneral update at the end, since the
                            ' outcome was settled by the prompts.
                            Exit Sub
                        End Try


                        ' The branch is chosen by the ending of the CurVer string. A value ending
                        ' in 12 goes straight to the A325 confirmation.
                        If result.EndsWith("12") Then
                            If XtraMessageBox.Show(Message("A325"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                PluginsPrerqisite_Registry()
                                Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "3")
                            Else
                                chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked
                                Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "1")
                            End If


                        ElseIf result.EndsWith("14") Then
                            Try
                                ' For a CurVer ending in 14, only a Bitness value of x86, compared
                                ' in lower case, leads to the confirmation. Any other value shows
                                ' A324, unchecks the box and stores 4.
                                If Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\14.0\Outlook").GetValue("Bitness").ToString.ToLower() = "x86" Then

                                    If XtraMessageBox.Show(Message("A325"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                        PluginsPrerqisite_Registry()
                                        Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "3")
                                    Else
                                        chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked
                                        Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "1")
                                    End If
                                Else
                                    XtraMessageBox.Show(Message("A324"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

                                    chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked
                                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "4")
                                End If

                            Catch ex As Exception
                                ' Reached when the 14.0 key or its Bitness value cannot be read.
                                ' Its prompts and results match those after message A329 above.
                                If XtraMessageBox.Show(Message("A328"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                    If XtraMessageBox.Show(Message("A325"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                        PluginsPrerqisite_Registry()
                                        Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "3")
                                    Else
                                        chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked
                                        Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "1")
                                    End If
                                Else
                                    chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked
                                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "4")
                                End If
                            End Try


                        ElseIf result.EndsWith("11") Then
                            ' An ending of 11 shows warning A326. Any other ending is rejected
                            ' silently; in both cases the box is unchecked and 4 is stored.
                            XtraMessageBox.Show(Message("A326"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)

                            chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked
                            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "4")
                        Else
                            chkIntegrateMSOffice.CheckState = System.Windows.Forms.CheckState.Unchecked
                            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "4")
                        End If
                    Else
                        ' With integration already chosen, a stored 2 is raised to 3. Other values
                        ' are left alone.
                        If Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("OPlugins") = "2" Then
                            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "3")
                        End If
                    End If
                Else
                    ' Unchecking only lowers a stored 3 to 2. Every other value is kept.
                    If (Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("OPlugins")) = "3" Then
                        Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OPlugins", "2")
                    End If
                End If
                blnGeneral = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
            ' On failure, both change flags are cleared so the form does not treat the
            ' half-applied change as pending.
            blnGeneral = False
            blnPlugins = False
        End Try
    End Sub

    ''' <summary>
    ''' Opens the flag customisation dialog modally if the user holds that right, otherwise shows
    ''' A49. The dialog is disposed after it closes.
    ''' </summary>
    Private Sub btnCustomizeFlag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomizeFlag.Click
        Try
            If Applicationright(APPRIGHT.CUSTOMIZEFLAGS_ICONS) Then
                Dim frmFlags As New frmFlag
                frmFlags.ShowDialog()
                frmFlags.Dispose()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enabling task email alerts requires, in this order, a user email address, email alerts
    ''' enabled in SMTPSettings, and client-side alerts allowed. The first unmet condition shows its
    ''' message, unchecks the box and stops.
    ''' </summary>
    Private Sub chkTaskEmailAlert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTaskEmailAlert.CheckedChanged
        If CBool(chkTaskEmailAlert.Checked) Then
            If strUserEmail = "" Then
                XtraMessageBox.Show(Me, Message("A231"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                ' Unchecking here raises this handler again with Checked False, and that nested
                ' call disables and clears chkTaskEmailAlertOwn.
                chkTaskEmailAlert.Checked = False
                Exit Sub
            End If

            If Not SMTPSettings.EnableEmailAlerts Then
                XtraMessageBox.Show(Me, Message("A269"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                chkTaskEmailAlert.Checked = False
                Exit Sub
            End If

            If Not SMTPSettings.ClientSideAlert Then
                XtraMessageBox.Show(Me, Message("A270"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                chkTaskEmailAlert.Checked = False
                Exit Sub
            End If
        End If

        ' The own-task option can only be set while task alerts are on, and it is cleared whenever
        ' they are turned off.
        chkTaskEmailAlertOwn.Enabled = chkTaskEmailAlert.Checked
        If Not CBool(chkTaskEmailAlert.Checked) Then
            chkTaskEmailAlertOwn.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking double-click checkout enables rdoOption and selects its first choice. Unchecking
    ''' clears the choice with index -1 and then disables the control.
    ''' </summary>
    Private Sub chkDblClickCheckout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDblClickCheckout.CheckedChanged
        Try
            If chkDblClickCheckout.Checked() = True Then
                rdoOption.Enabled = True
                rdoOption.SelectedIndex = 0
            Else
                rdoOption.SelectedIndex = -1
                rdoOption.Enabled = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub cmbSkins_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Draws the name of the currently active skin in bold so it stands out in the themes grid. All
    ''' other cells keep the default drawing.
    ''' </summary>
    Private Sub gvThemes_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvThemes.CustomDrawCell
        Try
            Dim view As GridView = CType(sender, GridView)


            If e.Column Is view.Columns("SkinName") Then

                If view.GetRowCellValue(e.RowHandle, "SkinName") = objMain.DefaultLookAndFeel_Skins.LookAndFeel.ActiveSkinName Then
                    Dim f As System.Drawing.Font
                    f = e.Appearance.Font
                    Dim bf As System.Drawing.Font
                    ' A new bold font is built from the cell's own font. Only this copy is
                    ' disposed afterwards, because the appearance still owns the original.
                    bf = New System.Drawing.Font(f.FontFamily, f.Size, System.Drawing.FontStyle.Bold, f.Unit)

                    ' The text is drawn 3 pixels lower than the cell bounds. Setting Handled stops
                    ' the grid from also drawing its normal text over it.
                    e.Graphics.DrawString(e.DisplayText, bf, _
                        System.Drawing.Brushes.Black, New System.Drawing.Rectangle(e.Bounds.X, _
                        e.Bounds.Y + 3, e.Bounds.Width, e.Bounds.Height))
                    bf.Dispose()
                    e.Handled = True

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter applies the skin of the focused row to this form and to the default look and
    ''' feel, and stores its name in strSkinName.
    ''' </summary>
    Private Sub gvThemes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvThemes.KeyDown
        Try


            If e.KeyCode = Windows.Forms.Keys.Enter Then
                Dim view As GridView = CType(sender, GridView)
                strSkinName = CStr(view.GetRowCellValue(view.FocusedRowHandle, "SkinName"))
                LookAndFeel.SkinName = strSkinName
                DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(strSkinName)
                view.ClearSelection()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A click inside a row applies that row's skin to the default look and feel. Clicks on headers
    ''' or empty space change nothing. The selection is cleared in both cases.
    ''' </summary>
    Private Sub gvThemes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvThemes.MouseDown
        Try
            Dim view As GridView = CType(sender, GridView)
            Dim hi As GridHitInfo = view.CalcHitInfo(e.Location)
            If hi.InRow Then

                strSkinName = CStr(view.GetRowCellValue(hi.RowHandle, "SkinName"))

                DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(strSkinName)


            End If
            view.ClearSelection()

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the themes popup closes, its editor shows the skin that is actually active, whether or
    ''' not the user picked a new one.
    ''' </summary>
    Private Sub popUpConThemes_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles popUpConThemes.Closed
        Try
            Dim pctnr As PopupContainerEdit = CType(sender, PopupContainerEdit)

            strSkinName = objMain.DefaultLookAndFeel_Skins.LookAndFeel.ActiveSkinName
            ' Setting the value to an empty string first means the next assignment is always a
            ' real change, even when the skin name is the same as before.
            pctnr.EditValue = ""
            pctnr.EditValue = strSkinName
            pctnr.ToolTip = strSkinName
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the Word, PowerPoint, Outlook and Excel check boxes. Changes made while
    ''' FormLoadAddins is set, during loading, are ignored. Any other change marks the general
    ''' settings and add-ins as changed.
    ''' </summary>
    Private Sub chkWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWord.CheckedChanged, chkPowerpoint.CheckedChanged, chkOutlook.CheckedChanged, chkExcel.CheckedChanged

        Try


            If Not (FormLoadAddins) Then
                blnGeneral = True
                blnAddinChange = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the watch folder dialog for a new entry. Only when it returns OK does the collect
    ''' folder grid get unbound and refilled by getwatchfolderdata. The dialog is disposed either
    ''' way.
    ''' </summary>
    Private Sub btnCltFldrAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCltFldrAdd.Click
        Try
            Dim _watchfolders = New frmStaticWFSetting(False, Nothing)
            If _watchfolders.ShowDialog() = Windows.Forms.DialogResult.OK Then
                gdCollectFolder.DataSource = Nothing
                Call getwatchfolderdata()
            End If
            _watchfolders.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
