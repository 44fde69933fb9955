Namespace ZenvaVan
Partial Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    ' NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewTask))
        Me.gbxTaskProperties = New DevExpress.XtraEditors.GroupControl
        Me.gdIcon = New DevExpress.XtraGrid.GridControl
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.lblAssignby = New DevExpress.XtraEditors.LabelControl
        Me.lnkAddDoc = New DevExpress.XtraEditors.HyperLinkEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.pnlTaskAssignor = New DevExpress.XtraEditors.PanelControl
        Me.txtTaskTitle = New DevExpress.XtraEditors.MemoEdit
        Me.lblPriority = New DevExpress.XtraEditors.LabelControl
        Me.rbtnPriority = New DevExpress.XtraEditors.RadioGroup
        Me.dtpDueDate = New DevExpress.XtraEditors.DateEdit
        Me.lblDueDate = New DevExpress.XtraEditors.LabelControl
        Me.lblTaskTitle = New DevExpress.XtraEditors.LabelControl
        Me.pnlTaskAssignee = New DevExpress.XtraEditors.PanelControl
        Me.rbtnPriority1 = New DevExpress.XtraEditors.LabelControl
        Me.dtpDueDate1 = New DevExpress.XtraEditors.LabelControl
        Me.txtTaskTitle1 = New DevExpress.XtraEditors.MemoEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.miOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.miCheckOut = New DevExpress.XtraBars.BarButtonItem()
        Me.miCheckIn = New DevExpress.XtraBars.BarButtonItem()
        Me.miRequestCheckIn = New DevExpress.XtraBars.BarButtonItem()
        Me.btnRemove = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDocuments = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.gbxReminder = New DevExpress.XtraEditors.GroupControl
        Me.pnlReminder = New DevExpress.XtraEditors.PanelControl
        Me.dtpReminderTime = New DevExpress.XtraEditors.TimeEdit
        Me.lblTime = New DevExpress.XtraEditors.LabelControl
        Me.lblReminderDate = New DevExpress.XtraEditors.LabelControl
        Me.dtpReminderDate = New DevExpress.XtraEditors.DateEdit
        Me.cbxReminder = New DevExpress.XtraEditors.CheckEdit
        Me.gbxTaskRecurrence = New DevExpress.XtraEditors.GroupControl
        Me.cbxRepeatTask = New DevExpress.XtraEditors.CheckEdit
        Me.rbtnTaskRecurrence = New DevExpress.XtraEditors.RadioGroup
        Me.gbxTaskAllocation = New DevExpress.XtraEditors.GroupControl
        Me.cmdRemoveAllMembers = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveMember = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddMember = New DevExpress.XtraEditors.SimpleButton
        Me.clbUsers = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.lbTaskMembers = New DevExpress.XtraEditors.ListBoxControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.rbtnUsers = New DevExpress.XtraEditors.RadioGroup
        Me.lblEditMembers = New System.Windows.Forms.LinkLabel
        Me.lbUsers = New DevExpress.XtraEditors.ListBoxControl
        Me.cmdAddAllMembers = New DevExpress.XtraEditors.SimpleButton
        Me.gbxNotesEvents = New DevExpress.XtraEditors.GroupControl
        Me.pictNotesExpand = New DevExpress.XtraEditors.PictureEdit
        Me.gdNotes = New DevExpress.XtraGrid.GridControl
        Me.gvNotes = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.chkMarkDonePersonal = New DevExpress.XtraEditors.CheckEdit
        Me.pnlTask = New DevExpress.XtraEditors.PanelControl
        Me.pnlReminaderMain = New DevExpress.XtraEditors.PanelControl
        Me.pnlRecc = New DevExpress.XtraEditors.PanelControl
        Me.pnlAlloc = New DevExpress.XtraEditors.PanelControl
        Me.grpNextAction = New DevExpress.XtraEditors.GroupControl
        Me.chkForwardTo = New DevExpress.XtraEditors.CheckEdit
        Me.chkMarkDone = New DevExpress.XtraEditors.CheckEdit
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.txtForwardedNote = New DevExpress.XtraEditors.MemoEdit
        Me.cmbForwardUser = New DevExpress.XtraEditors.ComboBoxEdit
        Me.pnlNotes = New DevExpress.XtraEditors.PanelControl
        Me.pnlButton = New DevExpress.XtraEditors.PanelControl
        Me.btnAddnotes = New DevExpress.XtraEditors.SimpleButton
        CType(Me.gbxTaskProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskProperties.SuspendLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkAddDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTaskAssignor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTaskAssignor.SuspendLayout()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTaskAssignee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTaskAssignee.SuspendLayout()
        CType(Me.txtTaskTitle1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReminder.SuspendLayout()
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReminder.SuspendLayout()
        CType(Me.dtpReminderTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReminderDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReminderDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxReminder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTaskRecurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskRecurrence.SuspendLayout()
        CType(Me.cbxRepeatTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnTaskRecurrence.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTaskAllocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskAllocation.SuspendLayout()
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbTaskMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.rbtnUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxNotesEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxNotesEvents.SuspendLayout()
        CType(Me.pictNotesExpand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMarkDonePersonal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTask.SuspendLayout()
        CType(Me.pnlReminaderMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReminaderMain.SuspendLayout()
        CType(Me.pnlRecc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecc.SuspendLayout()
        CType(Me.pnlAlloc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlloc.SuspendLayout()
        CType(Me.grpNextAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNextAction.SuspendLayout()
        CType(Me.chkForwardTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMarkDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtForwardedNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbForwardUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNotes.SuspendLayout()
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxTaskProperties
        '
        Me.gbxTaskProperties.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbxTaskProperties.AppearanceCaption.Options.UseFont = True
        Me.gbxTaskProperties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskProperties.Controls.Add(Me.gdIcon)
        Me.gbxTaskProperties.Controls.Add(Me.lblAssignby)
        Me.gbxTaskProperties.Controls.Add(Me.lnkAddDoc)
        Me.gbxTaskProperties.Controls.Add(Me.LabelControl4)
        Me.gbxTaskProperties.Controls.Add(Me.pnlTaskAssignor)
        Me.gbxTaskProperties.Controls.Add(Me.pnlTaskAssignee)
        Me.gbxTaskProperties.Location = New System.Drawing.Point(8, 5)
        Me.gbxTaskProperties.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbxTaskProperties.Name = "gbxTaskProperties"
        Me.gbxTaskProperties.Size = New System.Drawing.Size(540, 173)
        Me.gbxTaskProperties.TabIndex = 0
        Me.gbxTaskProperties.Text = "Task Properties"
        '
        'gdIcon
        '
        Me.gdIcon.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gdIcon.Location = New System.Drawing.Point(6, 137)
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.Size = New System.Drawing.Size(528, 32)
        Me.gdIcon.TabIndex = 2020
        Me.gdIcon.TabStop = False
        Me.gdIcon.ToolTipController = Me.ToolTipController1
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon})
        '
        'layoutIcon
        '
        Me.layoutIcon.ActiveFilterEnabled = False
        Me.layoutIcon.Appearance.Card.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.layoutIcon.Appearance.Card.Options.UseBackColor = True
        Me.layoutIcon.Appearance.FieldValue.BackColor = System.Drawing.Color.Transparent
        Me.layoutIcon.Appearance.FieldValue.Options.UseBackColor = True
        Me.layoutIcon.Appearance.ViewBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.layoutIcon.Appearance.ViewBackground.Options.UseBackColor = True
        Me.layoutIcon.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.layoutIcon.CardHorzInterval = 0
        Me.layoutIcon.CardMinSize = New System.Drawing.Size(16, 16)
        Me.layoutIcon.CardVertInterval = 0
        Me.layoutIcon.DetailHeight = 50
        Me.layoutIcon.GridControl = Me.gdIcon
        Me.layoutIcon.Name = "layoutIcon"
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Horizontal
        Me.layoutIcon.OptionsSelection.MultiSelect = True
        Me.layoutIcon.OptionsView.AllowHotTrackFields = False
        Me.layoutIcon.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.layoutIcon.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.layoutIcon.OptionsView.ShowCardCaption = False
        Me.layoutIcon.OptionsView.ShowCardExpandButton = False
        Me.layoutIcon.OptionsView.ShowCardLines = False
        Me.layoutIcon.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.layoutIcon.OptionsView.ShowHeaderPanel = False
        Me.layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.layoutIcon.PaintStyleName = "Office2003"
        Me.layoutIcon.SynchronizeClones = False
        Me.layoutIcon.TemplateCard = Me.layoutIconCard
        '
        'layoutIconCard
        '
        Me.layoutIconCard.ExpandButtonLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.layoutIconCard.GroupBordersVisible = False
        Me.layoutIconCard.Name = "layoutViewTemplateCard"
        Me.layoutIconCard.OptionsItemText.TextToControlDistance = 5
        '
        'lblAssignby
        '
        Me.lblAssignby.Location = New System.Drawing.Point(324, 114)
        Me.lblAssignby.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblAssignby.Name = "lblAssignby"
        Me.lblAssignby.Size = New System.Drawing.Size(62, 13)
        Me.lblAssignby.TabIndex = 2053
        Me.lblAssignby.Text = "Assigned by:"
        '
        'lnkAddDoc
        '
        Me.lnkAddDoc.EditValue = "Add..."
        Me.lnkAddDoc.Location = New System.Drawing.Point(163, 113)
        Me.lnkAddDoc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lnkAddDoc.Name = "lnkAddDoc"
        Me.lnkAddDoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkAddDoc.Properties.Appearance.Options.UseBackColor = True
        Me.lnkAddDoc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkAddDoc.Size = New System.Drawing.Size(58, 18)
        Me.lnkAddDoc.TabIndex = 1
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Options.UseTextOptions = True
        Me.LabelControl4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl4.Location = New System.Drawing.Point(10, 116)
        Me.LabelControl4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(112, 13)
        Me.LabelControl4.TabIndex = 2041
        Me.LabelControl4.Text = "Associated Documents:"
        '
        'pnlTaskAssignor
        '
        Me.pnlTaskAssignor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTaskAssignor.Controls.Add(Me.txtTaskTitle)
        Me.pnlTaskAssignor.Controls.Add(Me.lblPriority)
        Me.pnlTaskAssignor.Controls.Add(Me.rbtnPriority)
        Me.pnlTaskAssignor.Controls.Add(Me.dtpDueDate)
        Me.pnlTaskAssignor.Controls.Add(Me.lblDueDate)
        Me.pnlTaskAssignor.Controls.Add(Me.lblTaskTitle)
        Me.pnlTaskAssignor.Location = New System.Drawing.Point(3, 24)
        Me.pnlTaskAssignor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlTaskAssignor.Name = "pnlTaskAssignor"
        Me.pnlTaskAssignor.Size = New System.Drawing.Size(532, 86)
        Me.pnlTaskAssignor.TabIndex = 0
        '
        'txtTaskTitle
        '
        Me.txtTaskTitle.EditValue = ""
        Me.txtTaskTitle.Location = New System.Drawing.Point(80, 5)
        Me.txtTaskTitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTaskTitle.Name = "txtTaskTitle"
        Me.txtTaskTitle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txtTaskTitle.Size = New System.Drawing.Size(439, 49)
        Me.txtTaskTitle.TabIndex = 0
        '
        'lblPriority
        '
        Me.lblPriority.Location = New System.Drawing.Point(320, 64)
        Me.lblPriority.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(38, 13)
        Me.lblPriority.TabIndex = 2043
        Me.lblPriority.Text = "Priority:"
        '
        'rbtnPriority
        '
        Me.rbtnPriority.Location = New System.Drawing.Point(378, 60)
        Me.rbtnPriority.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtnPriority.Name = "rbtnPriority"
        Me.rbtnPriority.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnPriority.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnPriority.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnPriority.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "High"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Normal")})
        Me.rbtnPriority.Size = New System.Drawing.Size(148, 21)
        Me.rbtnPriority.TabIndex = 2
        '
        'dtpDueDate
        '
        Me.dtpDueDate.EditValue = New Date(2005, 8, 10, 18, 15, 42, 687)
        Me.dtpDueDate.Location = New System.Drawing.Point(80, 61)
        Me.dtpDueDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpDueDate.Name = "dtpDueDate"
        Me.dtpDueDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDueDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.dtpDueDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpDueDate.TabIndex = 1
        '
        'lblDueDate
        '
        Me.lblDueDate.Appearance.Options.UseTextOptions = True
        Me.lblDueDate.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblDueDate.Location = New System.Drawing.Point(21, 64)
        Me.lblDueDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(49, 13)
        Me.lblDueDate.TabIndex = 2040
        Me.lblDueDate.Text = "Due Date:"
        '
        'lblTaskTitle
        '
        Me.lblTaskTitle.Location = New System.Drawing.Point(44, 3)
        Me.lblTaskTitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblTaskTitle.Name = "lblTaskTitle"
        Me.lblTaskTitle.Size = New System.Drawing.Size(26, 13)
        Me.lblTaskTitle.TabIndex = 2039
        Me.lblTaskTitle.Text = "Task:"
        '
        'pnlTaskAssignee
        '
        Me.pnlTaskAssignee.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTaskAssignee.Controls.Add(Me.rbtnPriority1)
        Me.pnlTaskAssignee.Controls.Add(Me.dtpDueDate1)
        Me.pnlTaskAssignee.Controls.Add(Me.txtTaskTitle1)
        Me.pnlTaskAssignee.Controls.Add(Me.LabelControl1)
        Me.pnlTaskAssignee.Controls.Add(Me.LabelControl2)
        Me.pnlTaskAssignee.Controls.Add(Me.LabelControl3)
        Me.pnlTaskAssignee.Location = New System.Drawing.Point(3, 25)
        Me.pnlTaskAssignee.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlTaskAssignee.Name = "pnlTaskAssignee"
        Me.pnlTaskAssignee.Size = New System.Drawing.Size(533, 84)
        Me.pnlTaskAssignee.TabIndex = 208
        '
        'rbtnPriority1
        '
        Me.rbtnPriority1.Location = New System.Drawing.Point(375, 63)
        Me.rbtnPriority1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtnPriority1.Name = "rbtnPriority1"
        Me.rbtnPriority1.Size = New System.Drawing.Size(38, 13)
        Me.rbtnPriority1.TabIndex = 2052
        Me.rbtnPriority1.Text = "Priority:"
        '
        'dtpDueDate1
        '
        Me.dtpDueDate1.Appearance.Options.UseTextOptions = True
        Me.dtpDueDate1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.dtpDueDate1.Location = New System.Drawing.Point(79, 63)
        Me.dtpDueDate1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpDueDate1.Name = "dtpDueDate1"
        Me.dtpDueDate1.Size = New System.Drawing.Size(49, 13)
        Me.dtpDueDate1.TabIndex = 0
        Me.dtpDueDate1.Text = "Due Date:"
        '
        'txtTaskTitle1
        '
        Me.txtTaskTitle1.EditValue = ""
        Me.txtTaskTitle1.Location = New System.Drawing.Point(79, 6)
        Me.txtTaskTitle1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTaskTitle1.Name = "txtTaskTitle1"
        Me.txtTaskTitle1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtTaskTitle1.Properties.ReadOnly = True
        Me.txtTaskTitle1.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtTaskTitle1.Size = New System.Drawing.Size(446, 48)
        Me.txtTaskTitle1.TabIndex = 20250
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(324, 63)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl1.TabIndex = 2050
        Me.LabelControl1.Text = "Priority:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl2.Location = New System.Drawing.Point(14, 63)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl2.TabIndex = 2049
        Me.LabelControl2.Text = "Due Date:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(42, 7)
        Me.LabelControl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(26, 13)
        Me.LabelControl3.TabIndex = 2048
        Me.LabelControl3.Text = "Task:"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.miOpen, Me.miCheckOut, Me.miCheckIn, Me.miRequestCheckIn, Me.btnRemove})
        Me.BarManager1.MaxItemId = 5
        '
        'barDockControlTop
        '
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        '
        'miOpen
        '
        Me.miOpen.Caption = "&Open"
        Me.miOpen.Id = 0
        Me.miOpen.Name = "miOpen"
        '
        'miCheckOut
        '
        Me.miCheckOut.Caption = "Chec&k Out"
        Me.miCheckOut.Id = 1
        Me.miCheckOut.Name = "miCheckOut"
        '
        'miCheckIn
        '
        Me.miCheckIn.Caption = "Check &In"
        Me.miCheckIn.Id = 2
        Me.miCheckIn.Name = "miCheckIn"
        '
        'miRequestCheckIn
        '
        Me.miRequestCheckIn.Caption = "&Request Check In"
        Me.miRequestCheckIn.Id = 3
        Me.miRequestCheckIn.Name = "miRequestCheckIn"
        '
        'btnRemove
        '
        Me.btnRemove.Caption = "Remo&ve"
        Me.btnRemove.Id = 4
        Me.btnRemove.Name = "btnRemove"
        '
        'popupDocuments
        '
        Me.popupDocuments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.miRequestCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRemove)})
        Me.popupDocuments.Manager = Me.BarManager1
        Me.popupDocuments.Name = "popupDocuments"
        '
        'gbxReminder
        '
        Me.gbxReminder.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbxReminder.AppearanceCaption.Options.UseFont = True
        Me.gbxReminder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxReminder.Controls.Add(Me.pnlReminder)
        Me.gbxReminder.Controls.Add(Me.cbxReminder)
        Me.gbxReminder.Location = New System.Drawing.Point(8, 5)
        Me.gbxReminder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbxReminder.Name = "gbxReminder"
        Me.gbxReminder.Size = New System.Drawing.Size(540, 82)
        Me.gbxReminder.TabIndex = 0
        Me.gbxReminder.TabStop = True
        Me.gbxReminder.Text = "Reminder"
        '
        'pnlReminder
        '
        Me.pnlReminder.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlReminder.Appearance.Options.UseBackColor = True
        Me.pnlReminder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlReminder.Controls.Add(Me.dtpReminderTime)
        Me.pnlReminder.Controls.Add(Me.lblTime)
        Me.pnlReminder.Controls.Add(Me.lblReminderDate)
        Me.pnlReminder.Controls.Add(Me.dtpReminderDate)
        Me.pnlReminder.Enabled = False
        Me.pnlReminder.Location = New System.Drawing.Point(112, 33)
        Me.pnlReminder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlReminder.Name = "pnlReminder"
        Me.pnlReminder.Size = New System.Drawing.Size(327, 33)
        Me.pnlReminder.TabIndex = 1
        '
        'dtpReminderTime
        '
        Me.dtpReminderTime.EditValue = Nothing
        Me.dtpReminderTime.Location = New System.Drawing.Point(207, 6)
        Me.dtpReminderTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpReminderTime.Name = "dtpReminderTime"
        Me.dtpReminderTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.dtpReminderTime.Properties.DisplayFormat.FormatString = "hh:mm tt"
        Me.dtpReminderTime.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dtpReminderTime.Properties.EditFormat.FormatString = "d"
        Me.dtpReminderTime.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpReminderTime.Properties.Mask.EditMask = "t"
        Me.dtpReminderTime.Size = New System.Drawing.Size(84, 20)
        Me.dtpReminderTime.TabIndex = 1
        '
        'lblTime
        '
        Me.lblTime.Location = New System.Drawing.Point(164, 9)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(40, 13)
        Me.lblTime.TabIndex = 206
        Me.lblTime.Text = "At Time:"
        '
        'lblReminderDate
        '
        Me.lblReminderDate.Location = New System.Drawing.Point(9, 9)
        Me.lblReminderDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblReminderDate.Name = "lblReminderDate"
        Me.lblReminderDate.Size = New System.Drawing.Size(27, 13)
        Me.lblReminderDate.TabIndex = 205
        Me.lblReminderDate.Text = "Date:"
        '
        'dtpReminderDate
        '
        Me.dtpReminderDate.EditValue = Nothing
        Me.dtpReminderDate.Location = New System.Drawing.Point(38, 6)
        Me.dtpReminderDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpReminderDate.Name = "dtpReminderDate"
        Me.dtpReminderDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpReminderDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.dtpReminderDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpReminderDate.TabIndex = 0
        '
        'cbxReminder
        '
        Me.cbxReminder.Location = New System.Drawing.Point(28, 40)
        Me.cbxReminder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxReminder.Name = "cbxReminder"
        Me.cbxReminder.Properties.Caption = "Reminder"
        Me.cbxReminder.Size = New System.Drawing.Size(84, 19)
        Me.cbxReminder.TabIndex = 0
        '
        'gbxTaskRecurrence
        '
        Me.gbxTaskRecurrence.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbxTaskRecurrence.AppearanceCaption.Options.UseFont = True
        Me.gbxTaskRecurrence.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskRecurrence.Controls.Add(Me.cbxRepeatTask)
        Me.gbxTaskRecurrence.Controls.Add(Me.rbtnTaskRecurrence)
        Me.gbxTaskRecurrence.Location = New System.Drawing.Point(8, 5)
        Me.gbxTaskRecurrence.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbxTaskRecurrence.Name = "gbxTaskRecurrence"
        Me.gbxTaskRecurrence.Size = New System.Drawing.Size(540, 58)
        Me.gbxTaskRecurrence.TabIndex = 0
        Me.gbxTaskRecurrence.TabStop = True
        Me.gbxTaskRecurrence.Text = "Task Recurrence Pattern"
        '
        'cbxRepeatTask
        '
        Me.cbxRepeatTask.Location = New System.Drawing.Point(28, 31)
        Me.cbxRepeatTask.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxRepeatTask.Name = "cbxRepeatTask"
        Me.cbxRepeatTask.Properties.Caption = "Repeat Task"
        Me.cbxRepeatTask.Size = New System.Drawing.Size(103, 19)
        Me.cbxRepeatTask.TabIndex = 0
        '
        'rbtnTaskRecurrence
        '
        Me.rbtnTaskRecurrence.Enabled = False
        Me.rbtnTaskRecurrence.Location = New System.Drawing.Point(145, 30)
        Me.rbtnTaskRecurrence.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtnTaskRecurrence.Name = "rbtnTaskRecurrence"
        Me.rbtnTaskRecurrence.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnTaskRecurrence.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnTaskRecurrence.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnTaskRecurrence.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Daily"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Weekly"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Monthly"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Yearly")})
        Me.rbtnTaskRecurrence.Size = New System.Drawing.Size(345, 21)
        Me.rbtnTaskRecurrence.TabIndex = 1
        '
        'gbxTaskAllocation
        '
        Me.gbxTaskAllocation.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbxTaskAllocation.AppearanceCaption.Options.UseFont = True
        Me.gbxTaskAllocation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskAllocation.Controls.Add(Me.cmdRemoveAllMembers)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdRemoveMember)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdAddMember)
        Me.gbxTaskAllocation.Controls.Add(Me.clbUsers)
        Me.gbxTaskAllocation.Controls.Add(Me.lbTaskMembers)
        Me.gbxTaskAllocation.Controls.Add(Me.GroupControl2)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdAddAllMembers)
        Me.gbxTaskAllocation.Location = New System.Drawing.Point(8, 4)
        Me.gbxTaskAllocation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbxTaskAllocation.Name = "gbxTaskAllocation"
        Me.gbxTaskAllocation.Size = New System.Drawing.Size(540, 167)
        Me.gbxTaskAllocation.TabIndex = 0
        Me.gbxTaskAllocation.TabStop = True
        Me.gbxTaskAllocation.Text = "Task Allocation"
        '
        'cmdRemoveAllMembers
        '
        Me.cmdRemoveAllMembers.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveAllMembers.Appearance.Options.UseFont = True
        Me.cmdRemoveAllMembers.Location = New System.Drawing.Point(247, 130)
        Me.cmdRemoveAllMembers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemoveAllMembers.Name = "cmdRemoveAllMembers"
        Me.cmdRemoveAllMembers.Size = New System.Drawing.Size(47, 25)
        Me.cmdRemoveAllMembers.TabIndex = 204
        Me.cmdRemoveAllMembers.Text = "<<"
        Me.cmdRemoveAllMembers.Visible = False
        '
        'cmdRemoveMember
        '
        Me.cmdRemoveMember.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveMember.Appearance.Options.UseFont = True
        Me.cmdRemoveMember.Location = New System.Drawing.Point(251, 98)
        Me.cmdRemoveMember.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemoveMember.Name = "cmdRemoveMember"
        Me.cmdRemoveMember.Size = New System.Drawing.Size(35, 21)
        Me.cmdRemoveMember.TabIndex = 1
        Me.cmdRemoveMember.Text = "<"
        '
        'cmdAddMember
        '
        Me.cmdAddMember.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddMember.Appearance.Options.UseFont = True
        Me.cmdAddMember.Location = New System.Drawing.Point(251, 65)
        Me.cmdAddMember.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddMember.Name = "cmdAddMember"
        Me.cmdAddMember.Size = New System.Drawing.Size(35, 21)
        Me.cmdAddMember.TabIndex = 0
        Me.cmdAddMember.Text = ">"
        '
        'clbUsers
        '
        Me.clbUsers.ItemHeight = 17
        Me.clbUsers.Location = New System.Drawing.Point(289, -10)
        Me.clbUsers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.clbUsers.Name = "clbUsers"
        Me.clbUsers.Size = New System.Drawing.Size(177, 128)
        Me.clbUsers.TabIndex = 208
        Me.clbUsers.Visible = False
        '
        'lbTaskMembers
        '
        Me.lbTaskMembers.ItemHeight = 16
        Me.lbTaskMembers.Location = New System.Drawing.Point(303, 26)
        Me.lbTaskMembers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lbTaskMembers.Name = "lbTaskMembers"
        Me.lbTaskMembers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbTaskMembers.Size = New System.Drawing.Size(229, 135)
        Me.lbTaskMembers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbTaskMembers.TabIndex = 205
        '
        'GroupControl2
        '
        Me.GroupControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GroupControl2.Appearance.Options.UseBackColor = True
        Me.GroupControl2.Controls.Add(Me.rbtnUsers)
        Me.GroupControl2.Controls.Add(Me.lblEditMembers)
        Me.GroupControl2.Controls.Add(Me.lbUsers)
        Me.GroupControl2.Location = New System.Drawing.Point(9, 26)
        Me.GroupControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(229, 135)
        Me.GroupControl2.TabIndex = 201
        '
        'rbtnUsers
        '
        Me.rbtnUsers.Location = New System.Drawing.Point(2, 2)
        Me.rbtnUsers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtnUsers.Name = "rbtnUsers"
        Me.rbtnUsers.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnUsers.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnUsers.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnUsers.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.rbtnUsers.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Favorites")})
        Me.rbtnUsers.Size = New System.Drawing.Size(156, 20)
        Me.rbtnUsers.TabIndex = 0
        '
        'lblEditMembers
        '
        Me.lblEditMembers.BackColor = System.Drawing.Color.Transparent
        Me.lblEditMembers.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblEditMembers.Location = New System.Drawing.Point(152, 2)
        Me.lblEditMembers.Name = "lblEditMembers"
        Me.lblEditMembers.Size = New System.Drawing.Size(75, 21)
        Me.lblEditMembers.TabIndex = 201
        Me.lblEditMembers.TabStop = True
        Me.lblEditMembers.Text = "Edit"
        Me.lblEditMembers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbUsers
        '
        Me.lbUsers.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lbUsers.ItemHeight = 16
        Me.lbUsers.Location = New System.Drawing.Point(2, 27)
        Me.lbUsers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lbUsers.Name = "lbUsers"
        Me.lbUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbUsers.Size = New System.Drawing.Size(224, 105)
        Me.lbUsers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbUsers.TabIndex = 202
        '
        'cmdAddAllMembers
        '
        Me.cmdAddAllMembers.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAllMembers.Appearance.Options.UseFont = True
        Me.cmdAddAllMembers.Location = New System.Drawing.Point(247, 30)
        Me.cmdAddAllMembers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddAllMembers.Name = "cmdAddAllMembers"
        Me.cmdAddAllMembers.Size = New System.Drawing.Size(47, 25)
        Me.cmdAddAllMembers.TabIndex = 201
        Me.cmdAddAllMembers.Text = ">>"
        Me.cmdAddAllMembers.Visible = False
        '
        'gbxNotesEvents
        '
        Me.gbxNotesEvents.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gbxNotesEvents.AppearanceCaption.Options.UseFont = True
        Me.gbxNotesEvents.Controls.Add(Me.pictNotesExpand)
        Me.gbxNotesEvents.Controls.Add(Me.gdNotes)
        Me.gbxNotesEvents.Location = New System.Drawing.Point(8, 3)
        Me.gbxNotesEvents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbxNotesEvents.Name = "gbxNotesEvents"
        Me.gbxNotesEvents.Size = New System.Drawing.Size(540, 181)
        Me.gbxNotesEvents.TabIndex = 0
        Me.gbxNotesEvents.Text = "Notes and Events"
        '
        'pictNotesExpand
        '
        Me.pictNotesExpand.EditValue = CType(resources.GetObject("pictNotesExpand.EditValue"), Object)
        Me.pictNotesExpand.Location = New System.Drawing.Point(521, 1)
        Me.pictNotesExpand.MenuManager = Me.BarManager1
        Me.pictNotesExpand.Name = "pictNotesExpand"
        Me.pictNotesExpand.Properties.AllowFocused = False
        Me.pictNotesExpand.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pictNotesExpand.Properties.Appearance.Options.UseBackColor = True
        Me.pictNotesExpand.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pictNotesExpand.Properties.ShowMenu = False
        Me.pictNotesExpand.Size = New System.Drawing.Size(18, 18)
        Me.pictNotesExpand.TabIndex = 2016
        Me.pictNotesExpand.ToolTip = "Add Notes"
        '
        'gdNotes
        '
        Me.gdNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdNotes.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gdNotes.Location = New System.Drawing.Point(2, 22)
        Me.gdNotes.MainView = Me.gvNotes
        Me.gdNotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gdNotes.Name = "gdNotes"
        Me.gdNotes.Size = New System.Drawing.Size(536, 157)
        Me.gdNotes.TabIndex = 2015
        Me.gdNotes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvNotes})
        '
        'gvNotes
        '
        Me.gvNotes.Appearance.Preview.Options.UseTextOptions = True
        Me.gvNotes.Appearance.Preview.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gvNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvNotes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvNotes.GridControl = Me.gdNotes
        Me.gvNotes.Name = "gvNotes"
        Me.gvNotes.OptionsBehavior.Editable = False
        Me.gvNotes.OptionsNavigation.UseTabKey = False
        Me.gvNotes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvNotes.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvNotes.OptionsView.AutoCalcPreviewLineCount = True
        Me.gvNotes.OptionsView.ShowColumnHeaders = False
        Me.gvNotes.OptionsView.ShowGroupPanel = False
        Me.gvNotes.OptionsView.ShowIndicator = False
        Me.gvNotes.OptionsView.ShowPreview = True
        Me.gvNotes.OptionsView.ShowPreviewLines = False
        Me.gvNotes.OptionsView.ShowVertLines = False
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(469, 7)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(390, 7)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(73, 21)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "&Save"
        '
        'chkMarkDonePersonal
        '
        Me.chkMarkDonePersonal.Location = New System.Drawing.Point(15, 66)
        Me.chkMarkDonePersonal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMarkDonePersonal.MenuManager = Me.BarManager1
        Me.chkMarkDonePersonal.Name = "chkMarkDonePersonal"
        Me.chkMarkDonePersonal.Properties.Caption = "Mark as Completed"
        Me.chkMarkDonePersonal.Size = New System.Drawing.Size(146, 19)
        Me.chkMarkDonePersonal.TabIndex = 1
        '
        'pnlTask
        '
        Me.pnlTask.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTask.Controls.Add(Me.gbxTaskProperties)
        Me.pnlTask.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTask.Location = New System.Drawing.Point(0, 0)
        Me.pnlTask.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlTask.Name = "pnlTask"
        Me.pnlTask.Size = New System.Drawing.Size(555, 181)
        Me.pnlTask.TabIndex = 0
        '
        'pnlReminaderMain
        '
        Me.pnlReminaderMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlReminaderMain.Controls.Add(Me.gbxReminder)
        Me.pnlReminaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlReminaderMain.Location = New System.Drawing.Point(0, 181)
        Me.pnlReminaderMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlReminaderMain.Name = "pnlReminaderMain"
        Me.pnlReminaderMain.Size = New System.Drawing.Size(555, 90)
        Me.pnlReminaderMain.TabIndex = 1
        '
        'pnlRecc
        '
        Me.pnlRecc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlRecc.Controls.Add(Me.gbxTaskRecurrence)
        Me.pnlRecc.Controls.Add(Me.chkMarkDonePersonal)
        Me.pnlRecc.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRecc.Location = New System.Drawing.Point(0, 271)
        Me.pnlRecc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlRecc.Name = "pnlRecc"
        Me.pnlRecc.Size = New System.Drawing.Size(555, 90)
        Me.pnlRecc.TabIndex = 2
        '
        'pnlAlloc
        '
        Me.pnlAlloc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAlloc.Controls.Add(Me.grpNextAction)
        Me.pnlAlloc.Controls.Add(Me.gbxTaskAllocation)
        Me.pnlAlloc.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAlloc.Location = New System.Drawing.Point(0, 361)
        Me.pnlAlloc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlAlloc.Name = "pnlAlloc"
        Me.pnlAlloc.Size = New System.Drawing.Size(555, 174)
        Me.pnlAlloc.TabIndex = 3
        '
        'grpNextAction
        '
        Me.grpNextAction.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpNextAction.AppearanceCaption.Options.UseFont = True
        Me.grpNextAction.Controls.Add(Me.chkForwardTo)
        Me.grpNextAction.Controls.Add(Me.chkMarkDone)
        Me.grpNextAction.Controls.Add(Me.GroupControl1)
        Me.grpNextAction.Controls.Add(Me.cmbForwardUser)
        Me.grpNextAction.Location = New System.Drawing.Point(554, 4)
        Me.grpNextAction.Name = "grpNextAction"
        Me.grpNextAction.Size = New System.Drawing.Size(541, 166)
        Me.grpNextAction.TabIndex = 202
        Me.grpNextAction.Text = "Next Action"
        '
        'chkForwardTo
        '
        Me.chkForwardTo.Location = New System.Drawing.Point(23, 48)
        Me.chkForwardTo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkForwardTo.MenuManager = Me.BarManager1
        Me.chkForwardTo.Name = "chkForwardTo"
        Me.chkForwardTo.Properties.Caption = "Forward to:"
        Me.chkForwardTo.Size = New System.Drawing.Size(100, 19)
        Me.chkForwardTo.TabIndex = 205
        '
        'chkMarkDone
        '
        Me.chkMarkDone.Location = New System.Drawing.Point(23, 25)
        Me.chkMarkDone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMarkDone.MenuManager = Me.BarManager1
        Me.chkMarkDone.Name = "chkMarkDone"
        Me.chkMarkDone.Properties.Caption = "Mark as Completed"
        Me.chkMarkDone.Size = New System.Drawing.Size(146, 19)
        Me.chkMarkDone.TabIndex = 204
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.txtForwardedNote)
        Me.GroupControl1.Location = New System.Drawing.Point(45, 77)
        Me.GroupControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(478, 79)
        Me.GroupControl1.TabIndex = 207
        Me.GroupControl1.Text = "Forwarding Notes:"
        '
        'txtForwardedNote
        '
        Me.txtForwardedNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtForwardedNote.EditValue = ""
        Me.txtForwardedNote.Enabled = False
        Me.txtForwardedNote.Location = New System.Drawing.Point(2, 22)
        Me.txtForwardedNote.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtForwardedNote.Name = "txtForwardedNote"
        Me.txtForwardedNote.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtForwardedNote.Properties.Appearance.Options.UseBackColor = True
        Me.txtForwardedNote.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtForwardedNote.Properties.MaxLength = 255
        Me.txtForwardedNote.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtForwardedNote.Size = New System.Drawing.Size(474, 55)
        Me.txtForwardedNote.TabIndex = 201
        '
        'cmbForwardUser
        '
        Me.cmbForwardUser.Enabled = False
        Me.cmbForwardUser.Location = New System.Drawing.Point(130, 48)
        Me.cmbForwardUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbForwardUser.Name = "cmbForwardUser"
        Me.cmbForwardUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbForwardUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbForwardUser.Size = New System.Drawing.Size(152, 20)
        Me.cmbForwardUser.TabIndex = 206
        '
        'pnlNotes
        '
        Me.pnlNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlNotes.Controls.Add(Me.gbxNotesEvents)
        Me.pnlNotes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNotes.Location = New System.Drawing.Point(0, 535)
        Me.pnlNotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Size = New System.Drawing.Size(555, 188)
        Me.pnlNotes.TabIndex = 4
        '
        'pnlButton
        '
        Me.pnlButton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlButton.Controls.Add(Me.btnAddnotes)
        Me.pnlButton.Controls.Add(Me.cmdCancel)
        Me.pnlButton.Controls.Add(Me.cmdSave)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlButton.Location = New System.Drawing.Point(0, 723)
        Me.pnlButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(555, 33)
        Me.pnlButton.TabIndex = 5
        '
        'btnAddnotes
        '
        Me.btnAddnotes.Image = CType(resources.GetObject("btnAddnotes.Image"), System.Drawing.Image)
        Me.btnAddnotes.Location = New System.Drawing.Point(8, 0)
        Me.btnAddnotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAddnotes.Name = "btnAddnotes"
        Me.btnAddnotes.Size = New System.Drawing.Size(80, 21)
        Me.btnAddnotes.TabIndex = 20252
        Me.btnAddnotes.Text = "Add Notes"
        '
        'frmNewTask
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(555, 762)
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.pnlNotes)
        Me.Controls.Add(Me.pnlAlloc)
        Me.Controls.Add(Me.pnlRecc)
        Me.Controls.Add(Me.pnlReminaderMain)
        Me.Controls.Add(Me.pnlTask)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewTask"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmNewTask"
        CType(Me.gbxTaskProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskProperties.ResumeLayout(False)
        Me.gbxTaskProperties.PerformLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkAddDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTaskAssignor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTaskAssignor.ResumeLayout(False)
        Me.pnlTaskAssignor.PerformLayout()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTaskAssignee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTaskAssignee.ResumeLayout(False)
        Me.pnlTaskAssignee.PerformLayout()
        CType(Me.txtTaskTitle1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReminder.ResumeLayout(False)
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReminder.ResumeLayout(False)
        Me.pnlReminder.PerformLayout()
        CType(Me.dtpReminderTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReminderDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReminderDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxReminder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTaskRecurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskRecurrence.ResumeLayout(False)
        CType(Me.cbxRepeatTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnTaskRecurrence.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTaskAllocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskAllocation.ResumeLayout(False)
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbTaskMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.rbtnUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxNotesEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxNotesEvents.ResumeLayout(False)
        CType(Me.pictNotesExpand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMarkDonePersonal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTask.ResumeLayout(False)
        CType(Me.pnlReminaderMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReminaderMain.ResumeLayout(False)
        CType(Me.pnlRecc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecc.ResumeLayout(False)
        CType(Me.pnlAlloc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlloc.ResumeLayout(False)
        CType(Me.grpNextAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNextAction.ResumeLayout(False)
        CType(Me.chkForwardTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMarkDone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.txtForwardedNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbForwardUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNotes.ResumeLayout(False)
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
