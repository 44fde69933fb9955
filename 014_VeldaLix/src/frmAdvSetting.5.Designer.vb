Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvSetting))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.lblDocsNote.Appearance.Options.UseTextOptions = True
        Me.lblDocsNote.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblDocsNote.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDocsNote.Location = New System.Drawing.Point(74, 5)
        Me.lblDocsNote.Name = "lblDocsNote"
        Me.lblDocsNote.Size = New System.Drawing.Size(182, 18)
        Me.lblDocsNote.TabIndex = 0
        Me.lblDocsNote.Text = "<I>When to change ""Logon As"" property</I>"
        '
        'btnRestartAll
        '
        Me.btnRestartAll.ImageIndex = 42
        Me.btnRestartAll.ImageList = Me.imgFolder
        Me.btnRestartAll.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRestartAll.Location = New System.Drawing.Point(442, 334)
        Me.btnRestartAll.Name = "btnRestartAll"
        Me.btnRestartAll.Size = New System.Drawing.Size(73, 21)
        Me.btnRestartAll.TabIndex = 46
        Me.btnRestartAll.Text = "Restart"
        Me.btnRestartAll.ToolTip = "Restart All Services"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lblServerName)
        Me.GroupControl1.Controls.Add(Me.peInfo)
        Me.GroupControl1.Controls.Add(Me.lblServer)
        Me.GroupControl1.Location = New System.Drawing.Point(27, 399)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(500, 33)
        Me.GroupControl1.TabIndex = 42
        Me.GroupControl1.Visible = False
        '
        'lblServerName
        '
        Me.lblServerName.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblServerName.Appearance.Options.UseFont = True
        Me.lblServerName.Location = New System.Drawing.Point(15, 9)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(76, 13)
        Me.lblServerName.TabIndex = 0
        Me.lblServerName.Text = "Server Name:"
        '
        'peInfo
        '
        Me.peInfo.EditValue = resources.GetObject("peInfo.EditValue")
        Me.peInfo.Location = New System.Drawing.Point(213, 5)
        Me.peInfo.Name = "peInfo"
        Me.peInfo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peInfo.Properties.Appearance.Options.UseBackColor = True
        Me.peInfo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peInfo.Properties.ShowMenu = False
        Me.peInfo.Size = New System.Drawing.Size(26, 21)
        ToolTipTitleItem1.Text = "Client Connection Tip"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "This name should be used to connect Melranex clients to this server when they ru" & _
            "n for the first time."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.peInfo.SuperTip = SuperToolTip1
        Me.peInfo.TabIndex = 6
        Me.peInfo.TabStop = True
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblServer.Location = New System.Drawing.Point(101, 9)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(0, 13)
        Me.lblServer.TabIndex = 22
        '
        'btnStopAll
        '
        Me.btnStopAll.ImageList = Me.imgFolder
        Me.btnStopAll.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnStopAll.Location = New System.Drawing.Point(363, 334)
        Me.btnStopAll.Name = "btnStopAll"
        Me.btnStopAll.Size = New System.Drawing.Size(73, 21)
        Me.btnStopAll.TabIndex = 45
        Me.btnStopAll.Text = "Stop All"
        Me.btnStopAll.ToolTip = "Stop All Services"
        '
        'btnStartAll
        '
        Me.btnStartAll.ImageList = Me.imgFolder
        Me.btnStartAll.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnStartAll.Location = New System.Drawing.Point(284, 334)
        Me.btnStartAll.Name = "btnStartAll"
        Me.btnStartAll.Size = New System.Drawing.Size(73, 21)
        Me.btnStartAll.TabIndex = 44
        Me.btnStartAll.Text = "Start All"
        Me.btnStartAll.ToolTip = "Start All Services"
        '
        'hlnkLogOut
        '
        Me.hlnkLogOut.EditValue = "Logout"
        Me.hlnkLogOut.Location = New System.Drawing.Point(548, 138)
        Me.hlnkLogOut.Name = "hlnkLogOut"
        Me.hlnkLogOut.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hlnkLogOut.Properties.Appearance.Options.UseBackColor = True
        Me.hlnkLogOut.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hlnkLogOut.Size = New System.Drawing.Size(48, 18)
        Me.hlnkLogOut.TabIndex = 40
        '
        'pbServerStart
        '
        Me.pbServerStart.EditValue = resources.GetObject("pbServerStart.EditValue")
        Me.pbServerStart.Location = New System.Drawing.Point(534, 194)
        Me.pbServerStart.Name = "pbServerStart"
        Me.pbServerStart.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbServerStart.Properties.Appearance.Options.UseBackColor = True
        Me.pbServerStart.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbServerStart.Properties.ShowMenu = False
        Me.pbServerStart.Size = New System.Drawing.Size(50, 50)
        Me.pbServerStart.TabIndex = 32
        Me.pbServerStart.Visible = False
        '
        'lblServerlable
        '
        Me.lblServerlable.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.lblServerlable.Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lblServerlable.Appearance.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerlable.Appearance.Options.UseBackColor = True
        Me.lblServerlable.Appearance.Options.UseFont = True
        Me.lblServerlable.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblServerlable.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblServerlable.Location = New System.Drawing.Point(0, 0)
        Me.lblServerlable.Name = "lblServerlable"
        Me.lblServerlable.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.lblServerlable.Size = New System.Drawing.Size(530, 48)
        Me.lblServerlable.TabIndex = 43
        Me.lblServerlable.Text = "Melranex Services"
        '
        'pbServerStop
        '
        Me.pbServerStop.EditValue = resources.GetObject("pbServerStop.EditValue")
        Me.pbServerStop.Location = New System.Drawing.Point(530, 196)
        Me.pbServerStop.Name = "pbServerStop"
        Me.pbServerStop.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbServerStop.Properties.Appearance.Options.UseBackColor = True
        Me.pbServerStop.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbServerStop.Properties.ShowMenu = False
        Me.pbServerStop.Size = New System.Drawing.Size(48, 48)
        Me.pbServerStop.TabIndex = 31
        Me.pbServerStop.Visible = False
        '
        'grpOther
        '
        Me.grpOther.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpOther.AppearanceCaption.Options.UseFont = True
        Me.grpOther.Controls.Add(Me.lblusercount)
        Me.grpOther.Controls.Add(Me.hlDetails)
        Me.grpOther.Controls.Add(Me.lblLoggedin)
        Me.grpOther.Location = New System.Drawing.Point(3, 438)
        Me.grpOther.Name = "grpOther"
        Me.grpOther.Size = New System.Drawing.Size(500, 72)
        Me.grpOther.TabIndex = 41
        Me.grpOther.Text = "Logged in Users"
        Me.grpOther.Visible = False
        '
        'lblusercount
        '
        Me.lblusercount.BackColor = System.Drawing.Color.Transparent
        Me.lblusercount.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblusercount.ForeColor = System.Drawing.Color.Black
        Me.lblusercount.Location = New System.Drawing.Point(157, 38)
        Me.lblusercount.Name = "lblusercount"
        Me.lblusercount.Size = New System.Drawing.Size(35, 15)
        Me.lblusercount.TabIndex = 42
        Me.lblusercount.Text = "0"
        '
        'hlDetails
        '
        Me.hlDetails.EditValue = "Details..."
        Me.hlDetails.Location = New System.Drawing.Point(192, 35)
        Me.hlDetails.Name = "hlDetails"
        Me.hlDetails.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hlDetails.Properties.Appearance.Options.UseBackColor = True
        Me.hlDetails.Properties.Appearance.Options.UseBorderColor = True
        Me.hlDetails.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hlDetails.Size = New System.Drawing.Size(48, 18)
        Me.hlDetails.TabIndex = 41
        '
        'lblLoggedin
        '
        Me.lblLoggedin.BackColor = System.Drawing.Color.Transparent
        Me.lblLoggedin.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblLoggedin.ForeColor = System.Drawing.Color.Black
        Me.lblLoggedin.Location = New System.Drawing.Point(16, 38)
        Me.lblLoggedin.Name = "lblLoggedin"
        Me.lblLoggedin.Size = New System.Drawing.Size(138, 15)
        Me.lblLoggedin.TabIndex = 25
        Me.lblLoggedin.Text = "Number of users logged in:"
        '
        'tpRepository
        '
        Me.tpRepository.Controls.Add(Me.gcDatabase)
        Me.tpRepository.Controls.Add(Me.gcRExport)
        Me.tpRepository.Controls.Add(Me.gcDocLoc)
        Me.tpRepository.Controls.Add(Me.gbxOptimization)
        Me.tpRepository.Controls.Add(Me.gcExport)
        Me.tpRepository.Name = "tpRepository"
        Me.tpRepository.Padding = New System.Windows.Forms.Padding(10)
        Me.tpRepository.Size = New System.Drawing.Size(530, 489)
        Me.tpRepository.Tag = "REPOSITORY"
        Me.tpRepository.Text = "&Repository"
        '
        'gcDatabase
        '
        Me.gcDatabase.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcDatabase.AppearanceCaption.Options.UseFont = True
        Me.gcDatabase.Controls.Add(Me.lblDbLoc)
        Me.gcDatabase.Controls.Add(Me.btnDatabse)
        Me.gcDatabase.Controls.Add(Me.txtDatabase)
        Me.gcDatabase.Controls.Add(Me.PanelControl9)
        Me.gcDatabase.Controls.Add(Me.lblP113)
        Me.gcDatabase.Controls.Add(Me.lblP12)
        Me.gcDatabase.Controls.Add(Me.lblP11)
        Me.gcDatabase.Dock = System.Windows.Forms.DockStyle.Top
        Me.gcDatabase.Location = New System.Drawing.Point(10, 10)
        Me.gcDatabase.Name = "gcDatabase"
        Me.gcDatabase.Size = New System.Drawing.Size(510, 103)
        Me.gcDatabase.TabIndex = 13
        Me.gcDatabase.Text = "Database"
        '
        'lblDbLoc
        '
        Me.lblDbLoc.Location = New System.Drawing.Point(99, 49)
        Me.lblDbLoc.Name = "lblDbLoc"
        Me.lblDbLoc.Size = New System.Drawing.Size(154, 13)
        Me.lblDbLoc.TabIndex = 17
        Me.lblDbLoc.Text = "(Server Name\Database Name):"
        '
        'btnDatabse
        '
        Me.btnDatabse.Location = New System.Drawing.Point(426, 38)
        Me.btnDatabse.Name = "btnDatabse"
        Me.btnDatabse.Size = New System.Drawing.Size(73, 21)
        Me.btnDatabse.TabIndex = 16
        Me.btnDatabse.Text = "E&dit..."
        Me.btnDatabse.Visible = False
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New System.Drawing.Point(11, 65)
        Me.txtDatabase.MenuManager = Me.bmGuard
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.txtDatabase.Properties.ReadOnly = True
        Me.txtDatabase.Size = New System.Drawing.Size(488, 22)
        Me.txtDatabase.TabIndex = 15
        '
        'PanelControl9
        '
        Me.PanelControl9.Controls.Add(Me.lblP114)
        Me.PanelControl9.Location = New System.Drawing.Point(11, 94)
        Me.PanelControl9.Name = "PanelControl9"
        Me.PanelControl9.Size = New System.Drawing.Size(488, 63)
        Me.PanelControl9.TabIndex = 14
        Me.PanelControl9.Visible = False
        '
        'lblP114
        '
        Me.lblP114.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblP114.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblP114.Appearance.Options.UseBackColor = True
        Me.lblP114.Appearance.Options.UseFont = True
        Me.lblP114.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblP114.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblP114.Location = New System.Drawing.Point(2, 2)
        Me.lblP114.Name = "lblP114"
        Me.lblP114.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.lblP114.Size = New System.Drawing.Size(484, 59)
        Me.lblP114.TabIndex = 9
        Me.lblP114.Text = resources.GetString("lblP114.Text")
        Me.lblP114.Visible = False
        '
        'lblP113
        '
        Me.lblP113.Location = New System.Drawing.Point(11, 49)
        Me.lblP113.Name = "lblP113"
        Me.lblP113.Size = New System.Drawing.Size(86, 13)
        Me.lblP113.TabIndex = 13
        Me.lblP113.Text = "Current Database"
        '
        'lblP12
        '
        Me.lblP12.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblP12.Appearance.Options.UseFont = True
        Me.lblP12.Location = New System.Drawing.Point(102, 28)
        Me.lblP12.Name = "lblP12"
        Me.lblP12.Size = New System.Drawing.Size(204, 13)
        Me.lblP12.TabIndex = 12
        Me.lblP12.Text = "SQL Server Express installed by Melranex"
        '
        'lblP11
        '
        Me.lblP11.Location = New System.Drawing.Point(11, 28)
        Me.lblP11.Name = "lblP11"
        Me.lblP11.Size = New System.Drawing.Size(77, 13)
        Me.lblP11.TabIndex = 11
        Me.lblP11.Text = "Database Type:"
        '
        'gcRExport
        '
        Me.gcRExport.Controls.Add(Me.lblRealtimeNote)
        Me.gcRExport.Controls.Add(Me.Label1)
        Me.gcRExport.Controls.Add(Me.ceRealtime)
        Me.gcRExport.Controls.Add(Me.btnRealtimeBrowse)
        Me.gcRExport.Controls.Add(Me.TextEdit1)
        Me.gcRExport.Location = New System.Drawing.Point(349, 382)
        Me.gcRExport.Name = "gcRExport"
        Me.gcRExport.Size = New System.Drawing.Size(500, 93)
        Me.gcRExport.TabIndex = 15
        Me.gcRExport.Text = "Realtime Export"
        Me.gcRExport.Visible = False
        '
        'lblRealtimeNote
        '
        Me.lblRealtimeNote.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRealtimeNote.Appearance.Options.UseBackColor = True
        Me.lblRealtimeNote.Location = New System.Drawing.Point(9, 84)
        Me.lblRealtimeNote.Name = "lblRealtimeNote"
        Me.lblRealtimeNote.Size = New System.Drawing.Size(30, 13)
        Me.lblRealtimeNote.TabIndex = 19
        Me.lblRealtimeNote.Text = "Note: "
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(26, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(390, 28)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Export documents in realtime with their original names and folder structure to th" & _
            "e following location:"
        '
        'ceRealtime
        '
        Me.ceRealtime.Location = New System.Drawing.Point(8, 25)
        Me.ceRealtime.MenuManager = Me.bmGuard
        Me.ceRealtime.Name = "ceRealtime"
        Me.ceRealtime.Properties.Caption = ""
        Me.ceRealtime.Size = New System.Drawing.Size(20, 18)
        Me.ceRealtime.TabIndex = 17
        '
        'btnRealtimeBrowse
        '
        Me.btnRealtimeBrowse.Location = New System.Drawing.Point(375, 55)
        Me.btnRealtimeBrowse.Name = "btnRealtimeBrowse"
        Me.btnRealtimeBrowse.Size = New System.Drawing.Size(75, 25)
        Me.btnRealtimeBrowse.TabIndex = 11
        Me.btnRealtimeBrowse.Text = "&Browse..."
        '
        'TextEdit1
        '
        Me.TextEdit1.Location = New System.Drawing.Point(7, 58)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(362, 20)
        Me.TextEdit1.TabIndex = 10
        '
        'gcDocLoc
        '
        Me.gcDocLoc.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcDocLoc.AppearanceCaption.Options.UseFont = True
        Me.gcDocLoc.Controls.Add(Me.cmdRepLocation)
        Me.gcDocLoc.Controls.Add(Me.txtRepository)
        Me.gcDocLoc.Controls.Add(Me.LabelControl9)
        Me.gcDocLoc.Controls.Add(Me.lblRP21)
        Me.gcDocLoc.Location = New System.Drawing.Point(10, 129)
        Me.gcDocLoc.Name = "gcDocLoc"
        Me.gcDocLoc.Size = New System.Drawing.Size(512, 108)
        Me.gcDocLoc.TabIndex = 14
        Me.gcDocLoc.Text = "Repository Location"
        '
        'cmdRepLocation
        '
        Me.cmdRepLocation.Location = New System.Drawing.Point(427, 75)
        Me.cmdRepLocation.Name = "cmdRepLocation"
        Me.cmdRepLocation.Size = New System.Drawing.Size(73, 21)
        Me.cmdRepLocation.TabIndex = 17
        Me.cmdRepLocation.Text = "E&dit..."
        '
        'txtRepository
        '
        Me.txtRepository.Location = New System.Drawing.Point(11, 76)
        Me.txtRepository.MenuManager = Me.bmGuard
        Me.txtRepository.Name = "txtRepository"
        Me.txtRepository.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.txtRepository.Properties.ReadOnly = True
        Me.txtRepository.Size = New System.Drawing.Size(410, 22)
        Me.txtRepository.TabIndex = 16
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(11, 60)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(139, 13)
        Me.LabelControl9.TabIndex = 14
        Me.LabelControl9.Text = "Current Repository Location:"
        '
        'lblRP21
        '
        Me.lblRP21.Appearance.Options.UseTextOptions = True
        Me.lblRP21.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblRP21.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblRP21.Location = New System.Drawing.Point(6, 26)
        Me.lblRP21.Name = "lblRP21"
        Me.lblRP21.Size = New System.Drawing.Size(487, 30)
        Me.lblRP21.TabIndex = 10
        Me.lblRP21.Text = " All files imported into Melranex will be stored under the following repository f" & _
            "older. It is " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " recommended to put this folder closely below the dr" & _
            "ive letter and not inside deep folder structures."
        '
        'gbxOptimization
        '
        Me.gbxOptimization.Controls.Add(Me.lblOptimize)
        Me.gbxOptimization.Controls.Add(Me.cmdOptimize)
        Me.gbxOptimization.Controls.Add(Me.cmbOptInterval)
        Me.gbxOptimization.Controls.Add(Me.cbxOptimize)
        Me.gbxOptimization.Controls.Add(Me.lblOptimization)
        Me.gbxOptimization.Location = New System.Drawing.Point(15, 386)
        Me.gbxOptimization.Name = "gbxOptimization"
        Me.gbxOptimization.Size = New System.Drawing.Size(309, 49)
        Me.gbxOptimization.TabIndex = 4
        Me.gbxOptimization.Text = "Optimization"
        Me.gbxOptimization.Visible = False
        '
        'lblOptimize
        '
        Me.lblOptimize.Location = New System.Drawing.Point(8, 57)
        Me.lblOptimize.Name = "lblOptimize"
        Me.lblOptimize.Size = New System.Drawing.Size(289, 15)
        Me.lblOptimize.TabIndex = 9
        Me.lblOptimize.Text = "Remind me to optimize the documents repository every:"
        '
        'cmdOptimize
        '
        Me.cmdOptimize.Location = New System.Drawing.Point(25, 25)
        Me.cmdOptimize.Name = "cmdOptimize"
        Me.cmdOptimize.Size = New System.Drawing.Size(75, 25)
        Me.cmdOptimize.TabIndex = 6
        Me.cmdOptimize.Text = "&Start Now"
        '
        'cmbOptInterval
        '
        Me.cmbOptInterval.EditValue = "15 Days"
        Me.cmbOptInterval.Location = New System.Drawing.Point(354, 56)
        Me.cmbOptInterval.Name = "cmbOptInterval"
        Me.cmbOptInterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOptInterval.Properties.Items.AddRange(New Object() {"15 Days", "30 Days", "45 Days"})
        Me.cmbOptInterval.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbOptInterval.Size = New System.Drawing.Size(75, 20)
        Me.cmbOptInterval.TabIndex = 8
        '
        'cbxOptimize
        '
        Me.cbxOptimize.Location = New System.Drawing.Point(8, 56)
        Me.cbxOptimize.Name = "cbxOptimize"
        Me.cbxOptimize.Properties.Caption = "Automatically optimize the documents repository every:"
        Me.cbxOptimize.Size = New System.Drawing.Size(320, 18)
        Me.cbxOptimize.TabIndex = 7
        Me.cbxOptimize.Visible = False
        '
        'lblOptimization
        '
        Me.lblOptimization.Location = New System.Drawing.Point(8, 25)
        Me.lblOptimization.Name = "lblOptimization"
        Me.lblOptimization.Size = New System.Drawing.Size(373, 32)
        Me.lblOptimization.TabIndex = 5
        Me.lblOptimization.Text = "Optimizing the documents repository helps keep the application running smoothly a" & _
            "nd frees up unused space."
        '
        'gcExport
        '
        Me.gcExport.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcExport.AppearanceCaption.Options.UseFont = True
        Me.gcExport.Controls.Add(Me.CheckEdit1)
        Me.gcExport.Controls.Add(Me.cmdArchive)
        Me.gcExport.Controls.Add(Me.rbtnArchive)
        Me.gcExport.Controls.Add(Me.lblArchive)
        Me.gcExport.Location = New System.Drawing.Point(10, 252)
        Me.gcExport.Name = "gcExport"
        Me.gcExport.Size = New System.Drawing.Size(511, 58)
        Me.gcExport.TabIndex = 12
        Me.gcExport.Text = "Export Repository"
        '
        'CheckEdit1
        '
        Me.CheckEdit1.Location = New System.Drawing.Point(9, 68)
        Me.CheckEdit1.MenuManager = Me.bmGuard
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = "Export document profile information in XML files (one per folder)"
        Me.CheckEdit1.Size = New System.Drawing.Size(335, 18)
        Me.CheckEdit1.TabIndex = 16
        Me.CheckEdit1.Visible = False
        '
        'cmdArchive
        '
        Me.cmdArchive.Location = New System.Drawing.Point(426, 28)
        Me.cmdArchive.Name = "cmdArchive"
        Me.cmdArchive.Size = New System.Drawing.Size(73, 21)
        Me.cmdArchive.TabIndex = 15
        Me.cmdArchive.Text = "&Export"
        '
        'rbtnArchive
        '
        Me.rbtnArchive.Location = New System.Drawing.Point(16, 41)
        Me.rbtnArchive.Name = "rbtnArchive"
        Me.rbtnArchive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnArchive.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnArchive.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnArchive.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CD/DVD", False), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Hard Drive")})
        Me.rbtnArchive.Size = New System.Drawing.Size(152, 23)
        Me.rbtnArchive.TabIndex = 14
        Me.rbtnArchive.Visible = False
        '
        'lblArchive
        '
        Me.lblArchive.Location = New System.Drawing.Point(8, 30)
        Me.lblArchive.Name = "lblArchive"
        Me.lblArchive.Size = New System.Drawing.Size(374, 16)
        Me.lblArchive.TabIndex = 13
        Me.lblArchive.Text = "Export the entire documents repository in a hierarchical folder structure "
        '
        'tpUsers
        '
        Me.tpUsers.Controls.Add(Me.tcUsers)
        Me.tpUsers.Name = "tpUsers"
        Me.tpUsers.Padding = New System.Windows.Forms.Padding(10, 10, 5, 10)
        Me.tpUsers.Size = New System.Drawing.Size(530, 489)
        Me.tpUsers.Tag = "USER"
        Me.tpUsers.Text = "&Users"
        '
        'tcUsers
        '
        Me.tcUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcUsers.Location = New System.Drawing.Point(10, 10)
        Me.tcUsers.Name = "tcUsers"
        Me.tcUsers.SelectedTabPage = Me.tpAllUsers
        Me.tcUsers.Size = New System.Drawing.Size(515, 469)
        Me.tcUsers.TabIndex = 1
        Me.tcUsers.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpAllUsers, Me.tpADUsers})
        '
        'tpAllUsers
        '
        Me.tpAllUsers.Controls.Add(Me.gdUsers)
        Me.tpAllUsers.Controls.Add(Me.cmdAddUser)
        Me.tpAllUsers.Controls.Add(Me.cmdEditUser)
        Me.tpAllUsers.Controls.Add(Me.cmdDeleteUser)
        Me.tpAllUsers.Name = "tpAllUsers"
        Me.tpAllUsers.Padding = New System.Windows.Forms.Padding(0, 0, 0, 35)
        Me.tpAllUsers.Size = New System.Drawing.Size(507, 440)
        Me.tpAllUsers.Tag = "Users"
        Me.tpAllUsers.Text = "All Users"
        '
        'gdUsers
        '
        Me.gdUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdUsers.Location = New System.Drawing.Point(0, 0)
        Me.gdUsers.MainView = Me.gvUsers
        Me.gdUsers.Name = "gdUsers"
        Me.gdUsers.Size = New System.Drawing.Size(507, 405)
        Me.gdUsers.TabIndex = 16
        Me.gdUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUsers})
        '
        'gvUsers
        '
        Me.gvUsers.GridControl = Me.gdUsers
        Me.gvUsers.Name = "gvUsers"
        Me.gvUsers.OptionsBehavior.Editable = False
        Me.gvUsers.OptionsCustomization.AllowColumnMoving = False
        Me.gvUsers.OptionsCustomization.AllowFilter = False
        Me.gvUsers.OptionsMenu.EnableColumnMenu = False
        Me.gvUsers.OptionsMenu.EnableFooterMenu = False
        Me.gvUsers.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvUsers.OptionsNavigation.UseTabKey = False
        Me.gvUsers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvUsers.OptionsView.ShowGroupPanel = False
        Me.gvUsers.OptionsView.ShowIndicator = False
        '
        'cmdAddUser
        '
        Me.cmdAddUser.Location = New System.Drawing.Point(266, 411)
        Me.cmdAddUser.Name = "cmdAddUser"
        Me.cmdAddUser.Size = New System.Drawing.Size(73, 21)
        Me.cmdAddUser.TabIndex = 25
        Me.cmdAddUser.Text = "&New"
        '
        'cmdEditUser
        '
        Me.cmdEditUser.Location = New System.Drawing.Point(346, 411)
        Me.cmdEditUser.Name = "cmdEditUser"
        Me.cmdEditUser.Size = New System.Drawing.Size(73, 21)
        Me.cmdEditUser.TabIndex = 24
        Me.cmdEditUser.Text = "&Edit"
        '
        'cmdDeleteUser
        '
        Me.cmdDeleteUser.Location = New System.Drawing.Point(426, 411)
        Me.cmdDeleteUser.Name = "cmdDeleteUser"
        Me.cmdDeleteUser.Size = New System.Drawing.Size(73, 21)
        Me.cmdDeleteUser.TabIndex = 23
        Me.cmdDeleteUser.Text = "&Delete"
        '
        'tpADUsers
        '
        Me.tpADUsers.Controls.Add(Me.cmdAddADUsers)
        Me.tpADUsers.Controls.Add(Me.gdADUsers)
        Me.tpADUsers.Name = "tpADUsers"
        Me.tpADUsers.Padding = New System.Windows.Forms.Padding(0, 0, 0, 35)
        Me.tpADUsers.Size = New System.Drawing.Size(507, 440)
        Me.tpADUsers.Tag = "AD Users"
        Me.tpADUsers.Text = "AD Users"
        '
        'cmdAddADUsers
        '
        Me.cmdAddADUsers.Location = New System.Drawing.Point(426, 411)
        Me.cmdAddADUsers.Name = "cmdAddADUsers"
        Me.cmdAddADUsers.Size = New System.Drawing.Size(73, 21)
        Me.cmdAddADUsers.TabIndex = 9
        Me.cmdAddADUsers.Text = "&Add"
        '
        'gdADUsers
        '
        Me.gdADUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdADUsers.Location = New System.Drawing.Point(0, 0)
        Me.gdADUsers.MainView = Me.gvADUsers
        Me.gdADUsers.Name = "gdADUsers"
        Me.gdADUsers.Size = New System.Drawing.Size(507, 405)
        Me.gdADUsers.TabIndex = 8
        Me.gdADUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvADUsers})
        '
        'gvADUsers
        '
        Me.gvADUsers.GridControl = Me.gdADUsers
        Me.gvADUsers.Name = "gvADUsers"
        Me.gvADUsers.OptionsBehavior.Editable = False
        Me.gvADUsers.OptionsCustomization.AllowColumnMoving = False
        Me.gvADUsers.OptionsCustomization.AllowFilter = False
        Me.gvADUsers.OptionsMenu.EnableColumnMenu = False
        Me.gvADUsers.OptionsMenu.EnableFooterMenu = False
        Me.gvADUsers.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvADUsers.OptionsNavigation.UseTabKey = False
        Me.gvADUsers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvADUsers.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvADUsers.OptionsView.ShowGroupPanel = False
        Me.gvADUsers.OptionsView.ShowIndicator = False
        '
        'tpProfile
        '
        Me.tpProfile.Controls.Add(Me.tcProfileProperty)
        Me.tpProfile.Name = "tpProfile"
        Me.tpProfile.Padding = New System.Windows.Forms.Padding(5)
        Me.tpProfile.Size = New System.Drawing.Size(530, 489)
        Me.tpProfile.Tag = "PROFILE"
        Me.tpProfile.Text = "&Profiles/Indexes"
        '
        'tcProfileProperty
        '
        Me.tcProfileProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcProfileProperty.Location = New System.Drawing.Point(5, 5)
        Me.tcProfileProperty.Name = "tcProfileProperty"
        Me.tcProfileProperty.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.tcProfileProperty.SelectedTabPage = Me.XtraTabPage1
        Me.tcProfileProperty.Size = New System.Drawing.Size(520, 479)
        Me.tcProfileProperty.TabIndex = 0
        Me.tcProfileProperty.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage3})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.cmdAddProf)
        Me.XtraTabPage1.Controls.Add(Me.cmdEditProf)
        Me.XtraTabPage1.Controls.Add(Me.cmdDeleteProf)
        Me.XtraTabPage1.Controls.Add(Me.gdProfile)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.XtraTabPage1.Size = New System.Drawing.Size(512, 450)
        Me.XtraTabPage1.Text = "Profiles"
        '
        'cmdAddProf
        '
        Me.cmdAddProf.Location = New System.Drawing.Point(271, 422)
        Me.cmdAddProf.Name = "cmdAddProf"
        Me.cmdAddProf.Size = New System.Drawing.Size(73, 21)
        Me.cmdAddProf.TabIndex = 28
        Me.cmdAddProf.Text = "&New"
        '
        'cmdEditProf
        '
        Me.cmdEditProf.Location = New System.Drawing.Point(351, 422)
        Me.cmdEditProf.Name = "cmdEditProf"
        Me.cmdEditProf.Size = New System.Drawing.Size(73, 21)
        Me.cmdEditProf.TabIndex = 27
        Me.cmdEditProf.Text = "&Edit"
        '
        'cmdDeleteProf
        '
        Me.cmdDeleteProf.Location = New System.Drawing.Point(431, 422)
        Me.cmdDeleteProf.Name = "cmdDeleteProf"
        Me.cmdDeleteProf.Size = New System.Drawing.Size(73, 21)
        Me.cmdDeleteProf.TabIndex = 26
        Me.cmdDeleteProf.Text = "&Delete"
        '
        'gdProfile
        '
        Me.gdProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdProfile.Location = New System.Drawing.Point(10, 10)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(492, 405)
        Me.gdProfile.TabIndex = 2
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsCustomization.AllowColumnMoving = False
        Me.gvProfile.OptionsCustomization.AllowFilter = False
        Me.gvProfile.OptionsCustomization.AllowGroup = False
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfile.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Controls.Add(Me.cmdAddProp)
        Me.XtraTabPage3.Controls.Add(Me.cmdEditProp)
        Me.XtraTabPage3.Controls.Add(Me.cmdDelProp)
        Me.XtraTabPage3.Controls.Add(Me.gdProperty)
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.XtraTabPage3.Size = New System.Drawing.Size(512, 450)
        Me.XtraTabPage3.Text = "Indexes"
        '
        'cmdAddProp
        '
        Me.cmdAddProp.Location = New System.Drawing.Point(271, 422)
        Me.cmdAddProp.Name = "cmdAddProp"
        Me.cmdAddProp.Size = New System.Drawing.Size(73, 21)
        Me.cmdAddProp.TabIndex = 31
        Me.cmdAddProp.Text = "&New"
        '
        'cmdEditProp
        '
        Me.cmdEditProp.Location = New System.Drawing.Point(351, 422)
        Me.cmdEditProp.Name = "cmdEditProp"
        Me.cmdEditProp.Size = New System.Drawing.Size(73, 21)
        Me.cmdEditProp.TabIndex = 30
        Me.cmdEditProp.Text = "&Edit"
        '
        'cmdDelProp
        '
        Me.cmdDelProp.Location = New System.Drawing.Point(431, 422)
        Me.cmdDelProp.Name = "cmdDelProp"
        Me.cmdDelProp.Size = New System.Drawing.Size(73, 21)
        Me.cmdDelProp.TabIndex = 29
        Me.cmdDelProp.Text = "&Delete"
        '
        'gdProperty
        '
        Me.gdProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdProperty.Location = New System.Drawing.Point(10, 10)
        Me.gdProperty.MainView = Me.gvProperty
        Me.gdProperty.Name = "gdProperty"
        Me.gdProperty.Size = New System.Drawing.Size(492, 405)
        Me.gdProperty.TabIndex = 0
        Me.gdProperty.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProperty})
        '
        'gvProperty
        '
        Me.gvProperty.GridControl = Me.gdProperty
        Me.gvProperty.Name = "gvProperty"
        Me.gvProperty.OptionsCustomization.AllowColumnMoving = False
        Me.gvProperty.OptionsCustomization.AllowFilter = False
        Me.gvProperty.OptionsCustomization.AllowGroup = False
        Me.gvProperty.OptionsMenu.EnableColumnMenu = False
        Me.gvProperty.OptionsMenu.EnableFooterMenu = False
        Me.gvProperty.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProperty.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvProperty.OptionsView.ShowGroupPanel = False
        Me.gvProperty.OptionsView.ShowIndicator = False
        '
        'tpClient
        '
        Me.tpClient.Controls.Add(Me.gpUser)
        Me.tpClient.Name = "tpClient"
        Me.tpClient.Padding = New System.Windows.Forms.Padding(10)
        Me.tpClient.Size = New System.Drawing.Size(530, 489)
        Me.tpClient.Tag = "CLIENT"
        Me.tpClient.Text = "&Clients"
        '
        'gpUser
        '
        Me.gpUser.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gpUser.AppearanceCaption.Options.UseFont = True
        Me.gpUser.Controls.Add(Me.btnDelete)
        Me.gpUser.Controls.Add(Me.gdUserList)
    End Sub

End Class
