Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIcon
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
        Me.cmdIconRemove = New DevExpress.XtraEditors.SimpleButton
        Me.cmdIconAdd = New DevExpress.XtraEditors.SimpleButton
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl
        Me.gdIcon = New DevExpress.XtraGrid.GridControl
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard
        Me.lblIcon = New DevExpress.XtraEditors.LabelControl
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton

        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdIconRemove
        '
        Me.cmdIconRemove.Location = New System.Drawing.Point(349, 258)
        Me.cmdIconRemove.Name = "cmdIconRemove"
        Me.cmdIconRemove.Size = New System.Drawing.Size(65, 21)
        Me.cmdIconRemove.TabIndex = 35
        Me.cmdIconRemove.Text = "&Delete"
        '
        'cmdIconAdd
        '
        Me.cmdIconAdd.Location = New System.Drawing.Point(278, 258)
        Me.cmdIconAdd.Name = "cmdIconAdd"
        Me.cmdIconAdd.Size = New System.Drawing.Size(65, 21)
        Me.cmdIconAdd.TabIndex = 34
        Me.cmdIconAdd.Text = "&Add"
        '
        'pnlIcon
        '
        Me.pnlIcon.Controls.Add(Me.gdIcon)
        Me.pnlIcon.Location = New System.Drawing.Point(7, 33)
        Me.pnlIcon.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnlIcon.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlIcon.Name = "pnlIcon"
        Me.pnlIcon.Size = New System.Drawing.Size(477, 219)
        Me.pnlIcon.TabIndex = 104
        '
        'gdIcon
        '
        Me.gdIcon.Location = New System.Drawing.Point(6, 7)
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.Size = New System.Drawing.Size(465, 206)
        Me.gdIcon.TabIndex = 33
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon})
        '
        'layoutIcon
        '
        Me.layoutIcon.ActiveFilterEnabled = False
        Me.layoutIcon.Appearance.FieldValue.BackColor = System.Drawing.Color.Transparent
        Me.layoutIcon.Appearance.FieldValue.Options.UseBackColor = True
        Me.layoutIcon.CardMinSize = New System.Drawing.Size(20, 20)
        Me.layoutIcon.DetailHeight = 50
        Me.layoutIcon.GridControl = Me.gdIcon
        Me.layoutIcon.Name = "layoutIcon"
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Horizontal
        Me.layoutIcon.OptionsSelection.MultiSelect = True
        Me.layoutIcon.OptionsView.AllowHotTrackFields = False
        Me.layoutIcon.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.layoutIcon.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.layoutIcon.OptionsView.ShowCardCaption = False
        Me.layoutIcon.OptionsView.ShowCardExpandButton = False
        Me.layoutIcon.OptionsView.ShowCardLines = False
        Me.layoutIcon.OptionsView.ShowFieldHints = False
        Me.layoutIcon.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.layoutIcon.OptionsView.ShowHeaderPanel = False
        Me.layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.layoutIcon.SynchronizeClones = False
        Me.layoutIcon.TemplateCard = Me.layoutIconCard
        '
        'layoutIconCard
        '
        Me.layoutIconCard.ExpandButtonLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.layoutIconCard.GroupBordersVisible = False
        Me.layoutIconCard.Name = "layoutViewTemplateCard"
        '
        'lblIcon
        '
        Me.lblIcon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIcon.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblIcon.Appearance.Options.UseBackColor = True
        Me.lblIcon.Appearance.Options.UseFont = True
        Me.lblIcon.Appearance.Options.UseForeColor = True
        Me.lblIcon.Location = New System.Drawing.Point(11, 5)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(94, 18)
        Me.lblIcon.TabIndex = 105
        Me.lblIcon.Text = "Current Icons:"
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOk.Location = New System.Drawing.Point(420, 258)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(65, 21)
        Me.cmdOk.TabIndex = 106
        Me.cmdOk.Text = "&Close"
        '
        'FrmIcon
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(490, 287)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblIcon)
        Me.Controls.Add(Me.pnlIcon)
        Me.Controls.Add(Me.cmdIconRemove)
        Me.Controls.Add(Me.cmdIconAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmIcon"
        Me.Padding = New System.Windows.Forms.Padding(10, 30, 10, 30)
        Me.Text = "Add/Remove Folder Icons"

        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdIconRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdIconAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblIcon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
End Class
End Namespace
