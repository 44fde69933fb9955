Namespace ZenvaVan
Partial Class frmVersionViewer
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVersionViewer))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.gdVersion = New DevExpress.XtraGrid.GridControl
        Me.gvVersion = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.popVersion = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.popCurrent = New DevExpress.XtraBars.BarButtonItem
        Me.PopDelete = New DevExpress.XtraBars.BarButtonItem
        Me.PopCopy = New DevExpress.XtraBars.BarButtonItem
        Me.popEditNotes = New DevExpress.XtraBars.BarButtonItem
        Me.barVersion = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.gdVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.Controls.Add(Me.cmdClose)
        Me.PanelControl1.Controls.Add(Me.gdVersion)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(5, 26)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(664, 416)
        Me.PanelControl1.TabIndex = 3
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(-213, -195)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(26, 15)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "X"
        '
        'gdVersion
        '
        Me.gdVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdVersion.Location = New System.Drawing.Point(2, 2)
        Me.gdVersion.MainView = Me.gvVersion
        Me.gdVersion.Name = "gdVersion"
        Me.gdVersion.Size = New System.Drawing.Size(660, 412)
        Me.gdVersion.TabIndex = 0
        Me.gdVersion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvVersion})
        '
        'gvVersion
        '
        Me.gvVersion.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvVersion.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvVersion.GridControl = Me.gdVersion
        Me.gvVersion.Name = "gvVersion"
        Me.gvVersion.OptionsBehavior.Editable = False
        Me.gvVersion.OptionsCustomization.AllowColumnMoving = False
        Me.gvVersion.OptionsCustomization.AllowFilter = False
        Me.gvVersion.OptionsCustomization.AllowSort = False
        Me.gvVersion.OptionsFilter.AllowColumnMRUFilterList = False
        Me.gvVersion.OptionsFilter.AllowMRUFilterList = False
        Me.gvVersion.OptionsMenu.EnableColumnMenu = False
        Me.gvVersion.OptionsMenu.EnableFooterMenu = False
        Me.gvVersion.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvVersion.OptionsNavigation.UseTabKey = False
        Me.gvVersion.OptionsPrint.PrintPreview = True
        Me.gvVersion.OptionsPrint.UsePrintStyles = True
        Me.gvVersion.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvVersion.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvVersion.OptionsView.ShowGroupPanel = False
        Me.gvVersion.OptionsView.ShowIndicator = False
        Me.gvVersion.PaintStyleName = "Skin"
        '
        'popVersion
        '
        Me.popVersion.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.popCurrent, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PopDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.PopCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditNotes)})
        Me.popVersion.Manager = Me.barVersion
        Me.popVersion.Name = "popVersion"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "&View"
        Me.BarButtonItem1.Id = 4
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'popCurrent
        '
        Me.popCurrent.Caption = "&Make Current"
        Me.popCurrent.Glyph = CType(resources.GetObject("popCurrent.Glyph"), System.Drawing.Image)
        Me.popCurrent.Id = 0
        Me.popCurrent.Name = "popCurrent"
        Me.popCurrent.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'PopDelete
        '
        Me.PopDelete.Caption = "&Delete"
        Me.PopDelete.Glyph = CType(resources.GetObject("PopDelete.Glyph"), System.Drawing.Image)
        Me.PopDelete.Id = 1
        Me.PopDelete.Name = "PopDelete"
        Me.PopDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'PopCopy
        '
        Me.PopCopy.Caption = "&Copy"
        Me.PopCopy.Glyph = CType(resources.GetObject("PopCopy.Glyph"), System.Drawing.Image)
        Me.PopCopy.Id = 2
        Me.PopCopy.Name = "PopCopy"
        Me.PopCopy.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'popEditNotes
        '
        Me.popEditNotes.Caption = "&Edit Version Notes"
        Me.popEditNotes.Glyph = CType(resources.GetObject("popEditNotes.Glyph"), System.Drawing.Image)
        Me.popEditNotes.Id = 3
        Me.popEditNotes.Name = "popEditNotes"
        Me.popEditNotes.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barVersion
        '
        Me.barVersion.AllowCustomization = False
        Me.barVersion.AllowMoveBarOnToolbar = False
        Me.barVersion.AllowQuickCustomization = False
        Me.barVersion.AllowShowToolbarsPopup = False
        Me.barVersion.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.barVersion.DockControls.Add(Me.barDockControlTop)
        Me.barVersion.DockControls.Add(Me.barDockControlBottom)
        Me.barVersion.DockControls.Add(Me.barDockControlLeft)
        Me.barVersion.DockControls.Add(Me.barDockControlRight)
        Me.barVersion.Form = Me
        Me.barVersion.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.popCurrent, Me.PopDelete, Me.PopCopy, Me.popEditNotes, Me.BarButtonItem1})
        Me.barVersion.MaxItemId = 5
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 1"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popCurrent), New DevExpress.XtraBars.LinkPersistInfo(Me.PopDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PopCopy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditNotes, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 1"
        '
        'frmVersionViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(674, 447)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVersionViewer"
        Me.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Version History"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.gdVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popVersion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barVersion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdVersion As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvVersion As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents popVersion As DevExpress.XtraBars.PopupMenu
    Friend WithEvents barVersion As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents popCurrent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopCopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditNotes As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
