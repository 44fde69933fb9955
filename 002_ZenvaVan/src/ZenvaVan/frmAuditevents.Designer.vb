Namespace ZenvaVan
Partial Class frmAuditevents
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    '
    ' The Dispose method overrides the method inherited from System.ComponentModel.Component.
    '
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pnlSpaceser As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDocsLocation As DevExpress.XtraEditors.ButtonEdit
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Me.pnShowaudit = New DevExpress.XtraEditors.PanelControl
        Me.txtDocsLocation = New DevExpress.XtraEditors.ButtonEdit
        Me.Label7 = New System.Windows.Forms.Label
        Me.lnkPurgeAudit = New DevExpress.XtraEditors.HyperLinkEdit
        Me.cmbUserName = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbEvents = New DevExpress.XtraEditors.ComboBoxEdit
        Me.dtpTrailto = New DevExpress.XtraEditors.DateEdit
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.dtpTrailFrom = New DevExpress.XtraEditors.DateEdit
        Me.chkFrom = New DevExpress.XtraEditors.CheckEdit
        Me.cmdView = New DevExpress.XtraEditors.SimpleButton
        Me.lblUserName = New DevExpress.XtraEditors.LabelControl
        Me.lblEvent = New DevExpress.XtraEditors.LabelControl
        Me.pnGrid = New DevExpress.XtraEditors.PanelControl
        Me.gdEvents = New DevExpress.XtraGrid.GridControl
        Me.gvEvents = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdPrint = New DevExpress.XtraEditors.SimpleButton
        Me.CmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.pnlSpaceser = New DevExpress.XtraEditors.PanelControl
        CType(Me.pnShowaudit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnShowaudit.SuspendLayout()
        CType(Me.txtDocsLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkPurgeAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEvents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailto.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGrid.SuspendLayout()
        CType(Me.gdEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSpaceser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnShowaudit
        '
        Me.pnShowaudit.Controls.Add(Me.txtDocsLocation)
        Me.pnShowaudit.Controls.Add(Me.Label7)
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
        Me.pnShowaudit.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnShowaudit.Location = New System.Drawing.Point(5, 5)
        Me.pnShowaudit.Name = "pnShowaudit"
        Me.pnShowaudit.Size = New System.Drawing.Size(699, 107)
        Me.pnShowaudit.TabIndex = 0
        '
        'txtDocsLocation
        '
        Me.txtDocsLocation.Location = New System.Drawing.Point(118, 70)
        Me.txtDocsLocation.Name = "txtDocsLocation"
        Me.txtDocsLocation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", "B", Nothing, True), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", "D", Nothing, True)})
        Me.txtDocsLocation.Size = New System.Drawing.Size(300, 20)
        Me.txtDocsLocation.TabIndex = 25
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(27, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 16)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Under Location:"
        '
        'lnkPurgeAudit
        '
        Me.lnkPurgeAudit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkPurgeAudit.EditValue = "Purge Options"
        Me.lnkPurgeAudit.Location = New System.Drawing.Point(621, 6)
        Me.lnkPurgeAudit.Name = "lnkPurgeAudit"
        Me.lnkPurgeAudit.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkPurgeAudit.Properties.Appearance.Options.UseBackColor = True
        Me.lnkPurgeAudit.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkPurgeAudit.Size = New System.Drawing.Size(72, 18)
        Me.lnkPurgeAudit.TabIndex = 10
        '
        'cmbUserName
        '
        Me.cmbUserName.Location = New System.Drawing.Point(573, 49)
        Me.cmbUserName.Name = "cmbUserName"
        Me.cmbUserName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.cmbUserName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbUserName.Size = New System.Drawing.Size(120, 20)
        Me.cmbUserName.TabIndex = 9
        Me.cmbUserName.Visible = False
        '
        'cmbEvents
        '
        Me.cmbEvents.Location = New System.Drawing.Point(118, 38)
        Me.cmbEvents.Name = "cmbEvents"
        Me.cmbEvents.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.cmbEvents.Properties.Items.AddRange(New Object() {"", "Viewed", "Created", "Copied", "Routed", "Renamed", "Moved", "Checked In", "Checked Out", "New Version", "Changed AuditTrail", "Profile or Index Value Changed", "Move To Recyclebin", "Restored", "Permanent Deleted", "Exported", "Create(Scanned)", "Overwritten", "Printed from Preview", "Document Notes Changed"})
        Me.cmbEvents.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbEvents.Size = New System.Drawing.Size(121, 20)
        Me.cmbEvents.TabIndex = 8
        '
        'dtpTrailto
        '
        Me.dtpTrailto.EditValue = New Date(2006, 5, 31, 0, 0, 0, 0)
        Me.dtpTrailto.Enabled = False
        Me.dtpTrailto.Location = New System.Drawing.Point(298, 9)
        Me.dtpTrailto.Name = "dtpTrailto"
        Me.dtpTrailto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.dtpTrailto.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpTrailto.Size = New System.Drawing.Size(120, 20)
        Me.dtpTrailto.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(250, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Through:"
        '
        'dtpTrailFrom
        '
        Me.dtpTrailFrom.EditValue = New Date(2006, 5, 31, 0, 0, 0, 0)
        Me.dtpTrailFrom.Enabled = False
        Me.dtpTrailFrom.Location = New System.Drawing.Point(118, 9)
        Me.dtpTrailFrom.Name = "dtpTrailFrom"
        Me.dtpTrailFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.dtpTrailFrom.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpTrailFrom.Size = New System.Drawing.Size(120, 20)
        Me.dtpTrailFrom.TabIndex = 1
        '
        'chkFrom
        '
        Me.chkFrom.Location = New System.Drawing.Point(11, 10)
        Me.chkFrom.Name = "chkFrom"
        Me.chkFrom.Properties.Caption = "Trail Date From:"
        Me.chkFrom.Size = New System.Drawing.Size(95, 18)
        Me.chkFrom.TabIndex = 0
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(436, 68)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(90, 21)
        Me.cmdView.TabIndex = 5
        Me.cmdView.Text = "&Show Audit Trail"
        '
        'lblUserName
        '
        Me.lblUserName.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Appearance.Options.UseBackColor = True
        Me.lblUserName.Location = New System.Drawing.Point(599, 30)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(68, 13)
        Me.lblUserName.TabIndex = 6
        Me.lblUserName.Text = "Filter By User:"
        Me.lblUserName.Visible = False
        '
        'lblEvent
        '
        Me.lblEvent.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblEvent.Appearance.Options.UseBackColor = True
        Me.lblEvent.Location = New System.Drawing.Point(72, 42)
        Me.lblEvent.Name = "lblEvent"
        Me.lblEvent.Size = New System.Drawing.Size(32, 13)
        Me.lblEvent.TabIndex = 6
        Me.lblEvent.Text = "Event:"
        '
        'pnGrid
        '
        Me.pnGrid.Controls.Add(Me.gdEvents)
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Location = New System.Drawing.Point(5, 122)
        Me.pnGrid.Name = "pnGrid"
        Me.pnGrid.Size = New System.Drawing.Size(699, 464)
        Me.pnGrid.TabIndex = 1
        '
        'gdEvents
        '
        Me.gdEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdEvents.Location = New System.Drawing.Point(2, 2)
        Me.gdEvents.MainView = Me.gvEvents
        Me.gdEvents.Name = "gdEvents"
        Me.gdEvents.Size = New System.Drawing.Size(695, 460)
        Me.gdEvents.TabIndex = 4
        Me.gdEvents.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvEvents})
        '
        'gvEvents
        '
        Me.gvEvents.Appearance.GroupPanel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvEvents.Appearance.GroupPanel.ForeColor = System.Drawing.Color.Black
        Me.gvEvents.Appearance.GroupPanel.Options.UseFont = True
        Me.gvEvents.Appearance.GroupPanel.Options.UseForeColor = True
        Me.gvEvents.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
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
        Me.gvEvents.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvEvents.OptionsView.ShowGroupPanel = False
        Me.gvEvents.OptionsView.ShowIndicator = False
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.Location = New System.Drawing.Point(551, 593)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(73, 21)
        Me.cmdPrint.TabIndex = 3
        Me.cmdPrint.Text = "&Print"
        '
        'CmdClose
        '
        Me.CmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdClose.Location = New System.Drawing.Point(631, 593)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(73, 21)
        Me.CmdClose.TabIndex = 4
        Me.CmdClose.Text = "&Close"
        '
        'pnlSpaceser
        '
        Me.pnlSpaceser.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlSpaceser.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSpaceser.Location = New System.Drawing.Point(5, 112)
        Me.pnlSpaceser.Name = "pnlSpaceser"
        Me.pnlSpaceser.Size = New System.Drawing.Size(699, 10)
        Me.pnlSpaceser.TabIndex = 5
        '
        'frmAuditevents
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.CmdClose
        Me.ClientSize = New System.Drawing.Size(709, 621)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnlSpaceser)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.pnShowaudit)
        Me.MinimizeBox = False
        Me.Name = "frmAuditevents"
        Me.Padding = New System.Windows.Forms.Padding(5, 5, 5, 35)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Event Viewer"
        CType(Me.pnShowaudit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnShowaudit.ResumeLayout(False)
        Me.pnShowaudit.PerformLayout()
        CType(Me.txtDocsLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkPurgeAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEvents.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailto.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGrid.ResumeLayout(False)
        CType(Me.gdEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSpaceser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdEvents As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEvents As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pnShowaudit As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnGrid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dtpTrailFrom As DevExpress.XtraEditors.DateEdit
    Public WithEvents chkFrom As DevExpress.XtraEditors.CheckEdit
    Public WithEvents dtpTrailto As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cmbEvents As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbUserName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblUserName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblEvent As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lnkPurgeAudit As DevExpress.XtraEditors.HyperLinkEdit

End Class
End Namespace
