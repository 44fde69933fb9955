Option Explicit On
Imports System.Management
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Net.Dns
Imports dvClientTools
Imports System.IO
Imports DVPI
Imports System.Resources
Imports GdPicture
Imports DevExpress.XtraNavBar
Imports System.Collections.Generic
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports vb = Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading.Thread
Imports System.Drawing.Drawing2D
Imports VSOffice.MAPI
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    <DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pnlPrevNext.TabIndex = 44
        Me.cmdPrevPg.Appearance.Font = New System.Drawing.Font("Tahoma", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrevPg.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdPrevPg.Appearance.Options.UseFont = True
        Me.cmdPrevPg.Appearance.Options.UseForeColor = True
        Me.cmdPrevPg.Appearance.Options.UseTextOptions = True
        Me.cmdPrevPg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPrevPg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPrevPg.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdPrevPg.Enabled = False
        Me.cmdPrevPg.Image = CType(resources.GetObject("cmdPrevPg.Image"), System.Drawing.Image)
        Me.cmdPrevPg.Location = New System.Drawing.Point(3, 1)
        Me.cmdPrevPg.Name = "cmdPrevPg"
        Me.cmdPrevPg.Size = New System.Drawing.Size(16, 16)
        Me.cmdPrevPg.TabIndex = 41
        Me.cmdNextPg.Appearance.Font = New System.Drawing.Font("Tahoma", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNextPg.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdNextPg.Appearance.Options.UseFont = True
        Me.cmdNextPg.Appearance.Options.UseForeColor = True
        Me.cmdNextPg.Appearance.Options.UseTextOptions = True
        Me.cmdNextPg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNextPg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdNextPg.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdNextPg.Enabled = False
        Me.cmdNextPg.Image = CType(resources.GetObject("cmdNextPg.Image"), System.Drawing.Image)
        Me.cmdNextPg.Location = New System.Drawing.Point(22, 1)
        Me.cmdNextPg.Name = "cmdNextPg"
        Me.cmdNextPg.Size = New System.Drawing.Size(16, 16)
        Me.cmdNextPg.TabIndex = 40
        Me.pnlImagePreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlImagePreview.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlImagePreview.Appearance.Options.UseBackColor = True
        Me.pnlImagePreview.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlImagePreview.Controls.Add(Me.cmdOpenFile)
        Me.pnlImagePreview.Location = New System.Drawing.Point(105, -20)
        Me.pnlImagePreview.Name = "pnlImagePreview"
        Me.pnlImagePreview.Size = New System.Drawing.Size(18, 18)
        Me.pnlImagePreview.TabIndex = 29
        Me.cmdOpenFile.Appearance.Font = New System.Drawing.Font("Tahoma", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenFile.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdOpenFile.Appearance.Options.UseFont = True
        Me.cmdOpenFile.Appearance.Options.UseForeColor = True
        Me.cmdOpenFile.Appearance.Options.UseTextOptions = True
        Me.cmdOpenFile.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOpenFile.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdOpenFile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdOpenFile.Image = CType(resources.GetObject("cmdOpenFile.Image"), System.Drawing.Image)
        Me.cmdOpenFile.Location = New System.Drawing.Point(1, 0)
        Me.cmdOpenFile.Name = "cmdOpenFile"
        Me.cmdOpenFile.Size = New System.Drawing.Size(19, 16)
        Me.cmdOpenFile.TabIndex = 41
        Me.cmdOpenFile.ToolTip = "View File"
        Me.pictbtmpanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pictbtmpanel.Location = New System.Drawing.Point(3, 3)
        Me.pictbtmpanel.Name = "pictbtmpanel"
        Me.pictbtmpanel.Properties.AllowFocused = False
        Me.pictbtmpanel.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pictbtmpanel.Properties.Appearance.Options.UseBackColor = True
        Me.pictbtmpanel.Properties.NullText = "No Image Available"
        Me.pictbtmpanel.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
        Me.pictbtmpanel.Properties.ShowMenu = False
        Me.pictbtmpanel.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.pictbtmpanel.Size = New System.Drawing.Size(122, 112)
        Me.pictbtmpanel.TabIndex = 212
        Me.tpVersion.Controls.Add(Me.gdVersion)
        Me.tpVersion.ImageIndex = 30
        Me.tpVersion.Name = "tpVersion"
        Me.tpVersion.Size = New System.Drawing.Size(586, 118)
        Me.tpVersion.Text = "Version"
        Me.gdVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdVersion.Location = New System.Drawing.Point(0, 0)
        Me.gdVersion.MainView = Me.gvVersion
        Me.gdVersion.Name = "gdVersion"
        Me.gdVersion.Size = New System.Drawing.Size(586, 118)
        Me.gdVersion.TabIndex = 7
        Me.gdVersion.ToolTipController = Me.ToolTipTreeTop
        Me.gdVersion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvVersion})
        Me.gvVersion.Appearance.Row.Options.UseTextOptions = True
        Me.gvVersion.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gvVersion.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.gvVersion.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvVersion.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvVersion.GridControl = Me.gdVersion
        Me.gvVersion.Name = "gvVersion"
        Me.gvVersion.OptionsBehavior.Editable = False
        Me.gvVersion.OptionsCustomization.AllowColumnMoving = False
        Me.gvVersion.OptionsCustomization.AllowFilter = False
        Me.gvVersion.OptionsMenu.EnableColumnMenu = False
        Me.gvVersion.OptionsMenu.EnableFooterMenu = False
        Me.gvVersion.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvVersion.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvVersion.OptionsView.ColumnAutoWidth = False
        Me.gvVersion.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvVersion.OptionsView.ShowGroupPanel = False
        Me.gvVersion.OptionsView.ShowHorzLines = False
        Me.gvVersion.OptionsView.ShowIndicator = False
        Me.gvVersion.OptionsView.ShowVertLines = False
        Me.tpRelation.Controls.Add(Me.gdRelation)
        Me.tpRelation.ImageIndex = 31
        Me.tpRelation.Name = "tpRelation"
        Me.tpRelation.Size = New System.Drawing.Size(586, 118)
        Me.tpRelation.Text = "Related Documents"
        Me.gdRelation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdRelation.Location = New System.Drawing.Point(0, 0)
        Me.gdRelation.MainView = Me.gvRelation
        Me.gdRelation.Name = "gdRelation"
        Me.gdRelation.Size = New System.Drawing.Size(586, 118)
        Me.gdRelation.TabIndex = 6
        Me.gdRelation.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRelation})
        Me.gvRelation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvRelation.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvRelation.GridControl = Me.gdRelation
        Me.gvRelation.Name = "gvRelation"
        Me.gvRelation.OptionsBehavior.Editable = False
        Me.gvRelation.OptionsCustomization.AllowColumnMoving = False
        Me.gvRelation.OptionsCustomization.AllowFilter = False
        Me.gvRelation.OptionsMenu.EnableColumnMenu = False
        Me.gvRelation.OptionsMenu.EnableFooterMenu = False
        Me.gvRelation.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRelation.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRelation.OptionsView.ColumnAutoWidth = False
        Me.gvRelation.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvRelation.OptionsView.ShowGroupPanel = False
        Me.gvRelation.OptionsView.ShowHorzLines = False
        Me.gvRelation.OptionsView.ShowIndicator = False
        Me.gvRelation.OptionsView.ShowVertLines = False
        Me.tpSecurity.Controls.Add(Me.gdRight)
        Me.tpSecurity.Name = "tpSecurity"
        Me.tpSecurity.Size = New System.Drawing.Size(586, 118)
        Me.tpSecurity.Text = "Security"
        Me.gdRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdRight.Location = New System.Drawing.Point(0, 0)
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.Name = "gdRight"
        Me.gdRight.Size = New System.Drawing.Size(586, 118)
        Me.gdRight.TabIndex = 5
        Me.gdRight.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRight})
        Me.gvRight.Appearance.Row.Options.UseTextOptions = True
        Me.gvRight.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gvRight.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.gvRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvRight.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvRight.GridControl = Me.gdRight
        Me.gvRight.Name = "gvRight"
        Me.gvRight.OptionsBehavior.Editable = False
        Me.gvRight.OptionsCustomization.AllowColumnMoving = False
        Me.gvRight.OptionsCustomization.AllowFilter = False
        Me.gvRight.OptionsMenu.EnableColumnMenu = False
        Me.gvRight.OptionsMenu.EnableFooterMenu = False
        Me.gvRight.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRight.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRight.OptionsView.ColumnAutoWidth = False
        Me.gvRight.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvRight.OptionsView.ShowGroupPanel = False
        Me.gvRight.OptionsView.ShowHorzLines = False
        Me.gvRight.OptionsView.ShowIndicator = False
        Me.gvRight.OptionsView.ShowVertLines = False
        Me.tpAuditTrail.Controls.Add(Me.gdAudittrail)
        Me.tpAuditTrail.ImageIndex = 29
        Me.tpAuditTrail.Name = "tpAuditTrail"
        Me.tpAuditTrail.Size = New System.Drawing.Size(586, 118)
        Me.tpAuditTrail.Text = "Audit Trail"
        Me.gdAudittrail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdAudittrail.Location = New System.Drawing.Point(0, 0)
        Me.gdAudittrail.MainView = Me.gvAuditTrail
        Me.gdAudittrail.Name = "gdAudittrail"
        Me.gdAudittrail.Size = New System.Drawing.Size(586, 118)
        Me.gdAudittrail.TabIndex = 7
        Me.gdAudittrail.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAuditTrail})
        Me.gvAuditTrail.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvAuditTrail.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAuditTrail.GridControl = Me.gdAudittrail
        Me.gvAuditTrail.Name = "gvAuditTrail"
        Me.gvAuditTrail.OptionsBehavior.Editable = False
        Me.gvAuditTrail.OptionsCustomization.AllowColumnMoving = False
        Me.gvAuditTrail.OptionsCustomization.AllowFilter = False
        Me.gvAuditTrail.OptionsMenu.EnableColumnMenu = False
        Me.gvAuditTrail.OptionsMenu.EnableFooterMenu = False
        Me.gvAuditTrail.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvAuditTrail.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAuditTrail.OptionsView.ColumnAutoWidth = False
        Me.gvAuditTrail.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAuditTrail.OptionsView.ShowGroupPanel = False
        Me.gvAuditTrail.OptionsView.ShowHorzLines = False
        Me.gvAuditTrail.OptionsView.ShowIndicator = False
        Me.gvAuditTrail.OptionsView.ShowVertLines = False
        Me.tpShortcuts.Controls.Add(Me.grpShortcut)
        Me.tpShortcuts.Name = "tpShortcuts"
        Me.tpShortcuts.Size = New System.Drawing.Size(586, 118)
        Me.tpShortcuts.Text = "Linked From"
        Me.grpShortcut.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10)
        Me.grpShortcut.AppearanceCaption.Options.UseFont = True
        Me.grpShortcut.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpShortcut.Controls.Add(Me.gdShortcuts)
        Me.grpShortcut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpShortcut.Location = New System.Drawing.Point(0, 0)
        Me.grpShortcut.Name = "grpShortcut"
        Me.grpShortcut.ShowCaption = False
        Me.grpShortcut.Size = New System.Drawing.Size(586, 118)
        Me.grpShortcut.TabIndex = 213
        Me.grpShortcut.Text = "Link Files"
        Me.gdShortcuts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdShortcuts.Location = New System.Drawing.Point(0, 0)
        Me.gdShortcuts.MainView = Me.gvShortcuts
        Me.gdShortcuts.Name = "gdShortcuts"
        Me.gdShortcuts.Size = New System.Drawing.Size(586, 118)
        Me.gdShortcuts.TabIndex = 8
        Me.gdShortcuts.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvShortcuts})
        Me.gvShortcuts.Appearance.Row.Options.UseTextOptions = True
        Me.gvShortcuts.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gvShortcuts.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvShortcuts.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvShortcuts.GridControl = Me.gdShortcuts
        Me.gvShortcuts.Name = "gvShortcuts"
        Me.gvShortcuts.OptionsBehavior.Editable = False
        Me.gvShortcuts.OptionsCustomization.AllowColumnMoving = False
        Me.gvShortcuts.OptionsCustomization.AllowFilter = False
        Me.gvShortcuts.OptionsMenu.EnableColumnMenu = False
        Me.gvShortcuts.OptionsMenu.EnableFooterMenu = False
        Me.gvShortcuts.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvShortcuts.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvShortcuts.OptionsView.ColumnAutoWidth = False
        Me.gvShortcuts.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvShortcuts.OptionsView.ShowGroupPanel = False
        Me.gvShortcuts.OptionsView.ShowHorzLines = False
        Me.gvShortcuts.OptionsView.ShowIndicator = False
        Me.gvShortcuts.OptionsView.ShowVertLines = False
        Me.pnlTab.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTab.Controls.Add(Me.tcmain)
        Me.pnlTab.Controls.Add(Me.stdocbarmain)
        Me.pnlTab.Controls.Add(Me.spiltInfotab)
        Me.pnlTab.Controls.Add(Me.PnlBottom)
        Me.pnlTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab.Location = New System.Drawing.Point(2, 0)
        Me.pnlTab.Name = "pnlTab"
        Me.pnlTab.Size = New System.Drawing.Size(594, 538)
        Me.pnlTab.TabIndex = 8
        Me.tcmain.AllowDrop = True
        Me.tcmain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tcmain.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tcmain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcmain.HeaderButtons = CType((DevExpress.XtraTab.TabButtons.Close Or DevExpress.XtraTab.TabButtons.[Default]), DevExpress.XtraTab.TabButtons)
        Me.tcmain.Images = Me.imglstMain
        Me.tcmain.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.tcmain.Location = New System.Drawing.Point(0, 28)
        Me.tcmain.Name = "tcmain"
        Me.tcmain.Size = New System.Drawing.Size(594, 356)
        Me.tcmain.TabIndex = 2
        Me.spiltInfotab.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spiltInfotab.Location = New System.Drawing.Point(0, 384)
        Me.spiltInfotab.LookAndFeel.SkinName = "Seven Classic"
        Me.spiltInfotab.LookAndFeel.UseDefaultLookAndFeel = False
        Me.spiltInfotab.Name = "spiltInfotab"
        Me.spiltInfotab.Size = New System.Drawing.Size(594, 5)
        Me.spiltInfotab.TabIndex = 3
        Me.spiltInfotab.TabStop = False
        Me.PnlBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PnlBottom.Controls.Add(Me.grpInfoTab)
        Me.PnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlBottom.Location = New System.Drawing.Point(0, 389)
        Me.PnlBottom.Name = "PnlBottom"
        Me.PnlBottom.Size = New System.Drawing.Size(594, 149)
        Me.PnlBottom.TabIndex = 0
        Me.grpInfoTab.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpInfoTab.Controls.Add(Me.PanelControl1)
        Me.grpInfoTab.Controls.Add(Me.TabInfo)
        Me.grpInfoTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpInfoTab.Location = New System.Drawing.Point(0, 0)
        Me.grpInfoTab.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.grpInfoTab.Name = "grpInfoTab"
        Me.grpInfoTab.ShowCaption = False
        Me.grpInfoTab.Size = New System.Drawing.Size(594, 149)
        Me.grpInfoTab.TabIndex = 0
        Me.grpInfoTab.Text = "GroupControl1"
        Me.PanelControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.BackColor2 = System.Drawing.Color.White
        Me.PanelControl1.Appearance.BorderColor = System.Drawing.Color.White
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.Appearance.Options.UseBorderColor = True
        Me.PanelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.hypbtmpnl)
        Me.PanelControl1.Location = New System.Drawing.Point(487, 3)
        Me.PanelControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(80, 18)
        Me.PanelControl1.TabIndex = 45
        Me.hypbtmpnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hypbtmpnl.EditValue = "Create Link"
        Me.hypbtmpnl.Location = New System.Drawing.Point(0, 0)
        Me.hypbtmpnl.MenuManager = Me.barMain
        Me.hypbtmpnl.Name = "hypbtmpnl"
        Me.hypbtmpnl.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypbtmpnl.Properties.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.hypbtmpnl.Properties.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.hypbtmpnl.Properties.Appearance.Options.UseBackColor = True
        Me.hypbtmpnl.Properties.Appearance.Options.UseBorderColor = True
        Me.hypbtmpnl.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hypbtmpnl.Size = New System.Drawing.Size(80, 18)
        Me.hypbtmpnl.TabIndex = 0
        Me.hypbtmpnl.ToolTip = "Create Link"
        Me.popDocuments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miRequestCheckIn)})
        Me.popDocuments.Manager = Me.barMain
        Me.popDocuments.Name = "popDocuments"
        Me.pnlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlMain.Controls.Add(Me.pnlTab)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(205, 94)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.pnlMain.Size = New System.Drawing.Size(598, 538)
        Me.pnlMain.TabIndex = 4
        Me.popTask.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.miNewTask, "New Task"), New DevExpress.XtraBars.LinkPersistInfo(Me.miEditTask, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.miDeleteTask, "Delete"), New DevExpress.XtraBars.LinkPersistInfo(Me.miPriority, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miMarkDone), New DevExpress.XtraBars.LinkPersistInfo(Me.miFileTask, True)})
        Me.popTask.Manager = Me.barMain
        Me.popTask.Name = "popTask"
        Me.tmrReminder.Interval = 60000
        Me.PopupTreeList.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenNewtabTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popNewCabFolTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popImportDoscTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popScanDocsTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popBurnCDTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubExport), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popSearchTree, "&Search", True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCutTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCopyTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popPasteTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popDeleteTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popRenameTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popRefreshTree, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popPropertiesTree, "P&roperties", True)})
        Me.PopupTreeList.Manager = Me.barMain
        Me.PopupTreeList.Name = "PopupTreeList"
        Me.PopupGridBlankArea.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popNewcabFolGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popImportDocsGridBlank), New DevExpress.XtraBars.LinkPersistInfo(Me.popScanDocsGridBlank), New DevExpress.XtraBars.LinkPersistInfo(Me.popArrIconGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popPasteGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCustomizeGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCustomizeFlag), New DevExpress.XtraBars.LinkPersistInfo(Me.popCloseTabGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRefresh, True)})
        Me.PopupGridBlankArea.Manager = Me.barMain
        Me.PopupGridBlankArea.Name = "PopupGridBlankArea"
        Me.PopupGridFileFolder.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popViewGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenWithGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popgridOpenFileLoc), New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenNewTabGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popCheckInGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCheckOutGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popUndoCheckOutGrid), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popImportDocsGrid, "&Imports Docs...", True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popScanDocsGrid, "&Scan Docs...", True), New DevExpress.XtraBars.LinkPersistInfo(Me.poppdf), New DevExpress.XtraBars.LinkPersistInfo(Me.popScantofilegrid), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubExport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popEmailWith), New DevExpress.XtraBars.LinkPersistInfo(Me.popBurnCDGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popRouteDocument, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popFlag), New DevExpress.XtraBars.LinkPersistInfo(Me.popCreateLinkGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popSetRelationGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popRelationGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popSearchGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCutGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCopyGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popPasteGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popDeleteGrid), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popRenameGrid, "Rena&me"), New DevExpress.XtraBars.LinkPersistInfo(Me.popVersionGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popAudittrailGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popPropertiesGrid, True)})
        Me.PopupGridFileFolder.Manager = Me.barMain
        Me.PopupGridFileFolder.Name = "PopupGridFileFolder"
        Me.PopupNotify.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenConnect), New DevExpress.XtraBars.LinkPersistInfo(Me.popServerName), New DevExpress.XtraBars.LinkPersistInfo(Me.popLogOut), New DevExpress.XtraBars.LinkPersistInfo(Me.popHelp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popAbout), New DevExpress.XtraBars.LinkPersistInfo(Me.popViewAlerts, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popOption, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popExit, True)})
        Me.PopupNotify.Manager = Me.barMain
        Me.PopupNotify.Name = "PopupNotify"
        Me.AxMAPIMessages1.Enabled = True
        Me.AxMAPIMessages1.Location = New System.Drawing.Point(227, -21)
        Me.AxMAPIMessages1.Name = "AxMAPIMessages1"
        Me.AxMAPIMessages1.OcxState = CType(resources.GetObject("AxMAPIMessages1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMAPIMessages1.Size = New System.Drawing.Size(38, 38)
        Me.AxMAPIMessages1.TabIndex = 5
        Me.AxMAPISession1.Enabled = True
        Me.AxMAPISession1.Location = New System.Drawing.Point(8, 57)
        Me.AxMAPISession1.Name = "AxMAPISession1"
        Me.AxMAPISession1.OcxState = CType(resources.GetObject("AxMAPISession1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMAPISession1.Size = New System.Drawing.Size(38, 38)
        Me.AxMAPISession1.TabIndex = 6
        Me.DefaultLookAndFeel_Skins.LookAndFeel.SkinName = "iMaginary"
        Me.popNewTask.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miTaskOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miPersonal)})
        Me.popNewTask.Manager = Me.barMain
        Me.popNewTask.Name = "popNewTask"
        Me.PopupSearch.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupSaveSearchDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.popupSaveSearchrefine), New DevExpress.XtraBars.LinkPersistInfo(Me.popupsavesearchEdit)})
        Me.PopupSearch.Manager = Me.barMain
        Me.PopupSearch.Name = "PopupSearch"
        Me.imgNotifyIcon.ImageStream = CType(resources.GetObject("imgNotifyIcon.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgNotifyIcon.Images.SetKeyName(0, "AppIcon")
        Me.imgNotifyIcon.Images.SetKeyName(1, "Disconnect")
        Me.imgNotifyIcon.Images.SetKeyName(2, "LogOut")
        Me.imgNotifyIcon.Images.SetKeyName(3, "Task")
        Me.imgNotifyIcon.Images.SetKeyName(4, "User")
        Me.imgNotifyIcon.Images.SetKeyName(5, "Group")
        Me.imgNotifyIcon.Images.SetKeyName(6, "Alert")
        Me.imgNotifyIcon.Images.SetKeyName(7, "NotifyWindow")
        Me.imgNotifyIcon.Images.SetKeyName(8, "LogOut_old")
        Me.imgNotifyIcon.Images.SetKeyName(9, "Disconnect_old")
        Me.imgNotifyIcon.Images.SetKeyName(10, "AppIcon_old")
        Me.imglstcardview.ImageSize = New System.Drawing.Size(42, 42)
        Me.imglstcardview.ImageStream = CType(resources.GetObject("imglstcardview.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstcardview.Images.SetKeyName(0, "foldertofolder_32.png")
        Me.imglstcardview.Images.SetKeyName(1, "FolderClosed_7_2_05.png")
        Me.imglstcardview.Images.SetKeyName(2, "1502_othersettings_28.png")
        Me.imglstcardview.Images.SetKeyName(3, "Thumbnail.png")
        Me.imglstcardview.Images.SetKeyName(4, "detailview.png")
        Me.imglstcardview.Images.SetKeyName(5, "recycle.png")
        Me.imglstcardview.Images.SetKeyName(6, "recycle_ful.png")
        Me.imglstTaskAttributes.ImageStream = CType(resources.GetObject("imglstTaskAttributes.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstTaskAttributes.Images.SetKeyName(0, "priorityMark.png")
        Me.imglstTaskAttributes.Images.SetKeyName(1, "NewTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(5, "EditTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(6, "TaskIn_16.png")
        Me.imglstTaskAttributes.Images.SetKeyName(7, "TaskOut_16.png")
        Me.imglstTaskAttributes.Images.SetKeyName(8, "Personal_Task_16.png")
        Me.imglstTaskAttributes.Images.SetKeyName(9, "TaskInPriority.png")
        Me.imglstTaskAttributes.Images.SetKeyName(10, "TaskPriorityOut.png")
        Me.imglstTaskAttributes.Images.SetKeyName(11, "Personal_Priority_Task_16.png")
        Me.imglstTaskAttributes.Images.SetKeyName(12, "PriorityTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(13, "NormalTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(14, "markdone.png")
        Me.imglstTaskAttributes.Images.SetKeyName(15, "UndoneTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(16, "DelTask.png")
        Me.tmrCheckForNewTasks.Interval = 15000
        Me.BarLargeButtonItem1.Caption = "Logout"
        Me.BarLargeButtonItem1.Glyph = CType(resources.GetObject("BarLargeButtonItem1.Glyph"), System.Drawing.Image)
        Me.BarLargeButtonItem1.Hint = "Logout"
        Me.BarLargeButtonItem1.Id = 161
        Me.BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        Me.BarLargeButtonItem1.Tag = ""
        Me.popTabPage.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popTabNewTab), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabClose, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabCloseAll)})
        Me.popTabPage.Manager = Me.barMain
        Me.popTabPage.Name = "popTabPage"
        Me.lbDocuments.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbDocuments.Appearance.Options.UseBackColor = True
        Me.lbDocuments.Location = New System.Drawing.Point(56, 112)
        Me.lbDocuments.Name = "lbDocuments"
        Me.lbDocuments.Size = New System.Drawing.Size(200, 75)
        Me.lbDocuments.TabIndex = 0
        Me.lbDocuments.Visible = False
        Me.ImgFlag.ImageStream = CType(resources.GetObject("ImgFlag.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImgFlag.Images.SetKeyName(0, "black.png")
        Me.ImgFlag.Images.SetKeyName(1, "blue01.png")
        Me.ImgFlag.Images.SetKeyName(2, "blue02.png")
        Me.ImgFlag.Images.SetKeyName(3, "blue03.png")
        Me.ImgFlag.Images.SetKeyName(4, "blue03a.png")
        Me.ImgFlag.Images.SetKeyName(5, "blue04.png")
        Me.ImgFlag.Images.SetKeyName(6, "blue05.png")
        Me.ImgFlag.Images.SetKeyName(7, "blue06.png")
        Me.ImgFlag.Images.SetKeyName(8, "blue07.png")
        Me.ImgFlag.Images.SetKeyName(9, "blue08.png")
        Me.ImgFlag.Images.SetKeyName(10, "brown.png")
        Me.ImgFlag.Images.SetKeyName(11, "brown2.png")
        Me.ImgFlag.Images.SetKeyName(12, "brown3.png")
        Me.ImgFlag.Images.SetKeyName(13, "brown4.png")
        Me.ImgFlag.Images.SetKeyName(14, "brown5.png")
        Me.ImgFlag.Images.SetKeyName(15, "flag.grnyllw.png")
        Me.ImgFlag.Images.SetKeyName(16, "flag_01.png")
        Me.ImgFlag.Images.SetKeyName(17, "flag_BLACK.png")
        Me.ImgFlag.Images.SetKeyName(18, "flag_blueplain.png")
        Me.ImgFlag.Images.SetKeyName(19, "flag_darkearth.png")
        Me.ImgFlag.Images.SetKeyName(20, "flag_doe.png")
        Me.ImgFlag.Images.SetKeyName(21, "flag_grnplain.png")
        Me.ImgFlag.Images.SetKeyName(22, "flag_lightgrey.png")
        Me.ImgFlag.Images.SetKeyName(23, "flag_ornpl.png")
        Me.ImgFlag.Images.SetKeyName(24, "flag_RED1.png")
        Me.ImgFlag.Images.SetKeyName(25, "flag_rose.png")
        Me.ImgFlag.Images.SetKeyName(26, "flagplain.png")
        Me.ImgFlag.Images.SetKeyName(27, "green.png")
        Me.ImgFlag.Images.SetKeyName(28, "green1.png")
        Me.ImgFlag.Images.SetKeyName(29, "green2.png")
        Me.ImgFlag.Images.SetKeyName(30, "green3.png")
        Me.ImgFlag.Images.SetKeyName(31, "green4.png")
        Me.ImgFlag.Images.SetKeyName(32, "green5.png")
        Me.ImgFlag.Images.SetKeyName(33, "grey.png")
        Me.ImgFlag.Images.SetKeyName(34, "grey2.png")
        Me.ImgFlag.Images.SetKeyName(35, "orange.png")
        Me.ImgFlag.Images.SetKeyName(36, "purple.png")
        Me.ImgFlag.Images.SetKeyName(37, "purple1.png")
        Me.ImgFlag.Images.SetKeyName(38, "purple1a.png")
        Me.ImgFlag.Images.SetKeyName(39, "purple2.png")
        Me.ImgFlag.Images.SetKeyName(40, "purple3.png")
        Me.ImgFlag.Images.SetKeyName(41, "purple3b.png")
        Me.ImgFlag.Images.SetKeyName(42, "purple4.png")
        Me.ImgFlag.Images.SetKeyName(43, "red02.png")
        Me.ImgFlag.Images.SetKeyName(44, "red03.png")
        Me.ImgFlag.Images.SetKeyName(45, "red04.png")
        Me.GridView3.Appearance.Row.Options.UseTextOptions = True
        Me.GridView3.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView3.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.GridView3.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsBehavior.Editable = False
        Me.GridView3.OptionsCustomization.AllowColumnMoving = False
        Me.GridView3.OptionsCustomization.AllowFilter = False
        Me.GridView3.OptionsMenu.EnableColumnMenu = False
        Me.GridView3.OptionsMenu.EnableFooterMenu = False
        Me.GridView3.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView3.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView3.OptionsView.ColumnAutoWidth = False
        Me.GridView3.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView3.OptionsView.ShowGroupPanel = False
        Me.GridView3.OptionsView.ShowHorzLines = False
        Me.GridView3.OptionsView.ShowIndicator = False
        Me.GridView3.OptionsView.ShowVertLines = False
        Me.GridView6.Appearance.Row.Options.UseTextOptions = True
        Me.GridView6.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView6.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.GridView6.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView6.Name = "GridView6"
        Me.GridView6.OptionsBehavior.Editable = False
        Me.GridView6.OptionsCustomization.AllowColumnMoving = False
        Me.GridView6.OptionsCustomization.AllowFilter = False
        Me.GridView6.OptionsMenu.EnableColumnMenu = False
        Me.GridView6.OptionsMenu.EnableFooterMenu = False
        Me.GridView6.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView6.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView6.OptionsView.ColumnAutoWidth = False
        Me.GridView6.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView6.OptionsView.ShowGroupPanel = False
        Me.GridView6.OptionsView.ShowHorzLines = False
        Me.GridView6.OptionsView.ShowIndicator = False
        Me.GridView6.OptionsView.ShowVertLines = False
        Me.imglstlayout.ImageStream = CType(resources.GetObject("imglstlayout.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstlayout.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstlayout.Images.SetKeyName(0, "thumbnails_prevt.png")
        Me.imglstlayout.Images.SetKeyName(1, "thumbnails_next.png")
        Me.imglstlayout.Images.SetKeyName(2, "previousGrey.gif")
        Me.imglstlayout.Images.SetKeyName(3, "nextGrey.gif")
        Me.imglstlayout.Images.SetKeyName(4, "nextGreydown.gif")
        Me.imglstlayout.Images.SetKeyName(5, "nextGreyup.gif")
        Me.popupWF.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAddStaticWF), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewStaticWF)})
        Me.popupWF.Manager = Me.barMain
        Me.popupWF.Name = "popupWF"
        Me.SimpleButton1.Appearance.Font = New System.Drawing.Font("Tahoma", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleButton1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.SimpleButton1.Appearance.Options.UseFont = True
        Me.SimpleButton1.Appearance.Options.UseForeColor = True
        Me.SimpleButton1.Appearance.Options.UseTextOptions = True
        Me.SimpleButton1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleButton1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.SimpleButton1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.SimpleButton1.Image = CType(resources.GetObject("SimpleButton1.Image"), System.Drawing.Image)
        Me.SimpleButton1.Location = New System.Drawing.Point(3, 1)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(16, 16)
        Me.SimpleButton1.TabIndex = 41
        Me.SimpleButton2.Appearance.Font = New System.Drawing.Font("Tahoma", 12, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleButton2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.SimpleButton2.Appearance.Options.UseFont = True
        Me.SimpleButton2.Appearance.Options.UseForeColor = True
        Me.SimpleButton2.Appearance.Options.UseTextOptions = True
        Me.SimpleButton2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleButton2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.SimpleButton2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.SimpleButton2.Image = CType(resources.GetObject("SimpleButton2.Image"), System.Drawing.Image)
        Me.SimpleButton2.Location = New System.Drawing.Point(22, 1)
        Me.SimpleButton2.Name = "SimpleButton2"
    End Sub

End Class

End Namespace
