Option Strict Off

Imports DevExpress.XtraGrid.Columns

Imports DevExpress.XtraGrid.Views.Grid

Imports DevExpress.XtraGrid.Views.Base

Imports DevExpress.Data

Namespace DranoLia

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

#Region "InitializeComponent"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.grpSearchOpt = New DevExpress.XtraEditors.GroupControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.lkupCheckout = New DevExpress.XtraEditors.LookUpEdit
        Me.lkupOwner = New DevExpress.XtraEditors.LookUpEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblOwner = New System.Windows.Forms.Label
        Me.btnEdit = New DevExpress.XtraEditors.ButtonEdit
        Me.lblLookin = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.grpSearchText = New DevExpress.XtraEditors.GroupControl
        Me.ChkAnnotation = New DevExpress.XtraEditors.CheckEdit
        Me.txtSearchText = New DevExpress.XtraEditors.MRUEdit
        Me.cbkInsideFile = New DevExpress.XtraEditors.CheckEdit
        Me.cbkDescription = New DevExpress.XtraEditors.CheckEdit
        Me.cbkFileName = New DevExpress.XtraEditors.CheckEdit
        Me.lblLine = New System.Windows.Forms.Label
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup
        Me.rdoVersion = New DevExpress.XtraEditors.RadioGroup
        Me.cbkversionnote = New DevExpress.XtraEditors.CheckEdit
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.GrpFlag = New DevExpress.XtraEditors.GroupControl
        Me.imgCmbFlag = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbkFlag = New DevExpress.XtraEditors.CheckEdit
        Me.grpSize = New DevExpress.XtraEditors.GroupControl
        Me.spnSize = New DevExpress.XtraEditors.SpinEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbSize = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbkSize = New DevExpress.XtraEditors.CheckEdit
        Me.grpDate = New DevExpress.XtraEditors.GroupControl
        Me.dtpThrough = New DevExpress.XtraEditors.DateEdit
        Me.dtpFrom = New DevExpress.XtraEditors.DateEdit
        Me.rdoDays = New DevExpress.XtraEditors.RadioGroup
        Me.Label3 = New System.Windows.Forms.Label
        Me.spnDays = New DevExpress.XtraEditors.SpinEdit
        Me.lblDaysTitle = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.rdoDate = New DevExpress.XtraEditors.RadioGroup
        Me.cmdDateMode = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbkDate = New DevExpress.XtraEditors.CheckEdit
        Me.cmdProfile = New DevExpress.XtraEditors.SimpleButton
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSearch = New DevExpress.XtraEditors.SimpleButton
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl
        Me.rdoAdvCond = New DevExpress.XtraEditors.RadioGroup
        Me.cmbRemove = New DevExpress.XtraEditors.SimpleButton
        Me.gdProfileSearch = New DevExpress.XtraGrid.GridControl
        Me.gvProfileSearch = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmbProptyVal = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbCriteria = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblCondition = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.lkupProperty = New DevExpress.XtraEditors.LookUpEdit
        Me.lkupProfile = New DevExpress.XtraEditors.LookUpEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.ToolTipCtlProfile_Search = New DevExpress.Utils.ToolTipController(Me.components)
        Me.imlImage = New System.Windows.Forms.ImageList(Me.components)
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup
        Me.rdoCondition = New DevExpress.XtraEditors.RadioGroup
        CType(Me.grpSearchOpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearchOpt.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.lkupCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.cbkFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSize.SuspendLayout()
        CType(Me.spnSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDate.SuspendLayout()
        CType(Me.dtpThrough.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdDateMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.rdoAdvCond.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfileSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfileSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProptyVal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCriteria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProperty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoCondition.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSearchOpt
        '
        Me.grpSearchOpt.Controls.Add(Me.GroupControl1)
        Me.grpSearchOpt.Controls.Add(Me.lblTitle)
        Me.grpSearchOpt.Controls.Add(Me.grpSearchText)
        Me.grpSearchOpt.Location = New System.Drawing.Point(8, 8)
        Me.grpSearchOpt.Name = "grpSearchOpt"
        Me.grpSearchOpt.ShowCaption = False
        Me.grpSearchOpt.Size = New System.Drawing.Size(352, 280)
        Me.grpSearchOpt.TabIndex = 0
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lkupCheckout)
        Me.GroupControl1.Controls.Add(Me.lkupOwner)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Controls.Add(Me.lblOwner)
        Me.GroupControl1.Controls.Add(Me.btnEdit)
        Me.GroupControl1.Controls.Add(Me.lblLookin)
        Me.GroupControl1.Location = New System.Drawing.Point(8, 210)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(336, 62)
        Me.GroupControl1.TabIndex = 8
        '
        'lkupCheckout
        '
        Me.lkupCheckout.Location = New System.Drawing.Point(232, 35)
        Me.lkupCheckout.Name = "lkupCheckout"
        Me.lkupCheckout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupCheckout.Properties.NullText = ""
        Me.lkupCheckout.Properties.ShowFooter = False
        Me.lkupCheckout.Properties.ShowHeader = False
        Me.lkupCheckout.Size = New System.Drawing.Size(96, 20)
        Me.lkupCheckout.TabIndex = 11
        Me.lkupCheckout.Visible = False
        '
        'lkupOwner
        '
        Me.lkupOwner.Location = New System.Drawing.Point(56, 35)
        Me.lkupOwner.Name = "lkupOwner"
        Me.lkupOwner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupOwner.Properties.NullText = ""
        Me.lkupOwner.Properties.ShowFooter = False
        Me.lkupOwner.Properties.ShowHeader = False
        Me.lkupOwner.Size = New System.Drawing.Size(96, 20)
        Me.lkupOwner.TabIndex = 10
        Me.lkupOwner.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(160, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Checkout By:"
        Me.Label2.Visible = False
        '
        'lblOwner
        '
        Me.lblOwner.AutoSize = True
        Me.lblOwner.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOwner.Location = New System.Drawing.Point(8, 37)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(43, 13)
        Me.lblOwner.TabIndex = 4
        Me.lblOwner.Text = "Owner:"
        Me.lblOwner.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(56, 9)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnEdit.Properties.ReadOnly = True
        Me.btnEdit.Size = New System.Drawing.Size(272, 20)
        Me.btnEdit.TabIndex = 9
        '
        'lblLookin
        '
        Me.lblLookin.AutoSize = True
        Me.lblLookin.Location = New System.Drawing.Point(5, 12)
        Me.lblLookin.Name = "lblLookin"
        Me.lblLookin.Size = New System.Drawing.Size(46, 13)
        Me.lblLookin.TabIndex = 2
        Me.lblLookin.Text = "Look In:"
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(112, 16)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Search Text"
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
        Me.grpSearchText.Location = New System.Drawing.Point(8, 32)
        Me.grpSearchText.Name = "grpSearchText"
        Me.grpSearchText.ShowCaption = False
        Me.grpSearchText.Size = New System.Drawing.Size(336, 173)
        Me.grpSearchText.TabIndex = 0
        Me.grpSearchText.Text = "GroupControl1"
        '
        'ChkAnnotation
        '
        Me.ChkAnnotation.Location = New System.Drawing.Point(8, 136)
        Me.ChkAnnotation.Name = "ChkAnnotation"
        Me.ChkAnnotation.Properties.Caption = "Search in Notes"
        Me.ChkAnnotation.Size = New System.Drawing.Size(152, 19)
        Me.ChkAnnotation.TabIndex = 5
        '
        'txtSearchText
        '
        Me.txtSearchText.Location = New System.Drawing.Point(8, 8)
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Properties.MaxLength = 250
        Me.txtSearchText.Properties.Sorted = True
        Me.txtSearchText.Size = New System.Drawing.Size(320, 20)
        Me.txtSearchText.TabIndex = 0
        '
        'cbkInsideFile
        '
        Me.cbkInsideFile.Location = New System.Drawing.Point(8, 112)
        Me.cbkInsideFile.Name = "cbkInsideFile"
        Me.cbkInsideFile.Properties.Caption = "Search for text inside files"
        Me.cbkInsideFile.Size = New System.Drawing.Size(152, 19)
        Me.cbkInsideFile.TabIndex = 4
        '
        'cbkDescription
        '
        Me.cbkDescription.Location = New System.Drawing.Point(8, 88)
        Me.cbkDescription.Name = "cbkDescription"
        Me.cbkDescription.Properties.Caption = "Search in Description"
        Me.cbkDescription.Size = New System.Drawing.Size(152, 19)
        Me.cbkDescription.TabIndex = 3
        '
        'cbkFileName
        '
        Me.cbkFileName.Location = New System.Drawing.Point(8, 64)
        Me.cbkFileName.Name = "cbkFileName"
        Me.cbkFileName.Properties.Caption = "Search in File/Folder Name"
        Me.cbkFileName.Size = New System.Drawing.Size(152, 19)
        Me.cbkFileName.TabIndex = 2
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.LightGray
        Me.lblLine.Location = New System.Drawing.Point(8, 56)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(320, 3)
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
        Me.rdoVersion.Location = New System.Drawing.Point(184, 88)
        Me.rdoVersion.Name = "rdoVersion"
        Me.rdoVersion.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoVersion.Properties.Appearance.Options.UseBackColor = True
        Me.rdoVersion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoVersion.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Most Recent Version"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All Versions")})
        Me.rdoVersion.Size = New System.Drawing.Size(136, 48)
        Me.rdoVersion.TabIndex = 7
        '
        'cbkversionnote
        '
        Me.cbkversionnote.Location = New System.Drawing.Point(160, 64)
        Me.cbkversionnote.Name = "cbkversionnote"
        Me.cbkversionnote.Properties.Caption = "Search in Version Note"
        Me.cbkversionnote.Size = New System.Drawing.Size(152, 19)
        Me.cbkversionnote.TabIndex = 6
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.GrpFlag)
        Me.GroupControl2.Controls.Add(Me.cbkFlag)
        Me.GroupControl2.Controls.Add(Me.grpSize)
        Me.GroupControl2.Controls.Add(Me.cbkSize)
        Me.GroupControl2.Controls.Add(Me.grpDate)
        Me.GroupControl2.Controls.Add(Me.cbkDate)
        Me.GroupControl2.Location = New System.Drawing.Point(362, 8)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(216, 280)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "GroupControl2"
        '
        'GrpFlag
        '
        Me.GrpFlag.Controls.Add(Me.imgCmbFlag)
        Me.GrpFlag.Controls.Add(Me.Label9)
        Me.GrpFlag.Location = New System.Drawing.Point(9, 232)
        Me.GrpFlag.Name = "GrpFlag"
        Me.GrpFlag.ShowCaption = False
        Me.GrpFlag.Size = New System.Drawing.Size(198, 39)
        Me.GrpFlag.TabIndex = 22
        '
        'imgCmbFlag
        '
        Me.imgCmbFlag.Enabled = False
        Me.imgCmbFlag.Location = New System.Drawing.Point(41, 10)
        Me.imgCmbFlag.Name = "imgCmbFlag"
        Me.imgCmbFlag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.imgCmbFlag.Size = New System.Drawing.Size(149, 20)
        Me.imgCmbFlag.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Location = New System.Drawing.Point(5, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Flag:"
        '
        'cbkFlag
        '
        Me.cbkFlag.Location = New System.Drawing.Point(8, 210)
        Me.cbkFlag.Name = "cbkFlag"
        Me.cbkFlag.Properties.Caption = "Flag"
        Me.cbkFlag.Size = New System.Drawing.Size(88, 19)
        Me.cbkFlag.TabIndex = 21
        '
        'grpSize
        '
        Me.grpSize.Controls.Add(Me.spnSize)
        Me.grpSize.Controls.Add(Me.Label4)
        Me.grpSize.Controls.Add(Me.cmbSize)
        Me.grpSize.Location = New System.Drawing.Point(8, 168)
        Me.grpSize.Name = "grpSize"
        Me.grpSize.ShowCaption = False
        Me.grpSize.Size = New System.Drawing.Size(200, 37)
        Me.grpSize.TabIndex = 20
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
        Me.spnSize.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(168, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 13)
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
        Me.cmbSize.TabIndex = 21
        '
        'cbkSize
        '
        Me.cbkSize.Location = New System.Drawing.Point(8, 144)
        Me.cbkSize.Name = "cbkSize"
        Me.cbkSize.Properties.Caption = "Size"
        Me.cbkSize.Size = New System.Drawing.Size(88, 19)
        Me.cbkSize.TabIndex = 19
        '
        'grpDate
        '
        Me.grpDate.Controls.Add(Me.dtpThrough)
        Me.grpDate.Controls.Add(Me.dtpFrom)
        Me.grpDate.Controls.Add(Me.rdoDays)
        Me.grpDate.Controls.Add(Me.Label3)
        Me.grpDate.Controls.Add(Me.spnDays)
        Me.grpDate.Controls.Add(Me.lblDaysTitle)
        Me.grpDate.Controls.Add(Me.Label1)
        Me.grpDate.Controls.Add(Me.lblFrom)
        Me.grpDate.Controls.Add(Me.rdoDate)
        Me.grpDate.Controls.Add(Me.cmdDateMode)
        Me.grpDate.Location = New System.Drawing.Point(8, 32)
        Me.grpDate.Name = "grpDate"
        Me.grpDate.ShowCaption = False
        Me.grpDate.Size = New System.Drawing.Size(200, 107)
        Me.grpDate.TabIndex = 13
        '
        'dtpThrough
        '
        Me.dtpThrough.EditValue = Nothing
        Me.dtpThrough.Location = New System.Drawing.Point(88, 56)
        Me.dtpThrough.Name = "dtpThrough"
        Me.dtpThrough.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpThrough.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.dtpThrough.Size = New System.Drawing.Size(104, 20)
        Me.dtpThrough.TabIndex = 16
        '
        'dtpFrom
        '
        Me.dtpFrom.EditValue = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(88, 32)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.dtpFrom.Size = New System.Drawing.Size(104, 20)
        Me.dtpFrom.TabIndex = 15
        '
        'rdoDays
        '
        Me.rdoDays.Location = New System.Drawing.Point(8, 76)
        Me.rdoDays.Name = "rdoDays"
        Me.rdoDays.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoDays.Properties.Appearance.Options.UseBackColor = True
        Me.rdoDays.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoDays.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.rdoDays.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem})
        Me.rdoDays.Size = New System.Drawing.Size(24, 24)
        Me.rdoDays.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(164, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Days"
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
        Me.spnDays.TabIndex = 18
        '
        'lblDaysTitle
        '
        Me.lblDaysTitle.AutoSize = True
        Me.lblDaysTitle.Location = New System.Drawing.Point(32, 83)
        Me.lblDaysTitle.Name = "lblDaysTitle"
        Me.lblDaysTitle.Size = New System.Drawing.Size(56, 13)
        Me.lblDaysTitle.TabIndex = 15
        Me.lblDaysTitle.Text = "In the last"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Through"
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(40, 32)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(31, 13)
        Me.lblFrom.TabIndex = 11
        Me.lblFrom.Text = "From"
        '
        'rdoDate
        '
        Me.rdoDate.Location = New System.Drawing.Point(8, 32)
        Me.rdoDate.Name = "rdoDate"
        Me.rdoDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoDate.Properties.Appearance.Options.UseBackColor = True
        Me.rdoDate.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoDate.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.rdoDate.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem})
        Me.rdoDate.Size = New System.Drawing.Size(24, 24)
        Me.rdoDate.TabIndex = 15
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
        Me.cmdDateMode.TabIndex = 14
        '
        'cbkDate
        '
        Me.cbkDate.Location = New System.Drawing.Point(8, 8)
        Me.cbkDate.Name = "cbkDate"
        Me.cbkDate.Properties.Caption = "Date"
        Me.cbkDate.Size = New System.Drawing.Size(88, 19)
        Me.cbkDate.TabIndex = 12
        '
        'cmdProfile
        '
        Me.cmdProfile.Location = New System.Drawing.Point(8, 294)
        Me.cmdProfile.Name = "cmdProfile"
        Me.cmdProfile.Size = New System.Drawing.Size(142, 25)
        Me.cmdProfile.TabIndex = 21
        Me.cmdProfile.Text = "&Profile Search"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(503, 294)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 25)
        Me.cmdClose.TabIndex = 27
        Me.cmdClose.Text = "&Close"
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(422, 294)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(75, 25)
        Me.cmdSearch.TabIndex = 22
        Me.cmdSearch.Text = "&Search"
        '
        'GroupControl5
        '
        Me.GroupControl5.Controls.Add(Me.rdoAdvCond)
        Me.GroupControl5.Controls.Add(Me.cmbRemove)
        Me.GroupControl5.Controls.Add(Me.gdProfileSearch)
        Me.GroupControl5.Controls.Add(Me.cmbProptyVal)
        Me.GroupControl5.Controls.Add(Me.cmbCriteria)
        Me.GroupControl5.Controls.Add(Me.lblCondition)
        Me.GroupControl5.Controls.Add(Me.Label8)
        Me.GroupControl5.Controls.Add(Me.Label7)
        Me.GroupControl5.Controls.Add(Me.cmdAdd)
        Me.GroupControl5.Controls.Add(Me.Label6)
        Me.GroupControl5.Controls.Add(Me.lkupProperty)
        Me.GroupControl5.Controls.Add(Me.lkupProfile)
        Me.GroupControl5.Controls.Add(Me.Label5)
        Me.GroupControl5.Location = New System.Drawing.Point(8, 350)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.ShowCaption = False
        Me.GroupControl5.Size = New System.Drawing.Size(570, 178)
        Me.GroupControl5.TabIndex = 23
        '
        'rdoAdvCond
        '
        Me.rdoAdvCond.Location = New System.Drawing.Point(171, 8)
        Me.rdoAdvCond.Name = "rdoAdvCond"
        Me.rdoAdvCond.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoAdvCond.Properties.Appearance.Options.UseBackColor = True
        Me.rdoAdvCond.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoAdvCond.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "And"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Or")})
        Me.rdoAdvCond.Size = New System.Drawing.Size(109, 25)
        Me.rdoAdvCond.TabIndex = 36
        '
        'cmbRemove
        '
        Me.cmbRemove.Location = New System.Drawing.Point(490, 7)
        Me.cmbRemove.Name = "cmbRemove"
        Me.cmbRemove.Size = New System.Drawing.Size(75, 25)
        Me.cmbRemove.TabIndex = 35
        Me.cmbRemove.Text = "&Remove"
        '
        'gdProfileSearch
        '
        '
        'gdProfileSearch.EmbeddedNavigator
        '
        Me.gdProfileSearch.EmbeddedNavigator.Name = ""
        Me.gdProfileSearch.Location = New System.Drawing.Point(4, 37)
        Me.gdProfileSearch.MainView = Me.gvProfileSearch
        Me.gdProfileSearch.Name = "gdProfileSearch"
        Me.gdProfileSearch.Size = New System.Drawing.Size(561, 136)
        Me.gdProfileSearch.TabIndex = 28
        Me.gdProfileSearch.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfileSearch, Me.gvProfile})
        '
        'gvProfileSearch
        '
        Me.gvProfileSearch.GridControl = Me.gdProfileSearch
        Me.gvProfileSearch.Name = "gvProfileSearch"
        Me.gvProfileSearch.OptionsBehavior.Editable = False
        Me.gvProfileSearch.OptionsCustomization.AllowColumnMoving = False
        Me.gvProfileSearch.OptionsCustomization.AllowFilter = False
        Me.gvProfileSearch.OptionsCustomization.AllowGroup = False
        Me.gvProfileSearch.OptionsCustomization.AllowSort = False
        Me.gvProfileSearch.OptionsLayout.StoreDataSettings = False
        Me.gvProfileSearch.OptionsLayout.StoreVisualOptions = False
        Me.gvProfileSearch.OptionsMenu.EnableColumnMenu = False
        Me.gvProfileSearch.OptionsMenu.EnableFooterMenu = False
        Me.gvProfileSearch.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfileSearch.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvProfileSearch.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfileSearch.OptionsView.ShowGroupPanel = False
        Me.gvProfileSearch.OptionsView.ShowIndicator = False
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfileSearch
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsFilter.AllowColumnMRUFilterList = False
        Me.gvProfile.OptionsFilter.AllowMRUFilterList = False
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        '
        'cmbProptyVal
        '
        Me.cmbProptyVal.EditValue = ""
        Me.cmbProptyVal.Location = New System.Drawing.Point(311, 53)
        Me.cmbProptyVal.Name = "cmbProptyVal"
        Me.cmbProptyVal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProptyVal.Properties.Items.AddRange(New Object() {"And", "Or" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9)})
        Me.cmbProptyVal.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbProptyVal.Size = New System.Drawing.Size(98, 20)
        Me.cmbProptyVal.TabIndex = 25
        Me.cmbProptyVal.Visible = False
        '
        'cmbCriteria
        '
        Me.cmbCriteria.EditValue = ""
        Me.cmbCriteria.Location = New System.Drawing.Point(234, 53)
        Me.cmbCriteria.Name = "cmbCriteria"
        Me.cmbCriteria.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCriteria.Properties.Items.AddRange(New Object() {"IS", "=", ">", "<", ">=", "<=", "<>"})
        Me.cmbCriteria.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCriteria.Size = New System.Drawing.Size(72, 20)
        Me.cmbCriteria.TabIndex = 24
        Me.cmbCriteria.Visible = False
        '
        'lblCondition
        '
        Me.lblCondition.AutoSize = True
        Me.lblCondition.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCondition.Location = New System.Drawing.Point(86, 13)
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.Size = New System.Drawing.Size(79, 13)
        Me.lblCondition.TabIndex = 34
        Me.lblCondition.Text = "Condition with:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Location = New System.Drawing.Point(231, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Criteria:"
        Me.Label8.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Location = New System.Drawing.Point(308, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Property Value:"
        Me.Label7.Visible = False
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(4, 7)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 25)
        Me.cmdAdd.TabIndex = 27
        Me.cmdAdd.Text = "&Add"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Location = New System.Drawing.Point(121, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Property:"
        Me.Label6.Visible = False
        '
        'lkupProperty
        '
        Me.lkupProperty.Location = New System.Drawing.Point(122, 53)
        Me.lkupProperty.Name = "lkupProperty"
        Me.lkupProperty.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProperty.Properties.NullText = ""
        Me.lkupProperty.Properties.ShowFooter = False
        Me.lkupProperty.Properties.ShowHeader = False
        Me.lkupProperty.Properties.ValidateOnEnterKey = True
        Me.lkupProperty.Size = New System.Drawing.Size(108, 20)
        Me.lkupProperty.TabIndex = 23
        Me.lkupProperty.Visible = False
        '
        'lkupProfile
        '
        Me.lkupProfile.Location = New System.Drawing.Point(10, 53)
        Me.lkupProfile.Name = "lkupProfile"
        Me.lkupProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProfile.Properties.NullText = ""
        Me.lkupProfile.Properties.ShowFooter = False
        Me.lkupProfile.Properties.ShowHeader = False
        Me.lkupProfile.Properties.ValidateOnEnterKey = True
        Me.lkupProfile.Size = New System.Drawing.Size(108, 20)
        Me.lkupProfile.TabIndex = 22
        Me.lkupProfile.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(10, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Profile:"
        Me.Label5.Visible = False
        '
        'imlImage
        '
        Me.imlImage.ImageStream = CType(resources.GetObject("imlImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImage.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImage.Images.SetKeyName(0, "")
        '
        'RadioGroup1
        '
        Me.RadioGroup1.Location = New System.Drawing.Point(156, 293)
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Database"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "DotLucene")})
        Me.RadioGroup1.Size = New System.Drawing.Size(118, 26)
        Me.RadioGroup1.TabIndex = 28
        Me.RadioGroup1.Visible = False
        '
        'rdoCondition
        '
        Me.rdoCondition.Location = New System.Drawing.Point(8, 325)
        Me.rdoCondition.Name = "rdoCondition"
        Me.rdoCondition.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoCondition.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoCondition.Properties.Appearance.Options.UseBackColor = True
        Me.rdoCondition.Properties.Appearance.Options.UseFont = True
        Me.rdoCondition.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use above 'AND' below conditions"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use above 'OR' below conditions")})
        Me.rdoCondition.Size = New System.Drawing.Size(570, 25)
        Me.rdoCondition.TabIndex = 29
        '
        'frmSearch
        '
        Me.AcceptButton = Me.cmdSearch
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(586, 534)
        Me.Controls.Add(Me.GroupControl5)
        Me.Controls.Add(Me.rdoCondition)
        Me.Controls.Add(Me.RadioGroup1)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdProfile)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.grpSearchOpt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.grpSearchOpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearchOpt.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.lkupCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSearchText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearchText.ResumeLayout(False)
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
        CType(Me.cbkFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSize.ResumeLayout(False)
        Me.grpSize.PerformLayout()
        CType(Me.spnSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDate.ResumeLayout(False)
        Me.grpDate.PerformLayout()
        CType(Me.dtpThrough.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdDateMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        Me.GroupControl5.PerformLayout()
        CType(Me.rdoAdvCond.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfileSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfileSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProptyVal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCriteria.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProperty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoCondition.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

End Namespace
