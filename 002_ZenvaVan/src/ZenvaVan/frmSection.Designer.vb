Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSection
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
        Me.colorSection = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.cmdSecCancel = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.btnAddSection = New DevExpress.XtraEditors.SimpleButton
        Me.txtSectionDesc = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.txtSection = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        CType(Me.colorSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSectionDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'colorSection
        '
        Me.colorSection.Location = New System.Drawing.Point(306, 11)
        Me.colorSection.Name = "colorSection"
        Me.colorSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.colorSection.Size = New System.Drawing.Size(85, 20)
        Me.colorSection.TabIndex = 2
        '
        'cmdSecCancel
        '
        Me.cmdSecCancel.Location = New System.Drawing.Point(332, 85)
        Me.cmdSecCancel.Name = "cmdSecCancel"
        Me.cmdSecCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdSecCancel.TabIndex = 2
        Me.cmdSecCancel.Text = "&Cancel"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(274, 14)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(29, 13)
        Me.LabelControl4.TabIndex = 17
        Me.LabelControl4.Text = "Color:"
        '
        'btnAddSection
        '
        Me.btnAddSection.Location = New System.Drawing.Point(251, 85)
        Me.btnAddSection.Name = "btnAddSection"
        Me.btnAddSection.Size = New System.Drawing.Size(73, 21)
        Me.btnAddSection.TabIndex = 1
        Me.btnAddSection.Text = "&Save"
        '
        'txtSectionDesc
        '
        Me.txtSectionDesc.Location = New System.Drawing.Point(84, 44)
        Me.txtSectionDesc.Name = "txtSectionDesc"
        Me.txtSectionDesc.Size = New System.Drawing.Size(307, 20)
        Me.txtSectionDesc.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(8, 47)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl2.TabIndex = 13
        Me.LabelControl2.Text = "Description:"
        '
        'txtSection
        '
        Me.txtSection.Location = New System.Drawing.Point(84, 11)
        Me.txtSection.Name = "txtSection"
        Me.txtSection.Size = New System.Drawing.Size(166, 20)
        Me.txtSection.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(8, 14)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(69, 13)
        Me.LabelControl1.TabIndex = 11
        Me.LabelControl1.Text = "Section Name:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.colorSection)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.txtSectionDesc)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.txtSection)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(5, 5)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(400, 72)
        Me.PanelControl1.TabIndex = 0
        '
        'frmSection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(410, 112)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.cmdSecCancel)
        Me.Controls.Add(Me.btnAddSection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSection"
        Me.Padding = New System.Windows.Forms.Padding(5, 5, 5, 35)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Section"
        CType(Me.colorSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSectionDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents colorSection As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents cmdSecCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnAddSection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtSectionDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSection As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
End Class
End Namespace
