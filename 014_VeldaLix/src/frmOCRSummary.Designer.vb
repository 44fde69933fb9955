<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOCRSummary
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
        Me.grpCntOCR = New DevExpress.XtraEditors.GroupControl
        Me.lblFilter = New DevExpress.XtraEditors.LabelControl
        Me.cbeFilter = New DevExpress.XtraEditors.ComboBoxEdit
        Me.gcOCR = New DevExpress.XtraGrid.GridControl
        Me.gvOCR = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.lblmsg = New DevExpress.XtraEditors.LabelControl
        Me.lblIndicator = New DevExpress.XtraEditors.LabelControl
        CType(Me.grpCntOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCntOCR.SuspendLayout()
        CType(Me.cbeFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpCntOCR
        '
        Me.grpCntOCR.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCntOCR.AppearanceCaption.Options.UseFont = True
        Me.grpCntOCR.Controls.Add(Me.lblFilter)
        Me.grpCntOCR.Controls.Add(Me.cbeFilter)
        Me.grpCntOCR.Controls.Add(Me.gcOCR)
        Me.grpCntOCR.Location = New System.Drawing.Point(10, 12)
        Me.grpCntOCR.Name = "grpCntOCR"
        Me.grpCntOCR.Size = New System.Drawing.Size(719, 412)
        Me.grpCntOCR.TabIndex = 0
        Me.grpCntOCR.Text = "List of files OCRed"
        '
        'lblFilter
        '
        Me.lblFilter.Location = New System.Drawing.Point(588, 3)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(28, 13)
        Me.lblFilter.TabIndex = 2
        Me.lblFilter.Text = "Filter:"
        '
        'cbeFilter
        '
        Me.cbeFilter.Location = New System.Drawing.Point(622, 2)
        Me.cbeFilter.Name = "cbeFilter"
        Me.cbeFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbeFilter.Properties.Items.AddRange(New Object() {"All", "Imported", "Scanned"})
        Me.cbeFilter.Size = New System.Drawing.Size(91, 20)
        Me.cbeFilter.TabIndex = 1
        '
        'gcOCR
        '
        Me.gcOCR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcOCR.Location = New System.Drawing.Point(2, 22)
        Me.gcOCR.MainView = Me.gvOCR
        Me.gcOCR.Name = "gcOCR"
        Me.gcOCR.Size = New System.Drawing.Size(715, 388)
        Me.gcOCR.TabIndex = 0
        Me.gcOCR.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvOCR})
        '
        'gvOCR
        '
        Me.gvOCR.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvOCR.GridControl = Me.gcOCR
        Me.gvOCR.Name = "gvOCR"
        Me.gvOCR.OptionsBehavior.AutoSelectAllInEditor = False
        Me.gvOCR.OptionsCustomization.AllowFilter = False
        Me.gvOCR.OptionsCustomization.AllowGroup = False
        Me.gvOCR.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvOCR.OptionsFilter.AllowColumnMRUFilterList = False
        Me.gvOCR.OptionsFilter.AllowFilterEditor = False
        Me.gvOCR.OptionsFilter.AllowMRUFilterList = False
        Me.gvOCR.OptionsMenu.EnableColumnMenu = False
        Me.gvOCR.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvOCR.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvOCR.OptionsView.ShowGroupPanel = False
        Me.gvOCR.OptionsView.ShowIndicator = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(574, 430)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(73, 21)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "&Print"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(654, 430)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(73, 21)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Close"
        '
        'lblmsg
        '
        Me.lblmsg.Location = New System.Drawing.Point(26, 440)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(65, 13)
        Me.lblmsg.TabIndex = 3
        Me.lblmsg.Text = "Mark for OCR"
        Me.lblmsg.Visible = False
        '
        'lblIndicator
        '
        Me.lblIndicator.Location = New System.Drawing.Point(11, 442)
        Me.lblIndicator.Name = "lblIndicator"
        Me.lblIndicator.Size = New System.Drawing.Size(6, 13)
        Me.lblIndicator.TabIndex = 4
        Me.lblIndicator.Text = "*"
        Me.lblIndicator.Visible = False
        '
        'frmOCRSummary
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(735, 461)
        Me.Controls.Add(Me.lblIndicator)
        Me.Controls.Add(Me.lblmsg)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.grpCntOCR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmOCRSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Docsvault"
        CType(Me.grpCntOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCntOCR.ResumeLayout(False)
        Me.grpCntOCR.PerformLayout()
        CType(Me.cbeFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcOCR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpCntOCR As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gcOCR As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvOCR As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblFilter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbeFilter As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblmsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblIndicator As DevExpress.XtraEditors.LabelControl
End Class
