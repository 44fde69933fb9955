Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRuleWizard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblFilterName As System.Windows.Forms.Label
    Friend WithEvents txtFilterName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rgAndOr As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnMore As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFewer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents gcRules As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRules As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcActions As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvActions As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pcMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblOutgoing As System.Windows.Forms.Label
    Friend WithEvents lblIncoming As System.Windows.Forms.Label
    Friend WithEvents lblAction As System.Windows.Forms.Label
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblFilterName = New System.Windows.Forms.Label()
        Me.txtFilterName = New DevExpress.XtraEditors.TextEdit()
        Me.rgAndOr = New DevExpress.XtraEditors.RadioGroup()
        Me.btnMore = New DevExpress.XtraEditors.SimpleButton()
        Me.btnFewer = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.gcRules = New DevExpress.XtraGrid.GridControl()
        Me.gvRules = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcActions = New DevExpress.XtraGrid.GridControl()
        Me.gvActions = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.pcMain = New DevExpress.XtraEditors.PanelControl()
        Me.lblAction = New System.Windows.Forms.Label()
        Me.lblIncoming = New System.Windows.Forms.Label()
        Me.lblOutgoing = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.txtFilterName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgAndOr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFilterName
        '
        Me.lblFilterName.Location = New System.Drawing.Point(15, 15)
        Me.lblFilterName.Name = "lblFilterName"
        Me.lblFilterName.Size = New System.Drawing.Size(80, 20)
        Me.lblFilterName.TabIndex = 50
        Me.lblFilterName.Text = "Filter Name:"
        '
        'txtFilterName
        '
        Me.txtFilterName.EditValue = ""
        Me.txtFilterName.Location = New System.Drawing.Point(80, 15)
        Me.txtFilterName.Name = "txtFilterName"
        Me.txtFilterName.Properties.MaxLength = 150
        Me.txtFilterName.Size = New System.Drawing.Size(176, 20)
        Me.txtFilterName.TabIndex = 1
        '
        'rgAndOr
        '
        Me.rgAndOr.Location = New System.Drawing.Point(15, 67)
        Me.rgAndOr.Name = "rgAndOr"
        Me.rgAndOr.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Match all of the following"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Match any of the following")})
        Me.rgAndOr.Size = New System.Drawing.Size(312, 32)
        Me.rgAndOr.TabIndex = 2
        '
        'btnMore
        '
        Me.btnMore.Location = New System.Drawing.Point(15, 250)
        Me.btnMore.Name = "btnMore"
        Me.btnMore.Size = New System.Drawing.Size(75, 24)
        Me.btnMore.TabIndex = 4
        Me.btnMore.Text = "&Add"
        '
        'btnFewer
        '
        Me.btnFewer.Location = New System.Drawing.Point(103, 250)
        Me.btnFewer.Name = "btnFewer"
        Me.btnFewer.Size = New System.Drawing.Size(75, 24)
        Me.btnFewer.TabIndex = 5
        Me.btnFewer.Text = "&Remove"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(319, 379)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 7
        Me.btnOk.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(407, 379)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        '
        'gcRules
        '
        Me.gcRules.EmbeddedNavigator.Name = ""
        Me.gcRules.Location = New System.Drawing.Point(15, 104)
        Me.gcRules.MainView = Me.gvRules
        Me.gcRules.Name = "gcRules"
        Me.gcRules.Size = New System.Drawing.Size(464, 140)
        Me.gcRules.TabIndex = 3
        Me.gcRules.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRules})
        '
        'gvRules
        '
        Me.gvRules.GridControl = Me.gcRules
        Me.gvRules.Name = "gvRules"
        Me.gvRules.OptionsCustomization.AllowColumnMoving = False
        Me.gvRules.OptionsCustomization.AllowFilter = False
        Me.gvRules.OptionsCustomization.AllowSort = False
        Me.gvRules.OptionsMenu.EnableColumnMenu = False
        Me.gvRules.OptionsMenu.EnableFooterMenu = False
        Me.gvRules.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRules.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRules.OptionsView.ColumnAutoWidth = False
        Me.gvRules.OptionsView.ShowGroupPanel = False
        Me.gvRules.OptionsView.ShowIndicator = False
        Me.gvRules.OptionsView.ShowVertLines = False
        '
        'gcActions
        '
        Me.gcActions.EmbeddedNavigator.Name = ""
        Me.gcActions.Location = New System.Drawing.Point(15, 303)
        Me.gcActions.MainView = Me.gvActions
        Me.gcActions.Name = "gcActions"
        Me.gcActions.Size = New System.Drawing.Size(464, 65)
        Me.gcActions.TabIndex = 6
        Me.gcActions.TabStop = False
        Me.gcActions.ToolTipController = Me.ToolTipController1
        Me.gcActions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvActions})
        '
        'gvActions
        '
        Me.gvActions.GridControl = Me.gcActions
        Me.gvActions.Name = "gvActions"
        Me.gvActions.OptionsCustomization.AllowFilter = False
        Me.gvActions.OptionsMenu.EnableColumnMenu = False
        Me.gvActions.OptionsMenu.EnableFooterMenu = False
        Me.gvActions.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvActions.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvActions.OptionsView.ColumnAutoWidth = False
        Me.gvActions.OptionsView.ShowColumnHeaders = False
        Me.gvActions.OptionsView.ShowGroupPanel = False
        Me.gvActions.OptionsView.ShowIndicator = False
        Me.gvActions.RowHeight = 21
        '
        'pcMain
        '
        Me.pcMain.Controls.Add(Me.lblAction)
        Me.pcMain.Controls.Add(Me.lblIncoming)
        Me.pcMain.Controls.Add(Me.lblOutgoing)
        Me.pcMain.Controls.Add(Me.txtFilterName)
        Me.pcMain.Controls.Add(Me.lblFilterName)
        Me.pcMain.Location = New System.Drawing.Point(0, 0)
        Me.pcMain.Name = "pcMain"
        Me.pcMain.Size = New System.Drawing.Size(496, 448)
        Me.pcMain.TabIndex = 19
        Me.pcMain.Text = "PanelControl1"
        '
        'lblAction
        '
        Me.lblAction.Location = New System.Drawing.Point(15, 288)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(152, 16)
        Me.lblAction.TabIndex = 4
        Me.lblAction.Text = "Perform these actions:"
        '
        'lblIncoming
        '
        Me.lblIncoming.Location = New System.Drawing.Point(15, 44)
        Me.lblIncoming.Name = "lblIncoming"
        Me.lblIncoming.Size = New System.Drawing.Size(152, 16)
        Me.lblIncoming.TabIndex = 51
        Me.lblIncoming.Text = "For incoming messages that:"
        '
        'lblOutgoing
        '
        Me.lblOutgoing.Location = New System.Drawing.Point(15, 44)
        Me.lblOutgoing.Name = "lblOutgoing"
        Me.lblOutgoing.Size = New System.Drawing.Size(152, 16)
        Me.lblOutgoing.TabIndex = 52
        Me.lblOutgoing.Text = "For outgoing messages that:"
        '
        'frmRuleWizard
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(488, 413)
        Me.Controls.Add(Me.gcActions)
        Me.Controls.Add(Me.gcRules)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnFewer)
        Me.Controls.Add(Me.btnMore)
        Me.Controls.Add(Me.rgAndOr)
        Me.Controls.Add(Me.pcMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRuleWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rule Wizard"
        CType(Me.txtFilterName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgAndOr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
