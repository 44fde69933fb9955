Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdvSearch
    Inherits DevExpress.XtraEditors.XtraForm

    'XtraForm overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the XtraForm Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the XtraForm Designer
    'It can be modified using the XtraForm Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvSearch))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmbProptyVal = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbCriteria = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lkupProperty = New DevExpress.XtraEditors.LookUpEdit
        Me.lkupProfile = New DevExpress.XtraEditors.LookUpEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.cmbProptyVal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCriteria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProperty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdClose)
        Me.GroupBox1.Controls.Add(Me.cmdAdd)
        Me.GroupBox1.Controls.Add(Me.cmbProptyVal)
        Me.GroupBox1.Controls.Add(Me.cmbCriteria)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lkupProperty)
        Me.GroupBox1.Controls.Add(Me.lkupProfile)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(285, 189)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(202, 157)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(69, 25)
        Me.cmdClose.TabIndex = 42
        Me.cmdClose.Text = "&Close"
        '
        'cmdAdd
        '
        Me.cmdAdd.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdAdd.Location = New System.Drawing.Point(127, 157)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(69, 25)
        Me.cmdAdd.TabIndex = 41
        Me.cmdAdd.Text = "&Add"
        '
        'cmbProptyVal
        '
        Me.cmbProptyVal.EditValue = ""
        Me.cmbProptyVal.Location = New System.Drawing.Point(95, 118)
        Me.cmbProptyVal.Name = "cmbProptyVal"
        Me.cmbProptyVal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProptyVal.Size = New System.Drawing.Size(176, 20)
        Me.cmbProptyVal.TabIndex = 37
        '
        'cmbCriteria
        '
        Me.cmbCriteria.EditValue = ""
        Me.cmbCriteria.Location = New System.Drawing.Point(95, 81)
        Me.cmbCriteria.Name = "cmbCriteria"
        Me.cmbCriteria.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCriteria.Properties.Items.AddRange(New Object() {"IS", "=", ">", "<", ">=", "<=", "<>"})
        Me.cmbCriteria.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbCriteria.Size = New System.Drawing.Size(176, 20)
        Me.cmbCriteria.TabIndex = 36
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Location = New System.Drawing.Point(7, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "Criteria:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Location = New System.Drawing.Point(7, 125)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Property Value:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Location = New System.Drawing.Point(7, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Property:"
        '
        'lkupProperty
        '
        Me.lkupProperty.Location = New System.Drawing.Point(95, 48)
        Me.lkupProperty.Name = "lkupProperty"
        Me.lkupProperty.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProperty.Properties.NullText = ""
        Me.lkupProperty.Properties.ShowFooter = False
        Me.lkupProperty.Properties.ShowHeader = False
        Me.lkupProperty.Properties.ValidateOnEnterKey = True
        Me.lkupProperty.Size = New System.Drawing.Size(176, 20)
        Me.lkupProperty.TabIndex = 35
        '
        'lkupProfile
        '
        Me.lkupProfile.Location = New System.Drawing.Point(95, 14)
        Me.lkupProfile.Name = "lkupProfile"
        Me.lkupProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProfile.Properties.NullText = ""
        Me.lkupProfile.Properties.ShowFooter = False
        Me.lkupProfile.Properties.ShowHeader = False
        Me.lkupProfile.Properties.ValidateOnEnterKey = True
        Me.lkupProfile.Size = New System.Drawing.Size(176, 20)
        Me.lkupProfile.TabIndex = 34
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(7, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Profile:"
        '
        'frmAdvSearch
        '
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(295, 195)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cmbProptyVal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCriteria.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProperty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbProptyVal As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbCriteria As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lkupProperty As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkupProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
