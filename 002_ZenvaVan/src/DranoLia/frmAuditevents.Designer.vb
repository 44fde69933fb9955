Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAuditevents
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnShowaudit = New DevExpress.XtraEditors.PanelControl
        Me.lnkPurgeAudit = New DevExpress.XtraEditors.HyperLinkEdit
        Me.cmbUserName = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbEvents = New DevExpress.XtraEditors.ComboBoxEdit
        Me.dtpTrailto = New DevExpress.XtraEditors.DateEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpTrailFrom = New DevExpress.XtraEditors.DateEdit
        Me.chkFrom = New DevExpress.XtraEditors.CheckEdit
        Me.cmdView = New DevExpress.XtraEditors.SimpleButton
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblEvent = New System.Windows.Forms.Label
        Me.cmdPurgeAudit = New DevExpress.XtraEditors.SimpleButton
        Me.pnGrid = New DevExpress.XtraEditors.PanelControl
        Me.gdEvents = New DevExpress.XtraGrid.GridControl
        Me.gvEvents = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdPrint = New DevExpress.XtraEditors.SimpleButton
        Me.CmdClose = New DevExpress.XtraEditors.SimpleButton
        CType(Me.pnShowaudit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnShowaudit.SuspendLayout()
        CType(Me.lnkPurgeAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEvents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.gdEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnShowaudit
        '
        Me.pnShowaudit.Controls.Add(Me.lnkPurgeAudit)
        Me.pnShowaudit.Controls.Add(Me.cmbUserName)
        Me.pnShowaudit.Controls.Add(Me.cmbEvents)
        Me.pnShowaudit.Controls.Add(Me.dtpTrailto)
        Me.pnShowaudit.Controls.Add(Me.Label1)
        Me.pnShowaudit.Controls.Add(Me.dtpTrailFrom)
        Me.pnShowaudit.Controls.Add(Me.chkFrom)
        Me.pnShowaudit.Controls.Add(Me.cmdView)
        Me.pnShowaudit.Controls.Add(Me.lblUserName)
        Me.pnShowaudit.Controls.Add(Me.lblEvent)
        Me.pnShowaudit.Controls.Add(Me.cmdPurgeAudit)
        Me.pnShowaudit.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnShowaudit.Location = New System.Drawing.Point(0, 0)
        Me.pnShowaudit.Name = "pnShowaudit"
        Me.pnShowaudit.Size = New System.Drawing.Size(696, 88)
        Me.pnShowaudit.TabIndex = 0
        Me.pnShowaudit.Text = "PanelControl1"
        '
        'lnkPurgeAudit
        '
        Me.lnkPurgeAudit.EditValue = "Purge Options"
        Me.lnkPurgeAudit.Location = New System.Drawing.Point(616, 16)
        Me.lnkPurgeAudit.Name = "lnkPurgeAudit"
        Me.lnkPurgeAudit.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkPurgeAudit.Properties.Appearance.Options.UseBackColor = True
        Me.lnkPurgeAudit.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkPurgeAudit.Size = New System.Drawing.Size(72, 18)
        Me.lnkPurgeAudit.TabIndex = 10
        '
        'cmbUserName
        '
        Me.cmbUserName.Location = New System.Drawing.Point(525, 42)
        Me.cmbUserName.Name = "cmbUserName"
        Me.cmbUserName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbUserName.Size = New System.Drawing.Size(120, 20)
        Me.cmbUserName.TabIndex = 9
        Me.cmbUserName.Visible = False
        '
        'cmbEvents
        '
        Me.cmbEvents.Location = New System.Drawing.Point(51, 47)
        Me.cmbEvents.Name = "cmbEvents"
        Me.cmbEvents.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbEvents.Properties.Items.AddRange(New Object() {"", "Created", "Checked In", "Checked Out", "Copied", "Moved", "Moved to Recyclebin", "Permanent Deleted", "Profile Changed", "Rename", "Restored", "Create(Scanned)", "Version Changed", "Viewed", "Change AuditTrail", "Overwritten"})
        Me.cmbEvents.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbEvents.Size = New System.Drawing.Size(120, 20)
        Me.cmbEvents.TabIndex = 8
        '
        'dtpTrailto
        '
        Me.dtpTrailto.EditValue = New Date(2006, 5, 31, 0, 0, 0, 0)
        Me.dtpTrailto.Enabled = False
        Me.dtpTrailto.Location = New System.Drawing.Point(296, 13)
        Me.dtpTrailto.Name = "dtpTrailto"
        Me.dtpTrailto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTrailto.Size = New System.Drawing.Size(120, 20)
        Me.dtpTrailto.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(248, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Through:"
        '
        'dtpTrailFrom
        '
        Me.dtpTrailFrom.EditValue = New Date(2006, 5, 31, 0, 0, 0, 0)
        Me.dtpTrailFrom.Enabled = False
        Me.dtpTrailFrom.Location = New System.Drawing.Point(120, 13)
        Me.dtpTrailFrom.Name = "dtpTrailFrom"
        Me.dtpTrailFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTrailFrom.Size = New System.Drawing.Size(120, 20)
        Me.dtpTrailFrom.TabIndex = 1
        '
        'chkFrom
        '
        Me.chkFrom.Location = New System.Drawing.Point(11, 13)
        Me.chkFrom.Name = "chkFrom"
        Me.chkFrom.Properties.Caption = "Trail Date From:"
        Me.chkFrom.Size = New System.Drawing.Size(104, 19)
        Me.chkFrom.TabIndex = 0
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(440, 13)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(90, 23)
        Me.cmdView.TabIndex = 5
        Me.cmdView.Text = "&Show Audit Trail"
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(440, 45)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(80, 16)
        Me.lblUserName.TabIndex = 6
        Me.lblUserName.Text = "Filter By User:"
        Me.lblUserName.Visible = False
        '
        'lblEvent
        '
        Me.lblEvent.Location = New System.Drawing.Point(11, 50)
        Me.lblEvent.Name = "lblEvent"
        Me.lblEvent.Size = New System.Drawing.Size(40, 16)
        Me.lblEvent.TabIndex = 6
        Me.lblEvent.Text = "Event:"
        '
        'cmdPurgeAudit
        '
        Me.cmdPurgeAudit.Location = New System.Drawing.Point(432, 72)
        Me.cmdPurgeAudit.Name = "cmdPurgeAudit"
        Me.cmdPurgeAudit.Size = New System.Drawing.Size(90, 16)
        Me.cmdPurgeAudit.TabIndex = 5
        Me.cmdPurgeAudit.Text = "&Purge Audit"
        Me.cmdPurgeAudit.Visible = False
        '
        'pnGrid
        '
        Me.pnGrid.Controls.Add(Me.gdEvents)
        Me.pnGrid.Location = New System.Drawing.Point(0, 88)
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.Size = New System.Drawing.Size(696, 352)
        Me.pnGrid.TabIndex = 1
        Me.pnGrid.Text = "PanelControl2"
        '
        'gdEvents
        '
        Me.gdEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdEvents.EmbeddedNavigator.Name = ""
        Me.gdEvents.Location = New System.Drawing.Point(2, 2)
        Me.gdEvents.MainView = Me.gvEvents
        Me.gdEvents.Name = "gdEvents"
        Me.gdEvents.Size = New System.Drawing.Size(692, 348)
        Me.gdEvents.TabIndex = 4
        Me.gdEvents.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvEvents})
        '
        'gvEvents
        '
        Me.gvEvents.Appearance.GroupPanel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvEvents.Appearance.GroupPanel.ForeColor = System.Drawing.Color.Black
        Me.gvEvents.Appearance.GroupPanel.Options.UseFont = True
        Me.gvEvents.Appearance.GroupPanel.Options.UseForeColor = True
        Me.gvEvents.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvEvents.GridControl = Me.gdEvents
        Me.gvEvents.Name = "gvEvents"
        Me.gvEvents.OptionsBehavior.Editable = False
        Me.gvEvents.OptionsCustomization.AllowColumnMoving = False
        Me.gvEvents.OptionsCustomization.AllowGroup = False
        Me.gvEvents.OptionsMenu.EnableColumnMenu = False
        Me.gvEvents.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvEvents.OptionsNavigation.UseTabKey = False
        Me.gvEvents.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvEvents.OptionsView.ShowFilterPanel = False
        Me.gvEvents.OptionsView.ShowGroupPanel = False
        Me.gvEvents.OptionsView.ShowIndicator = False
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(536, 448)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 25)
        Me.cmdPrint.TabIndex = 3
        Me.cmdPrint.Text = "&Print"
        '
        'CmdClose
        '
        Me.CmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdClose.Location = New System.Drawing.Point(616, 448)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(75, 25)
        Me.CmdClose.TabIndex = 4
        Me.CmdClose.Text = "&Close"
        '
        'frmAuditevents
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.CmdClose
        Me.ClientSize = New System.Drawing.Size(696, 480)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnShowaudit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAuditevents"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Event Viewer"
        CType(Me.pnShowaudit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnShowaudit.ResumeLayout(False)
        CType(Me.lnkPurgeAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEvents.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.gdEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gdEvents As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEvents As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pnShowaudit As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnGrid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dtpTrailFrom As DevExpress.XtraEditors.DateEdit
    Public WithEvents chkFrom As DevExpress.XtraEditors.CheckEdit
    Public WithEvents dtpTrailto As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cmbEvents As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbUserName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblEvent As System.Windows.Forms.Label
    Friend WithEvents cmdPurgeAudit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lnkPurgeAudit As DevExpress.XtraEditors.HyperLinkEdit
End Class
End Namespace
