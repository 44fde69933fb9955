' Runs the Options dialog: on load it fills the controls from registry values, the XML settings
' store read through getXml and module-level globals, and the tree on the left switches between
' the eight tab pages. The Tasks and Others pages are filled lazily the first time they are shown,
' and the flags set then (blnTask, blnOthers) decide which save routines run later. On OK,
' cmdOk_Click writes everything back in a fixed order, through GeneralSettings, the optional
' checkout, task and burning saves, indexing, and OCR. Only then does it close the form. A failure
' in GeneralSettings is rethrown, so the dialog stays open.
#Region "Namespace Imports"

Imports DranoLia.MainModule
Imports Microsoft.Win32
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils

#End Region

Namespace DranoLia
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form and Settings "
    ''' <summary>
    ''' Each step runs in order inside one Try, so an exception from any registry read (for example
    ''' a missing DVPro key, where OpenSubKey returns Nothing) logs the error and leaves every later
    ''' control at its designer default.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'To load the application icon
            MainModule.LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Options"
            tcOptions.HeaderButtons = DevExpress.XtraTab.TabButtons.None
            'call the function to display the skins available
            InitSkins()
            GetSkinName()
            'Call the function to check the checkOut  options
            CheckoutOptionDisp()
            tcOptions.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
            'showen the options checked as per the registry
            chkStartDV.Checked = IIf(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).GetValue("ShowOpenDV") = 0, False, True)
            ' This inner Try isolates the Office add-in keys: if the Word key is missing the
            ' exception is swallowed, but the Outlook checkbox and chkStartDV.Enabled are then
            ' left unread and unchanged.
            Try
                ' blnCheckStatus is True only while the Word add-in box is set from the registry,
                ' and is reset before the Outlook box is set.
                blnCheckStatus = True
                ' Only LoadBehavior 3 counts as enabled; 0, any other number or an absent value
                ' leaves the box unchecked.
                chkIntegrateMSOffice.Checked = IIf(Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\word\Addins\ObsaRa.Connect", True).GetValue("LoadBehavior") = 3, True, False)
                blnCheckStatus = False
                chkOutlookIntegrate.Checked = IIf(Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ObsaRa.Connect", True).GetValue("LoadBehavior") = 3, True, False)
                ' The open-on-startup option is only usable while the Outlook add-in is enabled,
                ' matching what GeneralSettings does on save.
                chkStartDV.Enabled = chkOutlookIntegrate.Checked
            Catch ex As Exception

            End Try

            Using runKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True)
                ' An empty Run value means off, which is exactly what GeneralSettings writes when
                ' the option is cleared, instead of deleting the value.
                cbxStartDocsvault.Checked = IIf(runKey.GetValue("DVPro") = "", False, True)
            End Using
            chkIndex_Disable.Checked = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DonotPromptIdx")
            chkPdfOpen.Checked = useDVPDFView
            chkEvenRows.Checked = alternateRow
            chkOddRows.Checked = colorOddrows
            cbxStartDocsvault.Focus()
            lblIcon.Image = imglstOption.Images(0)
            chkOCR.Checked = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRService")
            ' Reset after chkOCR has been loaded, so ocr_service runs on OK only if the flag is
            ' raised again after this point.
            blnOCRChange = False
            blnIdxRights = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    'to hide or unhide controls based on the selection of option 

#End Region

#Region "Option Bar control"
    ''' <summary>
    ''' Maps the focused node's caption to a tab page, header label and image; page index and image
    ''' index both run 0 to 7 in the same order. A caption that matches no Case changes nothing, and
    ''' a missing focused node throws into the logged catch.
    ''' </summary>
    Private Sub trvOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvOptions.Click
        Try
            If trvOptions.FocusedNode.GetDisplayText(0) IsNot Nothing Then
                Dim nodeString As String = trvOptions.FocusedNode.GetDisplayText(0)
                Select Case nodeString
                    Case "General"
                        lblSelectedBar.Text = "General"
                        lblIcon.Image = imglstOption.Images(0)
                        tcOptions.SelectedTabPageIndex = 0
                        cbxStartDocsvault.Focus()
                    Case "Group/User"
                        lblSelectedBar.Text = "Group/User"
                        lblIcon.Image = imglstOption.Images(1)
                        tcOptions.SelectedTabPageIndex = 1
                    Case "Tasks"
                        lblSelectedBar.Text = "Tasks"
                        lblIcon.Image = imglstOption.Images(2)
                        tcOptions.SelectedTabPageIndex = 2
                        ' The Tasks page is filled only once per dialog; blnTask marks it as
                        ' visited so cmdOk_Click calls SaveTaskOptions.
                        If Not blnTaskFill Then
                            blnTask = True
                            ' Only the exact text "False" (after trimming) clears the box; any
                            ' other stored text checks it.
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
                            ' CInt throws on a non-numeric value; blnTaskFill then stays False so
                            ' the next visit retries, while blnTask is already True.
                            spinMarkDone.Value = CInt(getXml("FileTaskDuration"))
                            dsetTaskMember = New DataSet
                            MemberName = New ArrayList
                            userid = New ArrayList
                            username = New ArrayList
                            blnTaskFill = True
                            cbxPopUpReminders.Focus()
                        End If
                    Case "Profiles"
                        lblSelectedBar.Text = "Profiles/Properties"
                        lblIcon.Image = imglstOption.Images(3)
                        tcOptions.SelectedTabPageIndex = 3
                    Case "CheckIn/Out"
                        lblSelectedBar.Text = "Check In/Check Out"
                        lblIcon.Image = imglstOption.Images(4)
                        tcOptions.SelectedTabPageIndex = 4
                        txtChkFld.Focus()
                    Case "Repository"
                        ' Unlike Tasks and Others, the Repository page is refreshed from
                        ' strDocsLocation and the registry on every visit.
                        txtRepository.Text = strDocsLocation
                        ' Stored day counts map 15→0, 30→1, 45→2; any other value leaves the
                        ' combo's current selection untouched.
                        Select Case Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("optimizeDays")
                            Case "15"
                                cmbOptInterval.SelectedIndex = 0
                            Case "30"
                                cmbOptInterval.SelectedIndex = 1
                            Case "45"
                                cmbOptInterval.SelectedIndex = 2
                        End Select
                        lblSelectedBar.Text = "Repository"
                        lblIcon.Image = imglstOption.Images(5)

                        tcOptions.SelectedTabPageIndex = 5
                        cmdBackup.Focus()
                    Case "Others"
                        lblSelectedBar.Text = "Others"
                        lblIcon.Image = imglstOption.Images(6)
                        ' blnOthers serves both as a load-once guard for the burning options and
                        ' as the signal for cmdOk_Click to call SaveOthersOptions.
                        If Not blnOthers Then
                            For i As Short = 0 To MCDBurner.DeviceCount() - 1
                                ' Keeps only the text after the first comma, so "A,B" becomes "B";
                                ' a name without a comma gives IndexOf -1, and the whole name is
                                ' kept.
                                cmbDevice.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
                            Next
                            ' Val returns 0 for a missing or non-numeric setting, so the first
                            ' device is selected in that case.
                            cmbDevice.SelectedIndex = Val(getXml("BurningDevice"))
                            cmbCD.Text = getXml("CDWriteSpeed")
                            cmbDVD.Text = getXml("DVDWriteSpeed")
                            ' Exact match on "True" with no trimming, unlike the task settings.
                            If getXml("VerifyData") = "True" Then
                                cbxVerifyData.Checked = True
                            Else
                                cbxVerifyData.Checked = False
                            End If
                            ' The stored flag is inverted: ShowCDForm "False" means burning
                            ' directly, so the box is checked.
                            If getXml("ShowCDForm") = "False" Then
                                cbxDirectBurn.Checked = True
                            Else
                                cbxDirectBurn.Checked = False
                            End If
                            blnOthers = True
                        End If
                        tcOptions.SelectedTabPageIndex = 6
                        cmbDevice.Focus()
                    Case "Index/OCR"
                        lblSelectedBar.Text = "Index/OCR"
                        lblIcon.Image = imglstOption.Images(7)
                        tcOptions.SelectedTabPageIndex = 7
                End Select
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " General Setting"
    ''' <summary>
    ''' Lists every skin registered with the DevExpress skin manager, then selects the one currently
    ''' in use; GetSkinName runs next and may override the text from the stored id.
    ''' </summary>
    Private Sub InitSkins()
        Try
            Dim skin As DevExpress.Skins.SkinContainer
            ' Fill a combo box with the names of available skins.
            ' Select the current skin name in this combo box.
            For Each skin In DevExpress.Skins.SkinManager.Default.Skins
                cmbSkins.Properties.Items.Add(skin.SkinName)
            Next skin
            cmbSkins.EditValue = LookAndFeel.SkinName
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub GetSkinName()
        Try
            Dim strSkinID As String = getXml("Skin")
            ' The string id is compared with numeric cases through implicit conversion; ids
            ' outside 0 to 9 leave the InitSkins selection, and non-numeric text throws into the
            ' logged catch.
            Select Case strSkinID
                Case 0
                    cmbSkins.Text = "Caramel"
                Case 1
                    cmbSkins.Text = "Money Twins"
                Case 2
                    cmbSkins.Text = "Lilian"
                Case 3
                    cmbSkins.Text = "The Asphalt World"
                Case 4
                    cmbSkins.Text = "iMaginary"
                Case 5
                    cmbSkins.Text = "Coffee"
                Case 6
                    cmbSkins.Text = "Liquid Sky"
                Case 7
                    cmbSkins.Text = "London Liquid Sky"
                Case 8
                    cmbSkins.Text = "Glass Oceans"
                Case 9
                    cmbSkins.Text = "Stardust"
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Inverse of GetSkinName, for example "Coffee" is stored as "5". A name outside the ten listed
    ''' leaves the stored id unchanged.
    ''' </summary>
    Private Sub SetAppSkin()
        Try
            Select Case cmbSkins.Text
                Case "Caramel"
                    editXml("Skin", "0", False)
                Case "Money Twins"
                    editXml("Skin", "1", False)
                Case "Lilian"
                    editXml("Skin", "2", False)
                Case "The Asphalt World"
                    editXml("Skin", "3", False)
                Case "iMaginary"
                    editXml("Skin", "4", False)
                Case "Coffee"
                    editXml("Skin", "5", False)
                Case "Liquid Sky"
                    editXml("Skin", "6", False)
                Case "London Liquid Sky"
                    editXml("Skin", "7", False)
                Case "Glass Oceans"
                    editXml("Skin", "8", False)
                Case "Stardust"
                    editXml("Skin", "9", False)
            End Select
            ' Re-read after writing so that the SkinSettings call in GeneralSettings applies the
            ' id that is actually stored.
            strSkinID = getXml("Skin")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub GeneralSettings()
        Try
            'used to start the docsvault application while windows startup
            If cbxStartDocsvault.Checked Then
                Using runKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True)
                    ' The Run value is the quoted path of DVPro.exe in the startup folder followed
                    ' by a quoted "S" argument, e.g. "<startup path>\DVPro.exe" "S".
                    runKey.SetValue("DVPro", Chr(34) & Application.StartupPath.ToString & "\DVPro.exe" & Chr(34) & " " & Chr(34) & "S" & Chr(34))
                End Using
                editXml("Startdocs", "True", False)
            Else
                Using runKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\currentversion\run", True)
                    runKey.SetValue("DVPro", "")
                End Using
                editXml("Startdocs", "False", False)
            End If
            'set the office addins to either on or off state based on the selection
            If Not blnGeneral Then
                Try
                    If chkIntegrateMSOffice.Checked Then
                        Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\word\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                        Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\excel\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                        Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                    Else
                        Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\word\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 0)
                        Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\excel\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 0)
                        Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 0)
                    End If
                Catch ex As Exception

                End Try

                ' To set the security level of the normal.dot to low for the OCR Service to work
                NormalDotSetting(Me.chkIntegrateMSOffice.Checked)
            Else
                ' Each GetObject probe has its own Try so a failed probe doesn't skip the others;
                ' a failed call never assigns, so objApp ends non-Nothing if any of the three
                ' applications is running.
                Dim objApp As Object
                'Find the handle for word,Excel and ppt
                Try
                    objApp = GetObject(, "Word.Application")
                Catch ex As Exception
                End Try
                Try
                    objApp = GetObject(, "Excel.Application")
                Catch ex As Exception
                End Try
                Try
                    objApp = GetObject(, "Powerpoint.Application")
                Catch ex As Exception
                End Try
                ' The add-in keys are only changed when none of Word, Excel or PowerPoint is
                ' running; otherwise the registry keeps its old state even though NormalDotSetting
                ' below still runs.
                If objApp Is Nothing Then
                    'If the application is not running and changing the  either on or of state based on the selection
                    If Me.chkIntegrateMSOffice.Checked = True Then
                        Try
                            Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\word\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                            Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\excel\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                            Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                        Catch ex As Exception

                        End Try
                    Else
                        Try
                            Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\word\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 0)
                            Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\excel\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 0)
                            Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 0)
                        Catch ex As Exception
                        End Try
                    End If
                End If
                ' To set the security level of the normal.dot to low for the OCR Service to work
                NormalDotSetting(Me.chkIntegrateMSOffice.Checked)
            End If
            ' Outlook is handled apart from the other Office programs; enabling or disabling
            ' chkStartDV here keeps it in step with the rule used on load.
            Try
                If Me.chkOutlookIntegrate.Checked Then
                    Me.chkStartDV.Enabled = True
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                Else
                    Me.chkStartDV.Enabled = False
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 0)
                End If
            Catch ex As Exception
            End Try

            ' Stored as the string "1" or "0", which the load code compares against 0.
            Dim showdv As Integer = IIf(chkStartDV.Checked = True, 1, 0)
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("ShowOpenDV", showdv.ToString)
            'to hide or unhide row colors
            alternateRow = chkEvenRows.Checked
            colorOddrows = chkOddRows.Checked
            useDVPDFView = chkPdfOpen.Checked
            editXml("alternateRow", alternateRow.ToString, False)
            editXml("colorOddrows", colorOddrows.ToString, False)
            editXml("useDVPDFView", useDVPDFView.ToString, False)
            SetAppSkin()
            SkinSettings(strSkinID, objMain.DefaultLookAndFeel_Skins)
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Rethrown so that cmdOk_Click skips all later saves and leaves the dialog open.
            Throw
        End Try
    End Sub
#End Region
#Region "Check In/Check Out"

    ''' <summary>
    ''' Arrow keys move the focused node without raising Click, so the click handler is reused to
    ''' switch pages; focus is then returned to the tree because that handler moves it onto the
    ''' page.
    ''' </summary>
    Private Sub trvOptions_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvOptions.KeyUp
        Try
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                trvOptions_Click(sender, e)
                trvOptions.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' General settings are always saved first; the checkout, task and burning saves run only when
    ''' their flags show those pages were touched. UpdateIndexingOption and ocr_service swallow
    ''' their own errors, so once GeneralSettings succeeds the form closes.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'to execute checkout code based on the selection
        Try

            GeneralSettings()
            If blnCheckout Then
                UpdateCheckoutCheckin()
            End If
            'to save the reminder settings
            If blnTask Then
                SaveTaskOptions()
            End If
            If blnOthers Then
                SaveOthersOptions()
            End If
            'to save the indexing settings
            UpdateIndexingOption()
            If blnOCRChange Then
                ocr_service()
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This is to update indexing settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateIndexingOption()
        ' Acts only when the checkbox differs from the stored DonotPromptIdx value, so an
        ' unchanged option performs no indexing work.
        Try
            If chkIndex_Disable.Checked <> Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DonotPromptIdx") Then
                Dim objIndex As New ClsIndexing
                If chkIndex_Disable.Checked Then
                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", "True")
                    ' Turning prompts off removes the indexing from the document path; the
                    ' registry is updated first, so it changes even if removal fails.
                    objIndex.RemoveIndexing(strDocsPath)
                Else
                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", "False")
                    If objIndex.CreateIndexing(strDocsPath) = False Then
                        ' If creating the index fails the user is asked (message IN6); answering
                        ' Yes ends the whole application immediately, and No keeps the dialog flow
                        ' going with the registry already set to "False".
                        If DevExpress.XtraEditors.XtraMessageBox.Show(Message("IN6"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Application.Exit()
                            End
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#Region "OCR Service"
    ''' <summary>
    ''' Writes the checkbox state to OCRService as "True" or "False"; the checked branch calls
    ''' Disable_OCR and the unchecked branch Enable_OCR. Every error is swallowed, so cmdOk_Click
    ''' still closes the form.
    ''' </summary>
    Public Sub ocr_service()
        Try
            If chkOCR.Checked = True Then
                Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRService", "True")
                Disable_OCR()
            Else
                Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRService", "False")
                Enable_OCR()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region
End Class
End Namespace
