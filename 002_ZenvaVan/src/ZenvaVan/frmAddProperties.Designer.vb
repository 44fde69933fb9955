Namespace ZenvaVan
Partial Class frmAddProperties
    Inherits DevExpress.XtraEditors.XtraForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPropertyName = New DevExpress.XtraEditors.LabelControl
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl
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
        Me.lblEnter = New DevExpress.XtraEditors.LabelControl
        Me.pnlData = New DevExpress.XtraEditors.PanelControl
        Me.cmdDynDelAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDynDel = New DevExpress.XtraEditors.SimpleButton
        Me.lbldynProp = New DevExpress.XtraEditors.LabelControl
        Me.lblData = New DevExpress.XtraEditors.LabelControl
        Me.lbxDynProp = New DevExpress.XtraEditors.ListBoxControl
        Me.cmbData = New DevExpress.XtraEditors.ComboBoxEdit
        Me.rdgprop = New DevExpress.XtraEditors.RadioGroup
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
        CType(Me.lbxDynProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgprop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPropertyName
        '
        Me.lblPropertyName.Location = New System.Drawing.Point(16, 12)
        Me.lblPropertyName.Name = "lblPropertyName"
        Me.lblPropertyName.Size = New System.Drawing.Size(62, 13)
        Me.lblPropertyName.TabIndex = 4
        Me.lblPropertyName.Text = "Index Name:"
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(16, 36)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(57, 13)
        Me.lblDesc.TabIndex = 3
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
        Me.grpProperty.Controls.Add(Me.rdgprop)
        Me.grpProperty.Location = New System.Drawing.Point(9, 58)
        Me.grpProperty.Name = "grpProperty"
        Me.grpProperty.Size = New System.Drawing.Size(408, 348)
        Me.grpProperty.TabIndex = 2
        Me.grpProperty.Text = "Index Type"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(325, 317)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(242, 317)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(73, 21)
        Me.cmdSave.TabIndex = 2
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
        Me.pnlStatic.Size = New System.Drawing.Size(392, 120)
        Me.pnlStatic.TabIndex = 2
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(304, 78)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(73, 21)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "&Delete"
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(304, 49)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(73, 21)
        Me.cmdEdit.TabIndex = 3
        Me.cmdEdit.Text = "&Edit"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(304, 18)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(73, 21)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "&Add"
        '
        'lbxValue
        '
        Me.lbxValue.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lbxValue.Appearance.Options.UseForeColor = True
        Me.lbxValue.ItemHeight = 16
        Me.lbxValue.Location = New System.Drawing.Point(102, 32)
        Me.lbxValue.Name = "lbxValue"
        Me.lbxValue.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbxValue.Size = New System.Drawing.Size(179, 80)
        Me.lbxValue.TabIndex = 1
        '
        'txtValue
        '
        Me.txtValue.EditValue = ""
        Me.txtValue.Location = New System.Drawing.Point(102, 6)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.txtValue.Properties.Appearance.Options.UseForeColor = True
        Me.txtValue.Properties.MaxLength = 150
        Me.txtValue.Size = New System.Drawing.Size(179, 20)
        Me.txtValue.TabIndex = 0
        '
        'lblEnter
        '
        Me.lblEnter.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblEnter.Appearance.Options.UseBackColor = True
        Me.lblEnter.Location = New System.Drawing.Point(8, 10)
        Me.lblEnter.Name = "lblEnter"
        Me.lblEnter.Size = New System.Drawing.Size(59, 13)
        Me.lblEnter.TabIndex = 5
        Me.lblEnter.Text = "Enter Value:"
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.cmdDynDelAll)
        Me.pnlData.Controls.Add(Me.cmdDynDel)
        Me.pnlData.Controls.Add(Me.lbldynProp)
        Me.pnlData.Controls.Add(Me.lblData)
        Me.pnlData.Controls.Add(Me.lbxDynProp)
        Me.pnlData.Controls.Add(Me.cmbData)
        Me.pnlData.Location = New System.Drawing.Point(8, 42)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(392, 120)
        Me.pnlData.TabIndex = 1
        '
        'cmdDynDelAll
        '
        Me.cmdDynDelAll.Location = New System.Drawing.Point(304, 63)
        Me.cmdDynDelAll.Name = "cmdDynDelAll"
        Me.cmdDynDelAll.Size = New System.Drawing.Size(73, 21)
        Me.cmdDynDelAll.TabIndex = 3
        Me.cmdDynDelAll.Text = "Delete &All"
        '
        'cmdDynDel
        '
        Me.cmdDynDel.Location = New System.Drawing.Point(304, 33)
        Me.cmdDynDel.Name = "cmdDynDel"
        Me.cmdDynDel.Size = New System.Drawing.Size(73, 21)
        Me.cmdDynDel.TabIndex = 2
        Me.cmdDynDel.Text = "Dele&te"
        '
        'lbldynProp
        '
        Me.lbldynProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lbldynProp.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldynProp.Appearance.Options.UseBackColor = True
        Me.lbldynProp.Appearance.Options.UseFont = True
        Me.lbldynProp.Location = New System.Drawing.Point(5, 32)
        Me.lbldynProp.Name = "lbldynProp"
        Me.lbldynProp.Size = New System.Drawing.Size(66, 13)
        Me.lbldynProp.TabIndex = 5
        Me.lbldynProp.Text = "Index Values:"
        Me.lbldynProp.Visible = False
        '
        'lblData
        '
        Me.lblData.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblData.Appearance.Options.UseBackColor = True
        Me.lblData.Location = New System.Drawing.Point(5, 9)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(54, 13)
        Me.lblData.TabIndex = 4
        Me.lblData.Text = "Data Type:"
        '
        'lbxDynProp
        '
        Me.lbxDynProp.Location = New System.Drawing.Point(102, 32)
        Me.lbxDynProp.Name = "lbxDynProp"
        Me.lbxDynProp.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbxDynProp.Size = New System.Drawing.Size(179, 80)
        Me.lbxDynProp.TabIndex = 1
        '
        'cmbData
        '
        Me.cmbData.EditValue = "Text"
        Me.cmbData.Location = New System.Drawing.Point(102, 6)
        Me.cmbData.Name = "cmbData"
        Me.cmbData.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmbData.Properties.Appearance.Options.UseForeColor = True
        Me.cmbData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbData.Properties.ImmediatePopup = True
        Me.cmbData.Properties.Items.AddRange(New Object() {"Text", "Numeric", "Date"})
        Me.cmbData.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbData.Size = New System.Drawing.Size(179, 20)
        Me.cmbData.TabIndex = 0
        '
        'rdgprop
        '
        Me.rdgprop.Location = New System.Drawing.Point(5, -48)
        Me.rdgprop.Name = "rdgprop"
        Me.rdgprop.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgprop.Properties.Appearance.Options.UseBackColor = True
        Me.rdgprop.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgprop.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "User Input"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Static")})
        Me.rdgprop.Size = New System.Drawing.Size(133, 307)
        Me.rdgprop.TabIndex = 0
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
        Me.pnlStatic.PerformLayout()
        CType(Me.lbxValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        CType(Me.lbxDynProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgprop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPropertyName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtProperty As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grpProperty As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlData As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblData As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbData As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents pnlStatic As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblEnter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtValue As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbxValue As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbxDynProp As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lbldynProp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdgprop As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdDynDelAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDynDel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
