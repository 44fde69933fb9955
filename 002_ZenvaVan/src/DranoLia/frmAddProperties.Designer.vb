Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddProperties
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblPropertyName As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents txtProperty As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grpProperty As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlData As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents cmbData As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents pnlStatic As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblEnter As System.Windows.Forms.Label
    Friend WithEvents txtValue As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbxValue As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDynDelAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDynDel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbxDynProp As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lbldynProp As System.Windows.Forms.Label
    Friend WithEvents rdgProp As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPropertyName = New System.Windows.Forms.Label
        Me.lblDesc = New System.Windows.Forms.Label
        Me.txtProperty = New DevExpress.XtraEditors.TextEdit
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.grpProperty = New DevExpress.XtraEditors.GroupControl
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.pnlStatic = New DevExpress.XtraEditors.PanelControl
        Me.cmdDelete = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.lbxValue = New DevExpress.XtraEditors.ListBoxControl
        Me.txtValue = New DevExpress.XtraEditors.TextEdit
        Me.lblEnter = New System.Windows.Forms.Label
        Me.pnlData = New DevExpress.XtraEditors.PanelControl
        Me.lblData = New System.Windows.Forms.Label
        Me.lbldynProp = New System.Windows.Forms.Label
        Me.cmdDynDelAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDynDel = New DevExpress.XtraEditors.SimpleButton
        Me.cmbData = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lbxDynProp = New DevExpress.XtraEditors.ListBoxControl
        Me.rdgProp = New DevExpress.XtraEditors.RadioGroup
        CType(Me.txtProperty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProperty.SuspendLayout()
        CType(Me.pnlStatic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStatic.SuspendLayout()
        CType(Me.lbxValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlData.SuspendLayout()
        CType(Me.cmbData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbxDynProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgProp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPropertyName
        '
        Me.lblPropertyName.Location = New System.Drawing.Point(16, 8)
        Me.lblPropertyName.Name = "lblPropertyName"
        Me.lblPropertyName.Size = New System.Drawing.Size(100, 23)
        Me.lblPropertyName.TabIndex = 0
        Me.lblPropertyName.Text = "Property Name:"
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(16, 32)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(100, 23)
        Me.lblDesc.TabIndex = 2
        Me.lblDesc.Text = "Description:"
        '
        'txtProperty
        '
        Me.txtProperty.EditValue = ""
        Me.txtProperty.Location = New System.Drawing.Point(104, 8)
        Me.txtProperty.Name = "txtProperty"
        Me.txtProperty.Properties.MaxLength = 200
        Me.txtProperty.Size = New System.Drawing.Size(312, 20)
        Me.txtProperty.TabIndex = 0
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(104, 32)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 450
        Me.txtDesc.Size = New System.Drawing.Size(312, 20)
        Me.txtDesc.TabIndex = 1
        '
        'grpProperty
        '
        Me.grpProperty.Controls.Add(Me.cmdCancel)
        Me.grpProperty.Controls.Add(Me.cmdSave)
        Me.grpProperty.Controls.Add(Me.pnlStatic)
        Me.grpProperty.Controls.Add(Me.pnlData)
        Me.grpProperty.Controls.Add(Me.rdgProp)
        Me.grpProperty.Location = New System.Drawing.Point(9, 58)
        Me.grpProperty.Name = "grpProperty"
        Me.grpProperty.Size = New System.Drawing.Size(408, 346)
        Me.grpProperty.TabIndex = 2
        Me.grpProperty.Text = "Property Type"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(329, 316)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(250, 316)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'pnlStatic
        '
        Me.pnlStatic.Controls.Add(Me.cmdDelete)
        Me.pnlStatic.Controls.Add(Me.cmdEdit)
        Me.pnlStatic.Controls.Add(Me.cmdAdd)
        Me.pnlStatic.Controls.Add(Me.lbxValue)
        Me.pnlStatic.Controls.Add(Me.txtValue)
        Me.pnlStatic.Controls.Add(Me.lblEnter)
        Me.pnlStatic.Location = New System.Drawing.Point(8, 190)
        Me.pnlStatic.Name = "pnlStatic"
        Me.pnlStatic.Size = New System.Drawing.Size(392, 118)
        Me.pnlStatic.TabIndex = 2
        Me.pnlStatic.Text = "PanelControl1"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(304, 75)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 25)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "&Delete"
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(304, 42)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(75, 25)
        Me.cmdEdit.TabIndex = 3
        Me.cmdEdit.Text = "&Edit"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(304, 11)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 25)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "&Add"
        '
        'lbxValue
        '
        Me.lbxValue.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lbxValue.Appearance.Options.UseForeColor = True
        Me.lbxValue.ItemHeight = 16
        Me.lbxValue.Location = New System.Drawing.Point(100, 33)
        Me.lbxValue.Name = "lbxValue"
        Me.lbxValue.Size = New System.Drawing.Size(173, 78)
        Me.lbxValue.TabIndex = 1
        '
        'txtValue
        '
        Me.txtValue.EditValue = ""
        Me.txtValue.Location = New System.Drawing.Point(100, 7)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.txtValue.Properties.Appearance.Options.UseForeColor = True
        Me.txtValue.Properties.MaxLength = 150
        Me.txtValue.Size = New System.Drawing.Size(173, 20)
        Me.txtValue.TabIndex = 0
        '
        'lblEnter
        '
        Me.lblEnter.Location = New System.Drawing.Point(8, 11)
        Me.lblEnter.Name = "lblEnter"
        Me.lblEnter.Size = New System.Drawing.Size(72, 16)
        Me.lblEnter.TabIndex = 0
        Me.lblEnter.Text = "Enter Value:"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lblData)
        Me.pnlData.Controls.Add(Me.lbldynProp)
        Me.pnlData.Controls.Add(Me.cmdDynDelAll)
        Me.pnlData.Controls.Add(Me.cmdDynDel)
        Me.pnlData.Controls.Add(Me.cmbData)
        Me.pnlData.Controls.Add(Me.lbxDynProp)
        Me.pnlData.Location = New System.Drawing.Point(8, 42)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(392, 120)
        Me.pnlData.TabIndex = 1
        Me.pnlData.Text = "PanelControl1"
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(8, 11)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(72, 18)
        Me.lblData.TabIndex = 0
        Me.lblData.Text = "Data Type:"
        '
        'lbldynProp
        '
        Me.lbldynProp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldynProp.Location = New System.Drawing.Point(8, 41)
        Me.lbldynProp.Name = "lbldynProp"
        Me.lbldynProp.Size = New System.Drawing.Size(88, 19)
        Me.lbldynProp.TabIndex = 6
        Me.lbldynProp.Text = "Property Values:"
        '
        'cmdDynDelAll
        '
        Me.cmdDynDelAll.Location = New System.Drawing.Point(304, 71)
        Me.cmdDynDelAll.Name = "cmdDynDelAll"
        Me.cmdDynDelAll.Size = New System.Drawing.Size(75, 25)
        Me.cmdDynDelAll.TabIndex = 6
        Me.cmdDynDelAll.Text = "Delete &All"
        '
        'cmdDynDel
        '
        Me.cmdDynDel.Location = New System.Drawing.Point(304, 41)
        Me.cmdDynDel.Name = "cmdDynDel"
        Me.cmdDynDel.Size = New System.Drawing.Size(75, 25)
        Me.cmdDynDel.TabIndex = 5
        Me.cmdDynDel.Text = "Dele&te"
        '
        'cmbData
        '
        Me.cmbData.EditValue = "Text"
        Me.cmbData.Location = New System.Drawing.Point(102, 9)
        Me.cmbData.Name = "cmbData"
        Me.cmbData.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmbData.Properties.Appearance.Options.UseForeColor = True
        Me.cmbData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbData.Properties.ImmediatePopup = True
        Me.cmbData.Properties.Items.AddRange(New Object() {"Text", "Numeric", "Date"})
        Me.cmbData.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbData.Size = New System.Drawing.Size(171, 20)
        Me.cmbData.TabIndex = 0
        '
        'lbxDynProp
        '
        Me.lbxDynProp.Location = New System.Drawing.Point(102, 35)
        Me.lbxDynProp.Name = "lbxDynProp"
        Me.lbxDynProp.Size = New System.Drawing.Size(171, 78)
        Me.lbxDynProp.TabIndex = 0
        '
        'rdgProp
        '
        Me.rdgProp.Location = New System.Drawing.Point(5, -48)
        Me.rdgProp.Name = "rdgProp"
        Me.rdgProp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgProp.Properties.Appearance.Options.UseBackColor = True
        Me.rdgProp.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgProp.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "User Input"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Static")})
        Me.rdgProp.Size = New System.Drawing.Size(133, 307)
        Me.rdgProp.TabIndex = 5
        '
        'frmAddProperties
        '
        Me.AcceptButton = Me.cmdSave
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(426, 414)
        Me.Controls.Add(Me.grpProperty)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.txtProperty)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.lblPropertyName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Properties"
        CType(Me.txtProperty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProperty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProperty.ResumeLayout(False)
        CType(Me.pnlStatic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStatic.ResumeLayout(False)
        CType(Me.lbxValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlData.ResumeLayout(False)
        CType(Me.cmbData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbxDynProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgProp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
