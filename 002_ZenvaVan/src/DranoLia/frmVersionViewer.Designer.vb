Imports System.ComponentModel
Imports DevExpress.XtraBars

Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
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

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdVersion As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvVersion As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCurrent As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents popVersion As DevExpress.XtraBars.PopupMenu
    Friend WithEvents barVersion As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents popCurrent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopCopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditNotes As DevExpress.XtraBars.BarButtonItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdDelete = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCurrent = New DevExpress.XtraEditors.SimpleButton
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.gdVersion = New DevExpress.XtraGrid.GridControl
        Me.gvVersion = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.popVersion = New DevExpress.XtraBars.PopupMenu
        Me.popCurrent = New DevExpress.XtraBars.BarButtonItem
        Me.PopDelete = New DevExpress.XtraBars.BarButtonItem
        Me.PopCopy = New DevExpress.XtraBars.BarButtonItem
        Me.popEditNotes = New DevExpress.XtraBars.BarButtonItem
        Me.barVersion = New DevExpress.XtraBars.BarManager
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
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(408, 416)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 23)
        Me.cmdDelete.TabIndex = 3
        Me.cmdDelete.Text = "&Delete"
        '
        'cmdCurrent
        '
        Me.cmdCurrent.Location = New System.Drawing.Point(496, 416)
        Me.cmdCurrent.Name = "cmdCurrent"
        Me.cmdCurrent.Size = New System.Drawing.Size(80, 23)
        Me.cmdCurrent.TabIndex = 2
        Me.cmdCurrent.Text = "&Make Current"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(584, 416)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.Controls.Add(Me.gdVersion)
        Me.PanelControl1.Location = New System.Drawing.Point(0, 2)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(672, 408)
        Me.PanelControl1.TabIndex = 3
        Me.PanelControl1.Text = "PanelControl1"
        '
        'gdVersion
        '
        Me.gdVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdVersion.EmbeddedNavigator.Name = ""
        Me.gdVersion.Location = New System.Drawing.Point(2, 2)
        Me.gdVersion.MainView = Me.gvVersion
        Me.gdVersion.Name = "gdVersion"
        Me.gdVersion.Size = New System.Drawing.Size(668, 404)
        Me.gdVersion.TabIndex = 0
        Me.gdVersion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvVersion})
        '
        'gvVersion
        '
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
        Me.gvVersion.OptionsView.ShowFilterPanel = False
        Me.gvVersion.OptionsView.ShowGroupPanel = False
        Me.gvVersion.OptionsView.ShowIndicator = False
        Me.gvVersion.PaintStyleName = "Skin"
        '
        'popVersion
        '
        Me.popVersion.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popCurrent), New DevExpress.XtraBars.LinkPersistInfo(Me.PopDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.PopCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditNotes)})
        Me.popVersion.Manager = Me.barVersion
        Me.popVersion.Name = "popVersion"
        '
        'popCurrent
        '
        Me.popCurrent.Caption = "&Make Current"
        Me.popCurrent.Id = 0
        Me.popCurrent.Name = "popCurrent"
        '
        'PopDelete
        '
        Me.PopDelete.Caption = "&Delete"
        Me.PopDelete.Id = 1
        Me.PopDelete.Name = "PopDelete"
        '
        'PopCopy
        '
        Me.PopCopy.Caption = "&Copy"
        Me.PopCopy.Id = 2
        Me.PopCopy.Name = "PopCopy"
        '
        'popEditNotes
        '
        Me.popEditNotes.Caption = "&Edit Version Notes"
        Me.popEditNotes.Id = 3
        Me.popEditNotes.Name = "popEditNotes"
        '
        'barVersion
        '
        Me.barVersion.DockControls.Add(Me.barDockControlTop)
        Me.barVersion.DockControls.Add(Me.barDockControlBottom)
        Me.barVersion.DockControls.Add(Me.barDockControlLeft)
        Me.barVersion.DockControls.Add(Me.barDockControlRight)
        Me.barVersion.Form = Me
        Me.barVersion.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.popCurrent, Me.PopDelete, Me.PopCopy, Me.popEditNotes})
        Me.barVersion.MaxItemId = 4
        '
        'frmVersionViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(674, 447)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdCurrent)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVersionViewer"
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

End Class
End Namespace
