Namespace ZenvaVan
Partial Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.grpSearchOpt = New DevExpress.XtraEditors.GroupControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.cmbsearchfor = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.lkupCheckout = New DevExpress.XtraEditors.LookUpEdit
        Me.lkupOwner = New DevExpress.XtraEditors.LookUpEdit
        Me.Label2 = New DevExpress.XtraEditors.LabelControl
        Me.lblOwner = New DevExpress.XtraEditors.LabelControl
        Me.btnEdit = New DevExpress.XtraEditors.ButtonEdit
        Me.lblLookin = New DevExpress.XtraEditors.LabelControl
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl
        Me.chkProfileSearch = New DevExpress.XtraEditors.CheckEdit
        Me.pnlProfDetails = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.cmbCriteria = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lkpPropval = New DevExpress.XtraEditors.LookUpEdit
        Me.lkupProperty = New DevExpress.XtraEditors.LookUpEdit
        Me.Label5 = New DevExpress.XtraEditors.LabelControl
        Me.lkupProfile = New DevExpress.XtraEditors.LookUpEdit
        Me.Label6 = New DevExpress.XtraEditors.LabelControl
        Me.Label7 = New DevExpress.XtraEditors.LabelControl
        Me.MruEditPropVal = New DevExpress.XtraEditors.MRUEdit
        Me.grpSearchText = New DevExpress.XtraEditors.GroupControl
        Me.ChkAnnotation = New DevExpress.XtraEditors.CheckEdit
        Me.txtSearchText = New DevExpress.XtraEditors.MRUEdit
        Me.cbkInsideFile = New DevExpress.XtraEditors.CheckEdit
        Me.cbkDescription = New DevExpress.XtraEditors.CheckEdit
        Me.cbkFileName = New DevExpress.XtraEditors.CheckEdit
        Me.lblLine = New DevExpress.XtraEditors.LabelControl
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup
        Me.rdoVersion = New DevExpress.XtraEditors.RadioGroup
        Me.cbkversionnote = New DevExpress.XtraEditors.CheckEdit
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.GrpFlag = New DevExpress.XtraEditors.GroupControl
        Me.imgCmbFlag = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.lblflag = New DevExpress.XtraEditors.LabelControl
        Me.cbkflag = New DevExpress.XtraEditors.CheckEdit
        Me.grpSize = New DevExpress.XtraEditors.GroupControl
        Me.spnSize = New DevExpress.XtraEditors.SpinEdit
        Me.Label4 = New DevExpress.XtraEditors.LabelControl
        Me.cmbSize = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbkSize = New DevExpress.XtraEditors.CheckEdit
        Me.grpDate = New DevExpress.XtraEditors.GroupControl
        Me.dtpThrough = New DevExpress.XtraEditors.DateEdit
        Me.dtpFrom = New DevExpress.XtraEditors.DateEdit
        Me.rdoDays = New DevExpress.XtraEditors.RadioGroup
        Me.lbldays = New DevExpress.XtraEditors.LabelControl
        Me.spnDays = New DevExpress.XtraEditors.SpinEdit
        Me.lblDaysTitle = New DevExpress.XtraEditors.LabelControl
        Me.lblthru = New DevExpress.XtraEditors.LabelControl
        Me.lblFrom = New DevExpress.XtraEditors.LabelControl
        Me.rdoDate = New DevExpress.XtraEditors.RadioGroup
        Me.cmdDateMode = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbkDate = New DevExpress.XtraEditors.CheckEdit
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSearch = New DevExpress.XtraEditors.SimpleButton
        Me.ToolTipCtlProfile_Search = New DevExpress.Utils.ToolTipController(Me.components)
        Me.imlImage = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlAdvSearch = New DevExpress.XtraEditors.PanelControl
        Me.btnAdvSave = New DevExpress.XtraEditors.SimpleButton
        Me.cmdGlobalClose = New DevExpress.XtraEditors.SimpleButton
        Me.txtFreeTextSearch = New DevExpress.XtraEditors.MRUEdit
        Me.chkTextField = New DevExpress.XtraEditors.CheckEdit
        Me.chkProfile = New DevExpress.XtraEditors.CheckEdit
        Me.chkContent = New DevExpress.XtraEditors.CheckEdit
        Me.btnFreeTextSearch = New DevExpress.XtraEditors.SimpleButton
        Me.HlnkAdvSearch = New DevExpress.XtraEditors.HyperLinkEdit
        Me.pnlFreeTextSearch = New DevExpress.XtraEditors.PanelControl
        Me.btnSimSave = New DevExpress.XtraEditors.SimpleButton
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit
        CType(Me.grpSearchOpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearchOpt.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.cmbsearchfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.chkProfileSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProfDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfDetails.SuspendLayout()
        CType(Me.cmbCriteria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpPropval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProperty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MruEditPropVal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSearchText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearchText.SuspendLayout()
        CType(Me.ChkAnnotation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearchText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkInsideFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkversionnote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GrpFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFlag.SuspendLayout()
        CType(Me.imgCmbFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkflag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSize.SuspendLayout()
        CType(Me.spnSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDate.SuspendLayout()
        CType(Me.dtpThrough.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpThrough.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdDateMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAdvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdvSearch.SuspendLayout()
        CType(Me.txtFreeTextSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTextField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkContent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HlnkAdvSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFreeTextSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFreeTextSearch.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSearchOpt
        '
        Me.grpSearchOpt.Controls.Add(Me.GroupControl1)
        Me.grpSearchOpt.Controls.Add(Me.grpProfile)
        Me.grpSearchOpt.Controls.Add(Me.grpSearchText)
        Me.grpSearchOpt.Controls.Add(Me.GroupControl2)
        Me.grpSearchOpt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSearchOpt.Location = New System.Drawing.Point(0, 0)
        Me.grpSearchOpt.Name = "grpSearchOpt"
        Me.grpSearchOpt.ShowCaption = False
        Me.grpSearchOpt.Size = New System.Drawing.Size(569, 351)
        Me.grpSearchOpt.TabIndex = 0
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.cmbsearchfor)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.lkupCheckout)
        Me.GroupControl1.Controls.Add(Me.lkupOwner)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Controls.Add(Me.lblOwner)
        Me.GroupControl1.Controls.Add(Me.btnEdit)
        Me.GroupControl1.Controls.Add(Me.lblLookin)
        Me.GroupControl1.Location = New System.Drawing.Point(5, 168)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(346, 87)
        Me.GroupControl1.TabIndex = 1
        '
        'cmbsearchfor
        '
        Me.cmbsearchfor.EditValue = "Both Folders & Files"
        Me.cmbsearchfor.Location = New System.Drawing.Point(71, 38)
        Me.cmbsearchfor.Name = "cmbsearchfor"
        Me.cmbsearchfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbsearchfor.Properties.Items.AddRange(New Object() {"Both Folders & Files", "Only Files", "Only Folders"})
        Me.cmbsearchfor.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbsearchfor.Size = New System.Drawing.Size(121, 20)
        Me.cmbsearchfor.TabIndex = 3
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl3.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelControl3.Appearance.Options.UseBackColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(8, 42)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl3.TabIndex = 23
        Me.LabelControl3.Text = "Search For:"
        '
        'lkupCheckout
        '
        Me.lkupCheckout.Location = New System.Drawing.Point(295, 37)
        Me.lkupCheckout.Name = "lkupCheckout"
        Me.lkupCheckout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupCheckout.Properties.NullText = ""
        Me.lkupCheckout.Properties.ShowFooter = False
        Me.lkupCheckout.Properties.ShowHeader = False
        Me.lkupCheckout.Size = New System.Drawing.Size(46, 20)
        Me.lkupCheckout.TabIndex = 1
        Me.lkupCheckout.Visible = False
        '
        'lkupOwner
        '
        Me.lkupOwner.Location = New System.Drawing.Point(245, 63)
        Me.lkupOwner.Name = "lkupOwner"
        Me.lkupOwner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupOwner.Properties.NullText = ""
        Me.lkupOwner.Properties.ShowFooter = False
        Me.lkupOwner.Properties.ShowHeader = False
        Me.lkupOwner.Size = New System.Drawing.Size(96, 20)
        Me.lkupOwner.TabIndex = 2
        Me.lkupOwner.Visible = False
        '
        'Label2
        '
        Me.Label2.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(225, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Checkout By:"
        Me.Label2.Visible = False
        '
        'lblOwner
        '
        Me.lblOwner.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOwner.Location = New System.Drawing.Point(207, 67)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(36, 13)
        Me.lblOwner.TabIndex = 4
        Me.lblOwner.Text = "Owner:"
        Me.lblOwner.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(71, 9)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnEdit.Properties.ReadOnly = True
        Me.btnEdit.Size = New System.Drawing.Size(268, 20)
        Me.btnEdit.TabIndex = 0
        '
        'lblLookin
        '
        Me.lblLookin.Location = New System.Drawing.Point(8, 13)
        Me.lblLookin.Name = "lblLookin"
        Me.lblLookin.Size = New System.Drawing.Size(39, 13)
        Me.lblLookin.TabIndex = 2
        Me.lblLookin.Text = "Look In:"
        '
        'grpProfile
        '
        Me.grpProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpProfile.Controls.Add(Me.chkProfileSearch)
        Me.grpProfile.Controls.Add(Me.pnlProfDetails)
        Me.grpProfile.Location = New System.Drawing.Point(3, 264)
        Me.grpProfile.Name = "grpProfile"
        Me.grpProfile.ShowCaption = False
        Me.grpProfile.Size = New System.Drawing.Size(564, 85)
        Me.grpProfile.TabIndex = 23
        '
        'chkProfileSearch
        '
        Me.chkProfileSearch.Location = New System.Drawing.Point(7, 3)
        Me.chkProfileSearch.Name = "chkProfileSearch"
        Me.chkProfileSearch.Properties.Caption = "Profile Search"
        Me.chkProfileSearch.Size = New System.Drawing.Size(88, 19)
        Me.chkProfileSearch.TabIndex = 0
        '
        'pnlProfDetails
        '
        Me.pnlProfDetails.Controls.Add(Me.LabelControl1)
        Me.pnlProfDetails.Controls.Add(Me.LabelControl2)
        Me.pnlProfDetails.Controls.Add(Me.cmbCriteria)
        Me.pnlProfDetails.Controls.Add(Me.lkpPropval)
        Me.pnlProfDetails.Controls.Add(Me.lkupProperty)
        Me.pnlProfDetails.Controls.Add(Me.Label5)
        Me.pnlProfDetails.Controls.Add(Me.lkupProfile)
        Me.pnlProfDetails.Controls.Add(Me.Label6)
        Me.pnlProfDetails.Controls.Add(Me.Label7)
        Me.pnlProfDetails.Controls.Add(Me.MruEditPropVal)
        Me.pnlProfDetails.Location = New System.Drawing.Point(2, 23)
        Me.pnlProfDetails.Name = "pnlProfDetails"
        Me.pnlProfDetails.Size = New System.Drawing.Size(559, 57)
        Me.pnlProfDetails.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(544, 2)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(6, 13)
        Me.LabelControl1.TabIndex = 42
        Me.LabelControl1.Text = "*"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(243, 36)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(314, 13)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "* Enter date as mm/dd/yyyy. For numbers use only digits and ""."""
        '
        'cmbCriteria
        '
        Me.cmbCriteria.EditValue = "Is"
        Me.cmbCriteria.Location = New System.Drawing.Point(350, 8)
        Me.cmbCriteria.Name = "cmbCriteria"
        Me.cmbCriteria.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCriteria.Properties.Items.AddRange(New Object() {"Is", "<", ">"})
        Me.cmbCriteria.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCriteria.Size = New System.Drawing.Size(45, 20)
        Me.cmbCriteria.TabIndex = 2
        '
        'lkpPropval
        '
        Me.lkpPropval.Location = New System.Drawing.Point(401, 8)
        Me.lkpPropval.Name = "lkpPropval"
        Me.lkpPropval.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.lkpPropval.Properties.Appearance.Options.UseBackColor = True
        Me.lkpPropval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkpPropval.Properties.NullText = ""
        Me.lkpPropval.Properties.ShowFooter = False
        Me.lkpPropval.Properties.ShowHeader = False
        Me.lkpPropval.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.lkpPropval.Properties.ValidateOnEnterKey = True
        Me.lkpPropval.Size = New System.Drawing.Size(141, 20)
        Me.lkpPropval.TabIndex = 4
        '
        'lkupProperty
        '
        Me.lkupProperty.Location = New System.Drawing.Point(58, 33)
        Me.lkupProperty.Name = "lkupProperty"
        Me.lkupProperty.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProperty.Properties.NullText = ""
        Me.lkupProperty.Properties.ShowFooter = False
        Me.lkupProperty.Properties.ShowHeader = False
        Me.lkupProperty.Properties.ValidateOnEnterKey = True
        Me.lkupProperty.Size = New System.Drawing.Size(180, 20)
        Me.lkupProperty.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(18, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Profile:"
        '
        'lkupProfile
        '
        Me.lkupProfile.Location = New System.Drawing.Point(58, 8)
        Me.lkupProfile.Name = "lkupProfile"
        Me.lkupProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProfile.Properties.NullText = ""
        Me.lkupProfile.Properties.ShowFooter = False
        Me.lkupProfile.Properties.ShowHeader = False
        Me.lkupProfile.Properties.ValidateOnEnterKey = True
        Me.lkupProfile.Size = New System.Drawing.Size(180, 20)
        Me.lkupProfile.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Location = New System.Drawing.Point(18, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Index:"
        '
        'Label7
        '
        Me.Label7.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Location = New System.Drawing.Point(283, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Index Value:"
        '
        'MruEditPropVal
        '
        Me.MruEditPropVal.Location = New System.Drawing.Point(401, 8)
        Me.MruEditPropVal.Name = "MruEditPropVal"
        Me.MruEditPropVal.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.MruEditPropVal.Properties.Appearance.Options.UseBackColor = True
        Me.MruEditPropVal.Properties.MaxLength = 250
        Me.MruEditPropVal.Properties.Sorted = True
        Me.MruEditPropVal.Size = New System.Drawing.Size(141, 20)
        Me.MruEditPropVal.TabIndex = 40
        '
        'grpSearchText
        '
        Me.grpSearchText.Controls.Add(Me.ChkAnnotation)
        Me.grpSearchText.Controls.Add(Me.txtSearchText)
        Me.grpSearchText.Controls.Add(Me.cbkInsideFile)
        Me.grpSearchText.Controls.Add(Me.cbkDescription)
        Me.grpSearchText.Controls.Add(Me.cbkFileName)
        Me.grpSearchText.Controls.Add(Me.lblLine)
        Me.grpSearchText.Controls.Add(Me.rdoOption)
        Me.grpSearchText.Controls.Add(Me.rdoVersion)
        Me.grpSearchText.Controls.Add(Me.cbkversionnote)
        Me.grpSearchText.Location = New System.Drawing.Point(5, 9)
        Me.grpSearchText.Name = "grpSearchText"
        Me.grpSearchText.ShowCaption = False
        Me.grpSearchText.Size = New System.Drawing.Size(346, 153)
        Me.grpSearchText.TabIndex = 0
        Me.grpSearchText.Text = "GroupControl1"
        '
        'ChkAnnotation
        '
        Me.ChkAnnotation.Location = New System.Drawing.Point(8, 126)
        Me.ChkAnnotation.Name = "ChkAnnotation"
        Me.ChkAnnotation.Properties.Caption = "Search in Notes"
        Me.ChkAnnotation.Size = New System.Drawing.Size(116, 19)
        Me.ChkAnnotation.TabIndex = 5
        '
        'txtSearchText
        '
        Me.txtSearchText.Location = New System.Drawing.Point(8, 8)
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Properties.MaxLength = 250
        Me.txtSearchText.Properties.Sorted = True
        Me.txtSearchText.Size = New System.Drawing.Size(332, 20)
        Me.txtSearchText.TabIndex = 0
        '
        'cbkInsideFile
        '
        Me.cbkInsideFile.Location = New System.Drawing.Point(8, 104)
        Me.cbkInsideFile.Name = "cbkInsideFile"
        Me.cbkInsideFile.Properties.Caption = "Search for text inside files"
        Me.cbkInsideFile.Size = New System.Drawing.Size(152, 19)
        Me.cbkInsideFile.TabIndex = 4
        '
        'cbkDescription
        '
        Me.cbkDescription.Location = New System.Drawing.Point(8, 83)
        Me.cbkDescription.Name = "cbkDescription"
        Me.cbkDescription.Properties.Caption = "Search in Description"
        Me.cbkDescription.Size = New System.Drawing.Size(152, 19)
        Me.cbkDescription.TabIndex = 3
        '
        'cbkFileName
        '
        Me.cbkFileName.Location = New System.Drawing.Point(8, 61)
        Me.cbkFileName.Name = "cbkFileName"
        Me.cbkFileName.Properties.Caption = "Search in File/Folder Name"
        Me.cbkFileName.Size = New System.Drawing.Size(152, 19)
        Me.cbkFileName.TabIndex = 2
        '
        'lblLine
        '
        Me.lblLine.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.lblLine.Appearance.Options.UseBackColor = True
        Me.lblLine.Location = New System.Drawing.Point(8, 56)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(0, 13)
        Me.lblLine.TabIndex = 2
        '
        'rdoOption
        '
        Me.rdoOption.Location = New System.Drawing.Point(8, 32)
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Any word"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All words"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Exact phrase")})
        Me.rdoOption.Size = New System.Drawing.Size(320, 24)
        Me.rdoOption.TabIndex = 1
        '
        'rdoVersion
        '
        Me.rdoVersion.Location = New System.Drawing.Point(184, 80)
        Me.rdoVersion.Name = "rdoVersion"
        Me.rdoVersion.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoVersion.Properties.Appearance.Options.UseBackColor = True
        Me.rdoVersion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoVersion.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Most Recent Version"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All Versions")})
        Me.rdoVersion.Size = New System.Drawing.Size(136, 51)
        Me.rdoVersion.TabIndex = 7
        '
        'cbkversionnote
        '
        Me.cbkversionnote.Location = New System.Drawing.Point(178, 63)
        Me.cbkversionnote.Name = "cbkversionnote"
        Me.cbkversionnote.Properties.Caption = "Search in Version Note"
        Me.cbkversionnote.Size = New System.Drawing.Size(158, 19)
        Me.cbkversionnote.TabIndex = 6
        '
        'GroupControl2
        '
        Me.GroupControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl2.Controls.Add(Me.GrpFlag)
        Me.GroupControl2.Controls.Add(Me.cbkflag)
        Me.GroupControl2.Controls.Add(Me.grpSize)
        Me.GroupControl2.Controls.Add(Me.cbkSize)
        Me.GroupControl2.Controls.Add(Me.grpDate)
        Me.GroupControl2.Controls.Add(Me.cbkDate)
        Me.GroupControl2.Location = New System.Drawing.Point(350, 4)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(217, 254)
        Me.GroupControl2.TabIndex = 3
        Me.GroupControl2.Text = "GroupControl2"
        '
        'GrpFlag
        '
        Me.GrpFlag.Controls.Add(Me.imgCmbFlag)
        Me.GrpFlag.Controls.Add(Me.lblflag)
        Me.GrpFlag.Location = New System.Drawing.Point(7, 221)
        Me.GrpFlag.Name = "GrpFlag"
        Me.GrpFlag.ShowCaption = False
        Me.GrpFlag.Size = New System.Drawing.Size(207, 30)
        Me.GrpFlag.TabIndex = 5
        '
        'imgCmbFlag
        '
        Me.imgCmbFlag.Enabled = False
        Me.imgCmbFlag.Location = New System.Drawing.Point(41, 5)
        Me.imgCmbFlag.Name = "imgCmbFlag"
        Me.imgCmbFlag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Up)})
        Me.imgCmbFlag.Size = New System.Drawing.Size(156, 20)
        Me.imgCmbFlag.TabIndex = 0
        '
        'lblflag
        '
        Me.lblflag.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblflag.Location = New System.Drawing.Point(5, 9)
        Me.lblflag.Name = "lblflag"
        Me.lblflag.Size = New System.Drawing.Size(24, 13)
        Me.lblflag.TabIndex = 0
        Me.lblflag.Text = "Flag:"
        '
        'cbkflag
        '
        Me.cbkflag.Location = New System.Drawing.Point(8, 200)
        Me.cbkflag.Name = "cbkflag"
        Me.cbkflag.Properties.Caption = "Flag"
        Me.cbkflag.Size = New System.Drawing.Size(88, 19)
        Me.cbkflag.TabIndex = 4
        '
        'grpSize
        '
        Me.grpSize.Controls.Add(Me.spnSize)
        Me.grpSize.Controls.Add(Me.Label4)
        Me.grpSize.Controls.Add(Me.cmbSize)
        Me.grpSize.Location = New System.Drawing.Point(6, 161)
        Me.grpSize.Name = "grpSize"
        Me.grpSize.ShowCaption = False
        Me.grpSize.Size = New System.Drawing.Size(208, 36)
        Me.grpSize.TabIndex = 3
        Me.grpSize.Text = "GroupControl4"
        '
        'spnSize
        '
        Me.spnSize.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnSize.Location = New System.Drawing.Point(88, 10)
        Me.spnSize.Name = "spnSize"
        Me.spnSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnSize.Properties.IsFloatValue = False
        Me.spnSize.Properties.Mask.EditMask = "N00"
        Me.spnSize.Properties.MaxLength = 10
        Me.spnSize.Size = New System.Drawing.Size(72, 20)
        Me.spnSize.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(168, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "KB"
        '
        'cmbSize
        '
        Me.cmbSize.EditValue = ""
        Me.cmbSize.Location = New System.Drawing.Point(8, 10)
        Me.cmbSize.Name = "cmbSize"
        Me.cmbSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSize.Properties.Items.AddRange(New Object() {"At Least", "At Most"})
        Me.cmbSize.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSize.Size = New System.Drawing.Size(72, 20)
        Me.cmbSize.TabIndex = 0
        '
        'cbkSize
        '
        Me.cbkSize.Location = New System.Drawing.Point(8, 139)
        Me.cbkSize.Name = "cbkSize"
        Me.cbkSize.Properties.Caption = "Size"
        Me.cbkSize.Size = New System.Drawing.Size(88, 19)
        Me.cbkSize.TabIndex = 2
        '
        'grpDate
        '
        Me.grpDate.Controls.Add(Me.dtpThrough)
        Me.grpDate.Controls.Add(Me.dtpFrom)
        Me.grpDate.Controls.Add(Me.rdoDays)
        Me.grpDate.Controls.Add(Me.lbldays)
        Me.grpDate.Controls.Add(Me.spnDays)
        Me.grpDate.Controls.Add(Me.lblDaysTitle)
        Me.grpDate.Controls.Add(Me.lblthru)
        Me.grpDate.Controls.Add(Me.lblFrom)
        Me.grpDate.Controls.Add(Me.rdoDate)
        Me.grpDate.Controls.Add(Me.cmdDateMode)
        Me.grpDate.Location = New System.Drawing.Point(6, 28)
        Me.grpDate.Name = "grpDate"
        Me.grpDate.ShowCaption = False
        Me.grpDate.Size = New System.Drawing.Size(208, 107)
        Me.grpDate.TabIndex = 1
        '
        'dtpThrough
        '
        Me.dtpThrough.EditValue = Nothing
        Me.dtpThrough.Location = New System.Drawing.Point(88, 56)
        Me.dtpThrough.Name = "dtpThrough"
        Me.dtpThrough.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpThrough.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.dtpThrough.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpThrough.Size = New System.Drawing.Size(104, 20)
        Me.dtpThrough.TabIndex = 4
        '
        'dtpFrom
        '
        Me.dtpFrom.EditValue = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(88, 32)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.dtpFrom.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpFrom.Size = New System.Drawing.Size(104, 20)
        Me.dtpFrom.TabIndex = 3
        '
        'rdoDays
        '
        Me.rdoDays.Location = New System.Drawing.Point(8, 78)
        Me.rdoDays.Name = "rdoDays"
        Me.rdoDays.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoDays.Properties.Appearance.Options.UseBackColor = True
        Me.rdoDays.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoDays.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.rdoDays.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem()})
        Me.rdoDays.Size = New System.Drawing.Size(24, 24)
        Me.rdoDays.TabIndex = 5
        '
        'lbldays
        '
        Me.lbldays.Location = New System.Drawing.Point(164, 83)
        Me.lbldays.Name = "lbldays"
        Me.lbldays.Size = New System.Drawing.Size(24, 13)
        Me.lbldays.TabIndex = 6
        Me.lbldays.Text = "Days"
        '
        'spnDays
        '
        Me.spnDays.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnDays.Location = New System.Drawing.Point(88, 80)
        Me.spnDays.Name = "spnDays"
        Me.spnDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnDays.Properties.IsFloatValue = False
        Me.spnDays.Properties.Mask.EditMask = "N00"
        Me.spnDays.Size = New System.Drawing.Size(72, 20)
        Me.spnDays.TabIndex = 6
        '
        'lblDaysTitle
        '
        Me.lblDaysTitle.Location = New System.Drawing.Point(32, 83)
        Me.lblDaysTitle.Name = "lblDaysTitle"
        Me.lblDaysTitle.Size = New System.Drawing.Size(49, 13)
        Me.lblDaysTitle.TabIndex = 5
        Me.lblDaysTitle.Text = "In the last"
        '
        'lblthru
        '
        Me.lblthru.Location = New System.Drawing.Point(40, 58)
        Me.lblthru.Name = "lblthru"
        Me.lblthru.Size = New System.Drawing.Size(40, 13)
        Me.lblthru.TabIndex = 12
        Me.lblthru.Text = "Through"
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(40, 36)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(24, 13)
        Me.lblFrom.TabIndex = 11
        Me.lblFrom.Text = "From"
        '
        'rdoDate
        '
        Me.rdoDate.Location = New System.Drawing.Point(8, 33)
        Me.rdoDate.Name = "rdoDate"
        Me.rdoDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoDate.Properties.Appearance.Options.UseBackColor = True
        Me.rdoDate.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoDate.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.rdoDate.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem()})
        Me.rdoDate.Size = New System.Drawing.Size(24, 24)
        Me.rdoDate.TabIndex = 2
        '
        'cmdDateMode
        '
        Me.cmdDateMode.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdDateMode.Location = New System.Drawing.Point(8, 8)
        Me.cmdDateMode.Name = "cmdDateMode"
        Me.cmdDateMode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmdDateMode.Properties.Items.AddRange(New Object() {"Created Date", "Modified Date"})
        Me.cmdDateMode.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmdDateMode.Size = New System.Drawing.Size(184, 20)
        Me.cmdDateMode.TabIndex = 1
        '
        'cbkDate
        '
        Me.cbkDate.Location = New System.Drawing.Point(8, 5)
        Me.cbkDate.Name = "cbkDate"
        Me.cbkDate.Properties.Caption = "Date"
        Me.cbkDate.Size = New System.Drawing.Size(88, 19)
        Me.cbkDate.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(11, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(58, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Search Text"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(495, 354)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(73, 21)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Close"
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(414, 354)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(73, 21)
        Me.cmdSearch.TabIndex = 1
        Me.cmdSearch.Text = "&Search"
        '
        'imlImage
        '
        Me.imlImage.ImageStream = CType(resources.GetObject("imlImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImage.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImage.Images.SetKeyName(0, "")
        '
        'pnlAdvSearch
        '
        Me.pnlAdvSearch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAdvSearch.Controls.Add(Me.btnAdvSave)
        Me.pnlAdvSearch.Controls.Add(Me.grpSearchOpt)
        Me.pnlAdvSearch.Controls.Add(Me.cmdClose)
        Me.pnlAdvSearch.Controls.Add(Me.cmdSearch)
        Me.pnlAdvSearch.Controls.Add(Me.lblTitle)
        Me.pnlAdvSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAdvSearch.Location = New System.Drawing.Point(5, 5)
        Me.pnlAdvSearch.Name = "pnlAdvSearch"
        Me.pnlAdvSearch.Padding = New System.Windows.Forms.Padding(0, 0, 0, 25)
        Me.pnlAdvSearch.Size = New System.Drawing.Size(569, 376)
        Me.pnlAdvSearch.TabIndex = 31
        Me.pnlAdvSearch.Visible = False
        '
        'btnAdvSave
        '
        Me.btnAdvSave.Location = New System.Drawing.Point(10, 354)
        Me.btnAdvSave.Name = "btnAdvSave"
        Me.btnAdvSave.Size = New System.Drawing.Size(120, 21)
        Me.btnAdvSave.TabIndex = 0
        Me.btnAdvSave.Text = "Sa&ve Refined Criteria"
        Me.btnAdvSave.Visible = False
        '
        'cmdGlobalClose
        '
        Me.cmdGlobalClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdGlobalClose.Location = New System.Drawing.Point(59, 0)
        Me.cmdGlobalClose.Name = "cmdGlobalClose"
        Me.cmdGlobalClose.Size = New System.Drawing.Size(38, 10)
        Me.cmdGlobalClose.TabIndex = 33
        Me.cmdGlobalClose.Text = "&Close"
        Me.cmdGlobalClose.Visible = False
        '
        'txtFreeTextSearch
        '
        Me.txtFreeTextSearch.Location = New System.Drawing.Point(59, 16)
        Me.txtFreeTextSearch.Name = "txtFreeTextSearch"
        Me.txtFreeTextSearch.Properties.MaxLength = 250
        Me.txtFreeTextSearch.Properties.Sorted = True
        Me.txtFreeTextSearch.Size = New System.Drawing.Size(411, 20)
        Me.txtFreeTextSearch.TabIndex = 0
        '
        'chkTextField
        '
        Me.chkTextField.EditValue = True
        Me.chkTextField.Location = New System.Drawing.Point(64, 39)
        Me.chkTextField.Name = "chkTextField"
        Me.chkTextField.Properties.Caption = "Search in text fields (Name, Description, Version Notes, and Document Notes)"
        Me.chkTextField.Size = New System.Drawing.Size(394, 19)
        Me.chkTextField.TabIndex = 1
        '
        'chkProfile
        '
        Me.chkProfile.Location = New System.Drawing.Point(64, 59)
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = "Search in Index Values"
        Me.chkProfile.Size = New System.Drawing.Size(152, 19)
        Me.chkProfile.TabIndex = 2
        '
        'chkContent
        '
        Me.chkContent.Location = New System.Drawing.Point(230, 59)
        Me.chkContent.Name = "chkContent"
        Me.chkContent.Properties.Caption = "Search for text inside files"
        Me.chkContent.Size = New System.Drawing.Size(160, 19)
        Me.chkContent.TabIndex = 3
        '
        'btnFreeTextSearch
        '
        Me.btnFreeTextSearch.Location = New System.Drawing.Point(478, 16)
        Me.btnFreeTextSearch.Name = "btnFreeTextSearch"
        Me.btnFreeTextSearch.Size = New System.Drawing.Size(73, 21)
        Me.btnFreeTextSearch.TabIndex = 4
        Me.btnFreeTextSearch.Text = "&Search"
        '
        'HlnkAdvSearch
        '
        Me.HlnkAdvSearch.EditValue = "Advanced Search"
        Me.HlnkAdvSearch.Location = New System.Drawing.Point(467, 59)
        Me.HlnkAdvSearch.Name = "HlnkAdvSearch"
        Me.HlnkAdvSearch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HlnkAdvSearch.Properties.Appearance.Options.UseBackColor = True
        Me.HlnkAdvSearch.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HlnkAdvSearch.Properties.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HlnkAdvSearch.Size = New System.Drawing.Size(88, 18)
        Me.HlnkAdvSearch.TabIndex = 5
        '
        'pnlFreeTextSearch
        '
        Me.pnlFreeTextSearch.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlFreeTextSearch.Appearance.Options.UseBackColor = True
        Me.pnlFreeTextSearch.Controls.Add(Me.btnSimSave)
        Me.pnlFreeTextSearch.Controls.Add(Me.PictureEdit1)
        Me.pnlFreeTextSearch.Controls.Add(Me.HlnkAdvSearch)
        Me.pnlFreeTextSearch.Controls.Add(Me.btnFreeTextSearch)
        Me.pnlFreeTextSearch.Controls.Add(Me.chkContent)
        Me.pnlFreeTextSearch.Controls.Add(Me.chkProfile)
        Me.pnlFreeTextSearch.Controls.Add(Me.chkTextField)
        Me.pnlFreeTextSearch.Controls.Add(Me.txtFreeTextSearch)
        Me.pnlFreeTextSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFreeTextSearch.Location = New System.Drawing.Point(5, 5)
        Me.pnlFreeTextSearch.Name = "pnlFreeTextSearch"
        Me.pnlFreeTextSearch.Size = New System.Drawing.Size(569, 376)
        Me.pnlFreeTextSearch.TabIndex = 32
        '
        'btnSimSave
        '
        Me.btnSimSave.Location = New System.Drawing.Point(441, 56)
        Me.btnSimSave.Name = "btnSimSave"
        Me.btnSimSave.Size = New System.Drawing.Size(110, 21)
        Me.btnSimSave.TabIndex = 5
        Me.btnSimSave.Text = "Sa&ve Refined Criteria"
        Me.btnSimSave.Visible = False
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = CType(resources.GetObject("PictureEdit1.EditValue"), Object)
        Me.PictureEdit1.Location = New System.Drawing.Point(0, 11)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Size = New System.Drawing.Size(59, 55)
        Me.PictureEdit1.TabIndex = 6
        '
        'frmSearch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(579, 386)
        Me.Controls.Add(Me.cmdGlobalClose)
        Me.Controls.Add(Me.pnlAdvSearch)
        Me.Controls.Add(Me.pnlFreeTextSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search"
        CType(Me.grpSearchOpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearchOpt.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.cmbsearchfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        CType(Me.chkProfileSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProfDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfDetails.ResumeLayout(False)
        Me.pnlProfDetails.PerformLayout()
        CType(Me.cmbCriteria.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpPropval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProperty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MruEditPropVal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSearchText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearchText.ResumeLayout(False)
        Me.grpSearchText.PerformLayout()
        CType(Me.ChkAnnotation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearchText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkInsideFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkversionnote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.GrpFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFlag.ResumeLayout(False)
        Me.GrpFlag.PerformLayout()
        CType(Me.imgCmbFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkflag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSize.ResumeLayout(False)
        Me.grpSize.PerformLayout()
        CType(Me.spnSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDate.ResumeLayout(False)
        Me.grpDate.PerformLayout()
        CType(Me.dtpThrough.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpThrough.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdDateMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAdvSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdvSearch.ResumeLayout(False)
        Me.pnlAdvSearch.PerformLayout()
        CType(Me.txtFreeTextSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTextField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkContent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HlnkAdvSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFreeTextSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFreeTextSearch.ResumeLayout(False)
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
