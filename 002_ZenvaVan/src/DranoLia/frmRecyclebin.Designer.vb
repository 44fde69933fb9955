Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecyclebin
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.  This is required by the Windows Form Designer.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.sbItemTotObj = New DevExpress.XtraBars.BarStaticItem
        Me.sbItemSelectedObj = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.popRestore = New DevExpress.XtraBars.BarButtonItem
        Me.popDelete = New DevExpress.XtraBars.BarButtonItem
        Me.popEmptyReBin = New DevExpress.XtraBars.BarButtonItem
        Me.popRecyclebin = New DevExpress.XtraBars.PopupMenu
        Me.cmdRestore = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDelete = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEmptyReBin = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.gdRecyclebin = New DevExpress.XtraGrid.GridControl
        Me.gvRecyclebin = New DevExpress.XtraGrid.Views.Grid.GridView
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popRecyclebin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.gdRecyclebin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRecyclebin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.sbItemTotObj, Me.sbItemSelectedObj, Me.popRestore, Me.popDelete, Me.popEmptyReBin})
        Me.BarManager1.MaxItemId = 7
        Me.BarManager1.StatusBar = Me.Bar1
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 1"
        Me.Bar1.CanDockStyle = CType(DevExpress.XtraBars.BarCanDockStyle.Bottom, DevExpress.XtraBars.BarCanDockStyle)
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = CType(DevExpress.XtraBars.BarDockStyle.Bottom, DevExpress.XtraBars.BarDockStyle)
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbItemTotObj), New DevExpress.XtraBars.LinkPersistInfo(Me.sbItemSelectedObj)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.Hidden = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 1"
        '
        'sbItemTotObj
        '
        Me.sbItemTotObj.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.sbItemTotObj.Caption = "BarStaticItem1"
        Me.sbItemTotObj.Id = 2
        Me.sbItemTotObj.Name = "sbItemTotObj"
        Me.sbItemTotObj.TextAlignment = System.Drawing.StringAlignment.Near
        Me.sbItemTotObj.Width = 32
        '
        'sbItemSelectedObj
        '
        Me.sbItemSelectedObj.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.sbItemSelectedObj.Caption = "BarStaticItem2"
        Me.sbItemSelectedObj.Id = 3
        Me.sbItemSelectedObj.Name = "sbItemSelectedObj"
        Me.sbItemSelectedObj.TextAlignment = System.Drawing.StringAlignment.Near
        Me.sbItemSelectedObj.Width = 32
        '
        'popRestore
        '
        Me.popRestore.Caption = "&Restore"
        Me.popRestore.Id = 4
        Me.popRestore.Name = "popRestore"
        '
        'popDelete
        '
        Me.popDelete.Caption = "&Delete"
        Me.popDelete.Id = 5
        Me.popDelete.Name = "popDelete"
        '
        'popEmptyReBin
        '
        Me.popEmptyReBin.Caption = "&Empty Recycle Bin"
        Me.popEmptyReBin.Id = 6
        Me.popEmptyReBin.Name = "popEmptyReBin"
        '
        'popRecyclebin
        '
        Me.popRecyclebin.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popRestore), New DevExpress.XtraBars.LinkPersistInfo(Me.popDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.popEmptyReBin, True)})
        Me.popRecyclebin.Manager = Me.BarManager1
        Me.popRecyclebin.Name = "popRecyclebin"
        '
        'cmdRestore
        '
        Me.cmdRestore.Location = New System.Drawing.Point(391, 423)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Size = New System.Drawing.Size(75, 25)
        Me.cmdRestore.TabIndex = 1
        Me.cmdRestore.Text = "&Restore"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(471, 423)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 25)
        Me.cmdDelete.TabIndex = 2
        Me.cmdDelete.Text = "&Delete"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(551, 423)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Close"
        '
        'cmdEmptyReBin
        '
        Me.cmdEmptyReBin.Location = New System.Drawing.Point(15, 423)
        Me.cmdEmptyReBin.Name = "cmdEmptyReBin"
        Me.cmdEmptyReBin.Size = New System.Drawing.Size(120, 25)
        Me.cmdEmptyReBin.TabIndex = 6
        Me.cmdEmptyReBin.Text = "&Empty Recycle Bin"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.gdRecyclebin)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 8)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(626, 408)
        Me.PanelControl1.TabIndex = 0
        Me.PanelControl1.Text = "PanelControl1"
        '
        'gdRecyclebin
        '
        '
        'gdRecyclebin.EmbeddedNavigator
        '
        Me.gdRecyclebin.EmbeddedNavigator.Name = ""
        Me.gdRecyclebin.Location = New System.Drawing.Point(9, 8)
        Me.gdRecyclebin.MainView = Me.gvRecyclebin
        Me.gdRecyclebin.Name = "gdRecyclebin"
        Me.gdRecyclebin.Size = New System.Drawing.Size(608, 392)
        Me.gdRecyclebin.TabIndex = 0
        Me.gdRecyclebin.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRecyclebin})
        '
        'gvRecyclebin
        '
        Me.gvRecyclebin.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvRecyclebin.GridControl = Me.gdRecyclebin
        Me.gvRecyclebin.Name = "gvRecyclebin"
        Me.gvRecyclebin.OptionsBehavior.Editable = False
        Me.gvRecyclebin.OptionsCustomization.AllowColumnMoving = False
        Me.gvRecyclebin.OptionsCustomization.AllowFilter = False
        Me.gvRecyclebin.OptionsMenu.EnableColumnMenu = False
        Me.gvRecyclebin.OptionsMenu.EnableFooterMenu = False
        Me.gvRecyclebin.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRecyclebin.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRecyclebin.OptionsSelection.MultiSelect = True
        Me.gvRecyclebin.OptionsView.ShowFilterPanel = False
        Me.gvRecyclebin.OptionsView.ShowGroupPanel = False
        Me.gvRecyclebin.OptionsView.ShowHorzLines = False
        Me.gvRecyclebin.OptionsView.ShowIndicator = False
        Me.gvRecyclebin.OptionsView.ShowVertLines = False
        '
        'frmRecyclebin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(632, 477)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.cmdEmptyReBin)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdRestore)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRecyclebin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Recycle Bin"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popRecyclebin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.gdRecyclebin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRecyclebin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents popRecyclebin As DevExpress.XtraBars.PopupMenu
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents sbItemTotObj As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbItemSelectedObj As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents cmdRestore As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEmptyReBin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdRecyclebin As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRecyclebin As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents popRestore As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEmptyReBin As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
