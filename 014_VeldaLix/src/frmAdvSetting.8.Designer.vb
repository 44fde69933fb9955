Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.txtEmailCheckFreq.MenuManager = Me.bmGuard
        Me.txtEmailCheckFreq.Name = "txtEmailCheckFreq"
        Me.txtEmailCheckFreq.Properties.Appearance.Options.UseTextOptions = True
        Me.txtEmailCheckFreq.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtEmailCheckFreq.Size = New System.Drawing.Size(30, 20)
        Me.txtEmailCheckFreq.TabIndex = 1
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(241, 34)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(37, 13)
        Me.LabelControl10.TabIndex = 4
        Me.LabelControl10.Text = "minutes"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(32, 34)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(174, 13)
        Me.LabelControl6.TabIndex = 3
        Me.LabelControl6.Text = "Check for new emails to send every "
        '
        'chkEnableEmailAlerts
        '
        Me.chkEnableEmailAlerts.Location = New System.Drawing.Point(8, 8)
        Me.chkEnableEmailAlerts.MenuManager = Me.bmGuard
        Me.chkEnableEmailAlerts.Name = "chkEnableEmailAlerts"
        Me.chkEnableEmailAlerts.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkEnableEmailAlerts.Properties.Appearance.Options.UseFont = True
        Me.chkEnableEmailAlerts.Properties.Caption = "Enable Email Alerts"
        Me.chkEnableEmailAlerts.Size = New System.Drawing.Size(170, 18)
        Me.chkEnableEmailAlerts.TabIndex = 0
        '
        'grpServerEmail
        '
        Me.grpServerEmail.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpServerEmail.AppearanceCaption.Options.UseFont = True
        Me.grpServerEmail.Controls.Add(Me.btnApplyEmailAlert)
        Me.grpServerEmail.Controls.Add(Me.SimpleButton1)
        Me.grpServerEmail.Controls.Add(Me.LabelControl19)
        Me.grpServerEmail.Controls.Add(Me.LabelControl13)
        Me.grpServerEmail.Controls.Add(Me.txtExpDocCount)
        Me.grpServerEmail.Controls.Add(Me.chkAlertExport)
        Me.grpServerEmail.Controls.Add(Me.chkAlertServiceDown)
        Me.grpServerEmail.Controls.Add(Me.chkAlertSchdBkpFailure)
        Me.grpServerEmail.Controls.Add(Me.chkAlertSchdBkp)
        Me.grpServerEmail.Controls.Add(Me.LabelControl12)
        Me.grpServerEmail.Controls.Add(Me.txtTO)
        Me.grpServerEmail.Location = New System.Drawing.Point(10, 131)
        Me.grpServerEmail.Name = "grpServerEmail"
        Me.grpServerEmail.Size = New System.Drawing.Size(501, 215)
        Me.grpServerEmail.TabIndex = 4
        Me.grpServerEmail.Text = "Server Side Alerts"
        '
        'btnApplyEmailAlert
        '
        Me.btnApplyEmailAlert.Location = New System.Drawing.Point(423, 189)
        Me.btnApplyEmailAlert.Name = "btnApplyEmailAlert"
        Me.btnApplyEmailAlert.Size = New System.Drawing.Size(73, 21)
        Me.btnApplyEmailAlert.TabIndex = 7
        Me.btnApplyEmailAlert.Text = "Apply"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(339, 71)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(143, 21)
        Me.SimpleButton1.TabIndex = 16
        Me.SimpleButton1.Text = "my visibility is false"
        Me.SimpleButton1.Visible = False
        '
        'LabelControl19
        '
        Me.LabelControl19.Location = New System.Drawing.Point(21, 23)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(127, 13)
        Me.LabelControl19.TabIndex = 15
        Me.LabelControl19.Text = "Send server side alerts to:"
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(240, 172)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(97, 13)
        Me.LabelControl13.TabIndex = 13
        Me.LabelControl13.Text = "documents at a time"
        '
        'txtExpDocCount
        '
        Me.txtExpDocCount.EditValue = ""
        Me.txtExpDocCount.Location = New System.Drawing.Point(204, 168)
        Me.txtExpDocCount.Name = "txtExpDocCount"
        Me.txtExpDocCount.Properties.Appearance.Options.UseTextOptions = True
        Me.txtExpDocCount.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtExpDocCount.Size = New System.Drawing.Size(33, 20)
        Me.txtExpDocCount.TabIndex = 6
        '
        'chkAlertExport
        '
        Me.chkAlertExport.Location = New System.Drawing.Point(20, 169)
        Me.chkAlertExport.Name = "chkAlertExport"
        Me.chkAlertExport.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertExport.Properties.Appearance.Options.UseFont = True
        Me.chkAlertExport.Properties.Caption = "When any user exports more than "
        Me.chkAlertExport.Size = New System.Drawing.Size(202, 18)
        Me.chkAlertExport.TabIndex = 5
        '
        'chkAlertServiceDown
        '
        Me.chkAlertServiceDown.Location = New System.Drawing.Point(20, 143)
        Me.chkAlertServiceDown.Name = "chkAlertServiceDown"
        Me.chkAlertServiceDown.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertServiceDown.Properties.Appearance.Options.UseFont = True
        Me.chkAlertServiceDown.Properties.Caption = "When any vital service is unavailable (OCR, DVServer, DB)"
        Me.chkAlertServiceDown.Size = New System.Drawing.Size(372, 18)
        Me.chkAlertServiceDown.TabIndex = 4
        '
        'chkAlertSchdBkpFailure
        '
        Me.chkAlertSchdBkpFailure.Enabled = False
        Me.chkAlertSchdBkpFailure.Location = New System.Drawing.Point(44, 117)
        Me.chkAlertSchdBkpFailure.Name = "chkAlertSchdBkpFailure"
        Me.chkAlertSchdBkpFailure.Properties.Caption = "On failure only"
        Me.chkAlertSchdBkpFailure.Size = New System.Drawing.Size(111, 18)
        Me.chkAlertSchdBkpFailure.TabIndex = 3
        '
        'chkAlertSchdBkp
        '
        Me.chkAlertSchdBkp.Location = New System.Drawing.Point(20, 91)
        Me.chkAlertSchdBkp.Name = "chkAlertSchdBkp"
        Me.chkAlertSchdBkp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAlertSchdBkp.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertSchdBkp.Properties.Appearance.Options.UseBackColor = True
        Me.chkAlertSchdBkp.Properties.Appearance.Options.UseFont = True
        Me.chkAlertSchdBkp.Properties.Caption = "Schedule  Backup Status"
        Me.chkAlertSchdBkp.Size = New System.Drawing.Size(165, 18)
        Me.chkAlertSchdBkp.TabIndex = 2
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Location = New System.Drawing.Point(21, 71)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(63, 13)
        Me.LabelControl12.TabIndex = 7
        Me.LabelControl12.Text = "Alert Events:"
        '
        'txtTO
        '
        Me.txtTO.EditValue = "Separate multiple email addresses with comma"
        Me.txtTO.Location = New System.Drawing.Point(21, 42)
        Me.txtTO.MenuManager = Me.bmGuard
        Me.txtTO.Name = "txtTO"
        Me.txtTO.Properties.MaxLength = 499
        Me.txtTO.Size = New System.Drawing.Size(461, 20)
        Me.txtTO.TabIndex = 1
        '
        'grpClientEmail
        '
        Me.grpClientEmail.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpClientEmail.AppearanceCaption.Options.UseFont = True
        Me.grpClientEmail.Controls.Add(Me.chkClientSideAlert)
        Me.grpClientEmail.Location = New System.Drawing.Point(10, 59)
        Me.grpClientEmail.Name = "grpClientEmail"
        Me.grpClientEmail.Size = New System.Drawing.Size(501, 63)
        Me.grpClientEmail.TabIndex = 3
        Me.grpClientEmail.Text = "Client Side Alerts"
        '
        'chkClientSideAlert
        '
        Me.chkClientSideAlert.Location = New System.Drawing.Point(19, 32)
        Me.chkClientSideAlert.MenuManager = Me.bmGuard
        Me.chkClientSideAlert.Name = "chkClientSideAlert"
        Me.chkClientSideAlert.Properties.Caption = "Allow users to send email alerts and quick emails."
        Me.chkClientSideAlert.Size = New System.Drawing.Size(292, 18)
        Me.chkClientSideAlert.TabIndex = 3
        '
        'tpEmailSetup
        '
        Me.tpEmailSetup.Controls.Add(Me.PanelControl1)
        Me.tpEmailSetup.Name = "tpEmailSetup"
        Me.tpEmailSetup.Padding = New System.Windows.Forms.Padding(5)
        Me.tpEmailSetup.Size = New System.Drawing.Size(530, 489)
        Me.tpEmailSetup.Tag = "EMAILSETUP"
        Me.tpEmailSetup.Text = "Email Setup"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.PanelControl10)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(5, 5)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelControl1.Size = New System.Drawing.Size(520, 479)
        Me.PanelControl1.TabIndex = 1
        '
        'PanelControl10
        '
        Me.PanelControl10.Controls.Add(Me.txtSenderName)
        Me.PanelControl10.Controls.Add(Me.lblSenderName)
        Me.PanelControl10.Controls.Add(Me.lblEmailPort)
        Me.PanelControl10.Controls.Add(Me.txtSender)
        Me.PanelControl10.Controls.Add(Me.lblsenderEmail)
        Me.PanelControl10.Controls.Add(Me.btnSaveSMTP)
        Me.PanelControl10.Controls.Add(Me.chkEnabledSSL)
        Me.PanelControl10.Controls.Add(Me.btnTest)
        Me.PanelControl10.Controls.Add(Me.LabelControl14)
        Me.PanelControl10.Controls.Add(Me.txtSMTPPwd)
        Me.PanelControl10.Controls.Add(Me.txtSMTPUserName)
        Me.PanelControl10.Controls.Add(Me.LabelControl16)
        Me.PanelControl10.Controls.Add(Me.txtPortNo)
        Me.PanelControl10.Controls.Add(Me.LabelControl17)
        Me.PanelControl10.Controls.Add(Me.txtSMTPName)
        Me.PanelControl10.Controls.Add(Me.LabelControl18)
        Me.PanelControl10.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl10.Location = New System.Drawing.Point(12, 12)
        Me.PanelControl10.Name = "PanelControl10"
        Me.PanelControl10.Size = New System.Drawing.Size(496, 264)
        Me.PanelControl10.TabIndex = 0
        '
        'txtSenderName
        '
        Me.txtSenderName.Location = New System.Drawing.Point(114, 14)
        Me.txtSenderName.Name = "txtSenderName"
        Me.txtSenderName.Properties.MaxLength = 50
        Me.txtSenderName.Size = New System.Drawing.Size(262, 20)
        Me.txtSenderName.TabIndex = 0
        '
        'lblSenderName
        '
        Me.lblSenderName.Location = New System.Drawing.Point(9, 18)
        Me.lblSenderName.Name = "lblSenderName"
        Me.lblSenderName.Size = New System.Drawing.Size(68, 13)
        Me.lblSenderName.TabIndex = 31
        Me.lblSenderName.Text = "Display Name:"
        '
        'lblEmailPort
        '
        Me.lblEmailPort.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblEmailPort.Appearance.Options.UseFont = True
        Me.lblEmailPort.Location = New System.Drawing.Point(161, 114)
        Me.lblEmailPort.Name = "lblEmailPort"
        Me.lblEmailPort.Size = New System.Drawing.Size(288, 13)
        Me.lblEmailPort.TabIndex = 29
        Me.lblEmailPort.Text = "(Use port 587 if your ISP blocks port 25 for outgoing emails)"
        '
        'txtSender
        '
        Me.txtSender.EditValue = "Sender email address"
        Me.txtSender.Location = New System.Drawing.Point(114, 46)
        Me.txtSender.MenuManager = Me.bmGuard
        Me.txtSender.Name = "txtSender"
        Me.txtSender.Size = New System.Drawing.Size(262, 20)
        Me.txtSender.TabIndex = 1
        '
        'lblsenderEmail
        '
        Me.lblsenderEmail.Location = New System.Drawing.Point(9, 48)
        Me.lblsenderEmail.Name = "lblsenderEmail"
        Me.lblsenderEmail.Size = New System.Drawing.Size(65, 13)
        Me.lblsenderEmail.TabIndex = 28
        Me.lblsenderEmail.Text = "Sender Email:"
        '
        'btnSaveSMTP
        '
        Me.btnSaveSMTP.Location = New System.Drawing.Point(418, 236)
        Me.btnSaveSMTP.Name = "btnSaveSMTP"
        Me.btnSaveSMTP.Size = New System.Drawing.Size(73, 21)
        Me.btnSaveSMTP.TabIndex = 8
        Me.btnSaveSMTP.Text = "&Edit"
        '
        'chkEnabledSSL
        '
        Me.chkEnabledSSL.Location = New System.Drawing.Point(112, 206)
        Me.chkEnabledSSL.Name = "chkEnabledSSL"
        Me.chkEnabledSSL.Properties.Caption = "Use SSL encrypted connection"
        Me.chkEnabledSSL.Size = New System.Drawing.Size(198, 18)
        Me.chkEnabledSSL.TabIndex = 6
        '
        'btnTest
        '
        Me.btnTest.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnTest.Location = New System.Drawing.Point(281, 174)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(95, 20)
        Me.btnTest.TabIndex = 7
        Me.btnTest.Text = "&Send Test Email"
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(9, 114)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl14.TabIndex = 22
        Me.LabelControl14.Text = "Port No.:"
        '
        'txtSMTPPwd
        '
        Me.txtSMTPPwd.Location = New System.Drawing.Point(114, 174)
        Me.txtSMTPPwd.Name = "txtSMTPPwd"
        Me.txtSMTPPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSMTPPwd.Size = New System.Drawing.Size(162, 20)
        Me.txtSMTPPwd.TabIndex = 5
        '
        'txtSMTPUserName
        '
        Me.txtSMTPUserName.Location = New System.Drawing.Point(114, 142)
        Me.txtSMTPUserName.Name = "txtSMTPUserName"
        Me.txtSMTPUserName.Size = New System.Drawing.Size(262, 20)
        Me.txtSMTPUserName.TabIndex = 4
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(10, 178)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl16.TabIndex = 18
        Me.LabelControl16.Text = "Password:"
        '
        'txtPortNo
        '
        Me.txtPortNo.EditValue = "25"
        Me.txtPortNo.Location = New System.Drawing.Point(114, 110)
        Me.txtPortNo.Name = "txtPortNo"
        Me.txtPortNo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtPortNo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtPortNo.Size = New System.Drawing.Size(42, 20)
        Me.txtPortNo.TabIndex = 3
        '
        'LabelControl17
        '
        Me.LabelControl17.Location = New System.Drawing.Point(9, 146)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl17.TabIndex = 16
        Me.LabelControl17.Text = "User Name:"
        '
        'txtSMTPName
        '
        Me.txtSMTPName.Location = New System.Drawing.Point(114, 78)
        Me.txtSMTPName.Name = "txtSMTPName"
        Me.txtSMTPName.Size = New System.Drawing.Size(262, 20)
        Me.txtSMTPName.TabIndex = 2
        '
        'LabelControl18
        '
        Me.LabelControl18.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl18.Location = New System.Drawing.Point(7, 75)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(112, 26)
        Me.LabelControl18.TabIndex = 14
        Me.LabelControl18.Text = "Outgoing Mail Server (SMTP):"
        '
        'tpAuditTrail
        '
        Me.tpAuditTrail.Controls.Add(Me.pnlAuditmain)
        Me.tpAuditTrail.Name = "tpAuditTrail"
        Me.tpAuditTrail.Padding = New System.Windows.Forms.Padding(5)
        Me.tpAuditTrail.Size = New System.Drawing.Size(530, 489)
        Me.tpAuditTrail.Tag = "AUDITTRAIL"
        Me.tpAuditTrail.Text = "Audit Trail"
        '
        'pnlAuditmain
        '
        Me.pnlAuditmain.Controls.Add(Me.pnlAuditNote)
        Me.pnlAuditmain.Controls.Add(Me.pnlAudit)
        Me.pnlAuditmain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAuditmain.Location = New System.Drawing.Point(5, 5)
        Me.pnlAuditmain.Name = "pnlAuditmain"
        Me.pnlAuditmain.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlAuditmain.Size = New System.Drawing.Size(520, 479)
        Me.pnlAuditmain.TabIndex = 2
        '
        'pnlAuditNote
        '
        Me.pnlAuditNote.Controls.Add(Me.lblATNote)
        Me.pnlAuditNote.Location = New System.Drawing.Point(12, 216)
        Me.pnlAuditNote.Name = "pnlAuditNote"
        Me.pnlAuditNote.Size = New System.Drawing.Size(497, 58)
        Me.pnlAuditNote.TabIndex = 1
        '
        'lblATNote
        '
        Me.lblATNote.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblATNote.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblATNote.Appearance.Options.UseBackColor = True
        Me.lblATNote.Appearance.Options.UseFont = True
        Me.lblATNote.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblATNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblATNote.Location = New System.Drawing.Point(2, 2)
        Me.lblATNote.Name = "lblATNote"
        Me.lblATNote.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.lblATNote.Size = New System.Drawing.Size(493, 54)
        Me.lblATNote.TabIndex = 0
        '
        'pnlAudit
        '
        Me.pnlAudit.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pnlAudit.AppearanceCaption.Options.UseFont = True
        Me.pnlAudit.Controls.Add(Me.btnAuditQuery)
        Me.pnlAudit.Controls.Add(Me.PanelControl8)
        Me.pnlAudit.Controls.Add(Me.LabelControl5)
        Me.pnlAudit.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAudit.Location = New System.Drawing.Point(12, 12)
        Me.pnlAudit.Name = "pnlAudit"
        Me.pnlAudit.Size = New System.Drawing.Size(496, 191)
        Me.pnlAudit.TabIndex = 0
        Me.pnlAudit.Text = "Audit Trail Query"
        '
        'btnAuditQuery
        '
        Me.btnAuditQuery.Location = New System.Drawing.Point(409, 160)
        Me.btnAuditQuery.Name = "btnAuditQuery"
        Me.btnAuditQuery.Size = New System.Drawing.Size(73, 21)
        Me.btnAuditQuery.TabIndex = 19
        Me.btnAuditQuery.Text = "Query..."
        '
        'PanelControl8
        '
        Me.PanelControl8.Controls.Add(Me.cmbAuditUser)
        Me.PanelControl8.Controls.Add(Me.lueUserName)
        Me.PanelControl8.Controls.Add(Me.btnAuditBrowse)
        Me.PanelControl8.Controls.Add(Me.txtDocsLocation)
        Me.PanelControl8.Controls.Add(Me.Label7)
        Me.PanelControl8.Controls.Add(Me.Label6)
        Me.PanelControl8.Controls.Add(Me.dtpTrailFrom)
        Me.PanelControl8.Controls.Add(Me.Label5)
        Me.PanelControl8.Controls.Add(Me.cmbEvents)
        Me.PanelControl8.Controls.Add(Me.Label4)
        Me.PanelControl8.Controls.Add(Me.dtpTrailto)
        Me.PanelControl8.Controls.Add(Me.Label3)
        Me.PanelControl8.Location = New System.Drawing.Point(15, 60)
        Me.PanelControl8.Name = "PanelControl8"
        Me.PanelControl8.Size = New System.Drawing.Size(467, 94)
        Me.PanelControl8.TabIndex = 18
        '
        'cmbAuditUser
        '
        Me.cmbAuditUser.Location = New System.Drawing.Point(92, 34)
        Me.cmbAuditUser.Name = "cmbAuditUser"
        Me.cmbAuditUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAuditUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbAuditUser.Size = New System.Drawing.Size(120, 20)
        Me.cmbAuditUser.TabIndex = 23
        '
        'lueUserName
        '
        Me.lueUserName.Location = New System.Drawing.Point(92, 34)
        Me.lueUserName.MenuManager = Me.bmGuard
        Me.lueUserName.Name = "lueUserName"
        Me.lueUserName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueUserName.Properties.NullText = "Select User"
        Me.lueUserName.Properties.PopupSizeable = False
        Me.lueUserName.Size = New System.Drawing.Size(120, 20)
        Me.lueUserName.TabIndex = 22
        '
        'btnAuditBrowse
        '
        Me.btnAuditBrowse.Location = New System.Drawing.Point(382, 60)
        Me.btnAuditBrowse.Name = "btnAuditBrowse"
        Me.btnAuditBrowse.Size = New System.Drawing.Size(73, 21)
        Me.btnAuditBrowse.TabIndex = 21
        Me.btnAuditBrowse.Text = "Browse..."
        '
        'txtDocsLocation
        '
        Me.txtDocsLocation.Location = New System.Drawing.Point(92, 62)
        Me.txtDocsLocation.MenuManager = Me.bmGuard
        Me.txtDocsLocation.Name = "txtDocsLocation"
        Me.txtDocsLocation.Properties.ReadOnly = True
        Me.txtDocsLocation.Size = New System.Drawing.Size(272, 20)
        Me.txtDocsLocation.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(5, 65)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 16)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Under Location:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Date From:"
        '
        'dtpTrailFrom
        '
        Me.dtpTrailFrom.EditValue = Nothing
        Me.dtpTrailFrom.Location = New System.Drawing.Point(92, 8)
        Me.dtpTrailFrom.Name = "dtpTrailFrom"
        Me.dtpTrailFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTrailFrom.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpTrailFrom.Size = New System.Drawing.Size(120, 20)
        Me.dtpTrailFrom.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(219, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Event:"
        '
        'cmbEvents
        '
        Me.cmbEvents.Location = New System.Drawing.Point(274, 34)
        Me.cmbEvents.Name = "cmbEvents"
        Me.cmbEvents.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbEvents.Properties.Items.AddRange(New Object() {"", "Viewed", "Created", "Copy", "Routed", "Renamed", "Move", "CheckedIn", "CheckedOut", "New Version", "Changed AuditTrail", "Profile and Index Value Changed", "Changed Security", "Changed Owner", "MoveToTrash", "Restore", "PermanentDeleted", "Export", "Create(Scanned)", "Overwritten", "Printed from Preview", "Document Notes Changed"})
        Me.cmbEvents.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbEvents.Size = New System.Drawing.Size(120, 20)
        Me.cmbEvents.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Filter By User:"
        '
        'dtpTrailto
        '
        Me.dtpTrailto.EditValue = Nothing
        Me.dtpTrailto.Location = New System.Drawing.Point(274, 8)
        Me.dtpTrailto.Name = "dtpTrailto"
        Me.dtpTrailto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTrailto.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpTrailto.Size = New System.Drawing.Size(120, 20)
        Me.dtpTrailto.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(218, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Through:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl5.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl5.Location = New System.Drawing.Point(15, 25)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.LabelControl5.Size = New System.Drawing.Size(467, 29)
        Me.LabelControl5.TabIndex = 0
        Me.LabelControl5.Text = "Audit trail query allows Melranex admins and authorized users to query audit log" & _
            "s to monitor document activities."
        '
        'tpGroups
        '
        Me.tpGroups.Controls.Add(Me.gdGroup)
        Me.tpGroups.Controls.Add(Me.cmdAddGroup)
        Me.tpGroups.Controls.Add(Me.cmdEditGroup)
        Me.tpGroups.Controls.Add(Me.cmdDeleteGroup)
        Me.tpGroups.Name = "tpGroups"
        Me.tpGroups.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.tpGroups.Size = New System.Drawing.Size(530, 489)
        Me.tpGroups.Tag = "GROUPS"
        Me.tpGroups.Text = "&Groups"
        '
        'gdGroup
        '
        Me.gdGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdGroup.Location = New System.Drawing.Point(10, 10)
        Me.gdGroup.MainView = Me.gvGroup
        Me.gdGroup.Name = "gdGroup"
        Me.gdGroup.Size = New System.Drawing.Size(510, 444)
        Me.gdGroup.TabIndex = 26
        Me.gdGroup.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroup, Me.gvIndex})
        '
        'gvGroup
        '
        Me.gvGroup.GridControl = Me.gdGroup
        Me.gvGroup.Name = "gvGroup"
        Me.gvGroup.OptionsBehavior.Editable = False
        Me.gvGroup.OptionsCustomization.AllowColumnMoving = False
        Me.gvGroup.OptionsCustomization.AllowFilter = False
        Me.gvGroup.OptionsMenu.EnableColumnMenu = False
        Me.gvGroup.OptionsMenu.EnableFooterMenu = False
        Me.gvGroup.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvGroup.OptionsNavigation.UseTabKey = False
        Me.gvGroup.OptionsView.ShowGroupPanel = False
        Me.gvGroup.OptionsView.ShowIndicator = False
        '
        'gvIndex
        '
        Me.gvIndex.GridControl = Me.gdGroup
        Me.gvIndex.Name = "gvIndex"
        Me.gvIndex.OptionsBehavior.Editable = False
        Me.gvIndex.OptionsCustomization.AllowFilter = False
        Me.gvIndex.OptionsMenu.EnableColumnMenu = False
        Me.gvIndex.OptionsMenu.EnableFooterMenu = False
        Me.gvIndex.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvIndex.OptionsNavigation.UseTabKey = False
        Me.gvIndex.OptionsView.ShowGroupPanel = False
        Me.gvIndex.OptionsView.ShowIndicator = False
        '
        'cmdAddGroup
        '
        Me.cmdAddGroup.Location = New System.Drawing.Point(287, 463)
        Me.cmdAddGroup.Name = "cmdAddGroup"
        Me.cmdAddGroup.Size = New System.Drawing.Size(73, 21)
        Me.cmdAddGroup.TabIndex = 25
        Me.cmdAddGroup.Text = "&New"
        '
        'cmdEditGroup
        '
        Me.cmdEditGroup.Location = New System.Drawing.Point(367, 463)
        Me.cmdEditGroup.Name = "cmdEditGroup"
        Me.cmdEditGroup.Size = New System.Drawing.Size(73, 21)
        Me.cmdEditGroup.TabIndex = 24
        Me.cmdEditGroup.Text = "&Edit"
        '
        'cmdDeleteGroup
        '
        Me.cmdDeleteGroup.Location = New System.Drawing.Point(447, 463)
        Me.cmdDeleteGroup.Name = "cmdDeleteGroup"
        Me.cmdDeleteGroup.Size = New System.Drawing.Size(73, 21)
        Me.cmdDeleteGroup.TabIndex = 23
        Me.cmdDeleteGroup.Text = "&Delete"
        '
        'tpADSetting
        '
        Me.tpADSetting.Controls.Add(Me.pnlADSetting)
        Me.tpADSetting.Name = "tpADSetting"
        Me.tpADSetting.Padding = New System.Windows.Forms.Padding(5)
        Me.tpADSetting.Size = New System.Drawing.Size(530, 489)
        Me.tpADSetting.Tag = "AD"
        Me.tpADSetting.Text = "&ADSetting"
        '
        'pnlADSetting
        '
        Me.pnlADSetting.Controls.Add(Me.grpEnableAD)
        Me.pnlADSetting.Controls.Add(Me.grpADSetting)
        Me.pnlADSetting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlADSetting.Location = New System.Drawing.Point(5, 5)
        Me.pnlADSetting.Name = "pnlADSetting"
        Me.pnlADSetting.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlADSetting.Size = New System.Drawing.Size(520, 479)
        Me.pnlADSetting.TabIndex = 15
        '
        'grpEnableAD
        '
        Me.grpEnableAD.Controls.Add(Me.chkEnableAD)
        Me.grpEnableAD.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpEnableAD.Location = New System.Drawing.Point(12, 12)
        Me.grpEnableAD.Name = "grpEnableAD"
        Me.grpEnableAD.ShowCaption = False
        Me.grpEnableAD.Size = New System.Drawing.Size(496, 32)
        Me.grpEnableAD.TabIndex = 14
        '
        'chkEnableAD
        '
        Me.chkEnableAD.Location = New System.Drawing.Point(8, 8)
        Me.chkEnableAD.MenuManager = Me.bmGuard
        Me.chkEnableAD.Name = "chkEnableAD"
        Me.chkEnableAD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkEnableAD.Properties.Appearance.Options.UseFont = True
        Me.chkEnableAD.Properties.Caption = "Enable Active Directory Integration"
        Me.chkEnableAD.Size = New System.Drawing.Size(224, 18)
        Me.chkEnableAD.TabIndex = 17
        '
        'grpADSetting
        '
        Me.grpADSetting.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpADSetting.AppearanceCaption.Options.UseFont = True
        Me.grpADSetting.Controls.Add(Me.lblADpwdtxt)
        Me.grpADSetting.Controls.Add(Me.lblADUsertxt)
        Me.grpADSetting.Controls.Add(Me.lblADPorttxt)
        Me.grpADSetting.Controls.Add(Me.lblADServertxt)
        Me.grpADSetting.Controls.Add(Me.lblADDomaintxt)
        Me.grpADSetting.Controls.Add(Me.cmdEditADSetting)
        Me.grpADSetting.Controls.Add(Me.lblADDomain)
        Me.grpADSetting.Controls.Add(Me.lblADServerName)
        Me.grpADSetting.Controls.Add(Me.lblADPort)
        Me.grpADSetting.Controls.Add(Me.lblADUser)
        Me.grpADSetting.Controls.Add(Me.lblADPwd)
        Me.grpADSetting.Location = New System.Drawing.Point(12, 54)
        Me.grpADSetting.Name = "grpADSetting"
        Me.grpADSetting.Size = New System.Drawing.Size(497, 221)
        Me.grpADSetting.TabIndex = 13
        Me.grpADSetting.Text = "Active Directory Settings"
        '
        'lblADpwdtxt
        '
        Me.lblADpwdtxt.Enabled = False
        Me.lblADpwdtxt.Location = New System.Drawing.Point(98, 158)
        Me.lblADpwdtxt.Name = "lblADpwdtxt"
        Me.lblADpwdtxt.Size = New System.Drawing.Size(0, 13)
        Me.lblADpwdtxt.TabIndex = 20
        '
        'lblADUsertxt
        '
        Me.lblADUsertxt.Enabled = False
        Me.lblADUsertxt.Location = New System.Drawing.Point(98, 128)
        Me.lblADUsertxt.Name = "lblADUsertxt"
        Me.lblADUsertxt.Size = New System.Drawing.Size(0, 13)
        Me.lblADUsertxt.TabIndex = 19
        '
        'lblADPorttxt
        '
        Me.lblADPorttxt.Enabled = False
        Me.lblADPorttxt.Location = New System.Drawing.Point(98, 98)
        Me.lblADPorttxt.Name = "lblADPorttxt"
        Me.lblADPorttxt.Size = New System.Drawing.Size(0, 13)
        Me.lblADPorttxt.TabIndex = 18
        '
        'lblADServertxt
        '
        Me.lblADServertxt.Enabled = False
        Me.lblADServertxt.Location = New System.Drawing.Point(98, 68)
        Me.lblADServertxt.Name = "lblADServertxt"
        Me.lblADServertxt.Size = New System.Drawing.Size(0, 13)
        Me.lblADServertxt.TabIndex = 17
        '
        'lblADDomaintxt
        '
        Me.lblADDomaintxt.Enabled = False
        Me.lblADDomaintxt.Location = New System.Drawing.Point(98, 41)
        Me.lblADDomaintxt.Name = "lblADDomaintxt"
        Me.lblADDomaintxt.Size = New System.Drawing.Size(0, 13)
        Me.lblADDomaintxt.TabIndex = 16
        '
        'cmdEditADSetting
        '
        Me.cmdEditADSetting.Enabled = False
        Me.cmdEditADSetting.Location = New System.Drawing.Point(403, 187)
        Me.cmdEditADSetting.Name = "cmdEditADSetting"
        Me.cmdEditADSetting.Size = New System.Drawing.Size(73, 21)
        Me.cmdEditADSetting.TabIndex = 15
        Me.cmdEditADSetting.Text = "&Edit"
        '
        'lblADDomain
        '
        Me.lblADDomain.Enabled = False
        Me.lblADDomain.Location = New System.Drawing.Point(12, 39)
        Me.lblADDomain.Name = "lblADDomain"
        Me.lblADDomain.Size = New System.Drawing.Size(56, 13)
        Me.lblADDomain.TabIndex = 1
        Me.lblADDomain.Text = "AD Domain:"
    End Sub

End Class
