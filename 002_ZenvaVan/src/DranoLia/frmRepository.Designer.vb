Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRepository
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNewRep As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEdit As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents gcRepository As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRepository As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnCurrent As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pcRep As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bmRep As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents popRepo As DevExpress.XtraBars.PopupMenu
    Friend WithEvents miCopyRepo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miNewRepo As DevExpress.XtraBars.BarButtonItem
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnNewRep = New DevExpress.XtraEditors.SimpleButton
        Me.btnEdit = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.gcRepository = New DevExpress.XtraGrid.GridControl
        Me.gvRepository = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnCurrent = New DevExpress.XtraEditors.SimpleButton
        Me.pcRep = New DevExpress.XtraEditors.PanelControl
        Me.bmRep = New DevExpress.XtraBars.BarManager
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.miCopyRepo = New DevExpress.XtraBars.BarButtonItem
        Me.miNewRepo = New DevExpress.XtraBars.BarButtonItem
        Me.popRepo = New DevExpress.XtraBars.PopupMenu
        CType(Me.gcRepository, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRepository, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcRep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bmRep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popRepo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNewRep
        '
        Me.btnNewRep.Location = New System.Drawing.Point(8, 258)
        Me.btnNewRep.Name = "btnNewRep"
        Me.btnNewRep.Size = New System.Drawing.Size(88, 25)
        Me.btnNewRep.TabIndex = 0
        Me.btnNewRep.Text = "&New Repository"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(280, 258)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(75, 25)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "&Edit"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(448, 258)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Close"
        '
        'gcRepository
        '
        '
        '
        '
        Me.gcRepository.EmbeddedNavigator.Name = ""
        Me.gcRepository.Location = New System.Drawing.Point(9, 7)
        Me.gcRepository.MainView = Me.gvRepository
        Me.gcRepository.Name = "gcRepository"
        Me.gcRepository.Size = New System.Drawing.Size(513, 233)
        Me.gcRepository.TabIndex = 3
        Me.gcRepository.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRepository})
        '
        'gvRepository
        '
        Me.gvRepository.GridControl = Me.gcRepository
        Me.gvRepository.Name = "gvRepository"
        Me.gvRepository.OptionsBehavior.Editable = False
        Me.gvRepository.OptionsCustomization.AllowColumnMoving = False
        Me.gvRepository.OptionsCustomization.AllowFilter = False
        Me.gvRepository.OptionsCustomization.AllowGroup = False
        Me.gvRepository.OptionsCustomization.AllowSort = False
        Me.gvRepository.OptionsMenu.EnableColumnMenu = False
        Me.gvRepository.OptionsMenu.EnableFooterMenu = False
        Me.gvRepository.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRepository.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRepository.OptionsView.ColumnAutoWidth = False
        Me.gvRepository.OptionsView.ShowGroupPanel = False
        Me.gvRepository.OptionsView.ShowIndicator = False
        '
        'btnCurrent
        '
        Me.btnCurrent.Location = New System.Drawing.Point(362, 258)
        Me.btnCurrent.Name = "btnCurrent"
        Me.btnCurrent.Size = New System.Drawing.Size(80, 25)
        Me.btnCurrent.TabIndex = 4
        Me.btnCurrent.Text = "&Make Current"
        '
        'pcRep
        '
        Me.pcRep.Location = New System.Drawing.Point(2, 0)
        Me.pcRep.Name = "pcRep"
        Me.pcRep.Size = New System.Drawing.Size(526, 248)
        Me.pcRep.TabIndex = 5
        Me.pcRep.Text = "PanelControl1"
        '
        'bmRep
        '
        Me.bmRep.DockControls.Add(Me.barDockControlTop)
        Me.bmRep.DockControls.Add(Me.barDockControlBottom)
        Me.bmRep.DockControls.Add(Me.barDockControlLeft)
        Me.bmRep.DockControls.Add(Me.barDockControlRight)
        Me.bmRep.Form = Me
        Me.bmRep.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.miCopyRepo, Me.miNewRepo})
        Me.bmRep.MaxItemId = 2
        '
        'miCopyRepo
        '
        Me.miCopyRepo.Caption = "Copy from selected..."
        Me.miCopyRepo.Id = 0
        Me.miCopyRepo.Name = "miCopyRepo"
        '
        'miNewRepo
        '
        Me.miNewRepo.Caption = "Create a fresh repository..."
        Me.miNewRepo.Id = 1
        Me.miNewRepo.Name = "miNewRepo"
        '
        'popRepo
        '
        Me.popRepo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miCopyRepo), New DevExpress.XtraBars.LinkPersistInfo(Me.miNewRepo)})
        Me.popRepo.Manager = Me.bmRep
        Me.popRepo.Name = "popRepo"
        '
        'frmRepository
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(531, 291)
        Me.Controls.Add(Me.btnCurrent)
        Me.Controls.Add(Me.gcRepository)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnNewRep)
        Me.Controls.Add(Me.pcRep)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRepository"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.gcRepository, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRepository, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcRep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bmRep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popRepo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
