Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPropertySelect
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents trvProperty As DevExpress.XtraTreeList.TreeList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.trvProperty = New DevExpress.XtraTreeList.TreeList
        Me.grpProp = New DevExpress.XtraEditors.GroupControl
        CType(Me.trvProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProp.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(55, 238)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "&Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(134, 238)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'trvProperty
        '
        Me.trvProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvProperty.Location = New System.Drawing.Point(4, 22)
        Me.trvProperty.Name = "trvProperty"
        Me.trvProperty.OptionsBehavior.Editable = False
        Me.trvProperty.OptionsBehavior.EnableFiltering = True
        Me.trvProperty.OptionsMenu.EnableColumnMenu = False
        Me.trvProperty.OptionsMenu.EnableFooterMenu = False
        Me.trvProperty.OptionsSelection.MultiSelect = True
        Me.trvProperty.OptionsView.ShowCheckBoxes = True
        Me.trvProperty.OptionsView.ShowColumns = False
        Me.trvProperty.OptionsView.ShowHorzLines = False
        Me.trvProperty.OptionsView.ShowIndicator = False
        Me.trvProperty.OptionsView.ShowRoot = False
        Me.trvProperty.OptionsView.ShowVertLines = False
        Me.trvProperty.Size = New System.Drawing.Size(200, 205)
        Me.trvProperty.TabIndex = 4
        '
        'grpProp
        '
        Me.grpProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.grpProp.Controls.Add(Me.trvProperty)
        Me.grpProp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpProp.Location = New System.Drawing.Point(2, 2)
        Me.grpProp.Name = "grpProp"
        Me.grpProp.Padding = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.grpProp.Size = New System.Drawing.Size(208, 231)
        Me.grpProp.TabIndex = 5
        Me.grpProp.Text = "Select Index Values"
        '
        'frmPropertySelect
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(212, 263)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpProp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmPropertySelect"
        Me.Padding = New System.Windows.Forms.Padding(2, 2, 2, 30)
        Me.Text = "Index Values"
        CType(Me.trvProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpProp As DevExpress.XtraEditors.GroupControl
End Class
End Namespace
