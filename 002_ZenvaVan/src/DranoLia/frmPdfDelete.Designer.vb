Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfDelete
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfDelete))
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton
        Me.grpDelete = New DevExpress.XtraEditors.GroupControl
        Me.spnFrom = New DevExpress.XtraEditors.SpinEdit
        Me.spnTo = New DevExpress.XtraEditors.SpinEdit
        Me.lblTo = New System.Windows.Forms.Label
        Me.lblfrom = New System.Windows.Forms.Label
        Me.rdgrpDelete = New DevExpress.XtraEditors.RadioGroup
        CType(Me.grpDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDelete.SuspendLayout()
        CType(Me.spnFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgrpDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(178, 93)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(60, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "&OK"
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(245, 93)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(60, 23)
        Me.btncancel.TabIndex = 2
        Me.btncancel.Text = "&Cancel"
        '
        'grpDelete
        '
        Me.grpDelete.Controls.Add(Me.spnFrom)
        Me.grpDelete.Controls.Add(Me.spnTo)
        Me.grpDelete.Controls.Add(Me.lblTo)
        Me.grpDelete.Controls.Add(Me.lblfrom)
        Me.grpDelete.Controls.Add(Me.rdgrpDelete)
        Me.grpDelete.Location = New System.Drawing.Point(2, 2)
        Me.grpDelete.Name = "grpDelete"
        Me.grpDelete.Size = New System.Drawing.Size(303, 85)
        Me.grpDelete.TabIndex = 0
        Me.grpDelete.Text = "Delete"
        '
        'spnFrom
        '
        Me.spnFrom.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnFrom.Enabled = False
        Me.spnFrom.Location = New System.Drawing.Point(150, 55)
        Me.spnFrom.Name = "spnFrom"
        Me.spnFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spnFrom.Properties.IsFloatValue = False
        Me.spnFrom.Properties.Mask.EditMask = "N00"
        Me.spnFrom.Properties.MaxValue = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.spnFrom.Size = New System.Drawing.Size(40, 20)
        Me.spnFrom.TabIndex = 2
        '
        'spnTo
        '
        Me.spnTo.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnTo.Enabled = False
        Me.spnTo.Location = New System.Drawing.Point(228, 55)
        Me.spnTo.Name = "spnTo"
        Me.spnTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spnTo.Properties.IsFloatValue = False
        Me.spnTo.Properties.Mask.EditMask = "N00"
        Me.spnTo.Properties.MaxValue = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.spnTo.Size = New System.Drawing.Size(40, 20)
        Me.spnTo.TabIndex = 4
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(202, 58)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(23, 13)
        Me.lblTo.TabIndex = 3
        Me.lblTo.Text = "To:"
        '
        'lblfrom
        '
        Me.lblfrom.AutoSize = True
        Me.lblfrom.Location = New System.Drawing.Point(112, 58)
        Me.lblfrom.Name = "lblfrom"
        Me.lblfrom.Size = New System.Drawing.Size(35, 13)
        Me.lblfrom.TabIndex = 1
        Me.lblfrom.Text = "From:"
        '
        'rdgrpDelete
        '
        Me.rdgrpDelete.Location = New System.Drawing.Point(5, 23)
        Me.rdgrpDelete.Name = "rdgrpDelete"
        Me.rdgrpDelete.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgrpDelete.Properties.Appearance.Options.UseBackColor = True
        Me.rdgrpDelete.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgrpDelete.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Current Page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Page Range")})
        Me.rdgrpDelete.Size = New System.Drawing.Size(101, 57)
        Me.rdgrpDelete.TabIndex = 0
        '
        'frmPdfDelete
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(308, 119)
        Me.Controls.Add(Me.grpDelete)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfDelete"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delete Pages"
        CType(Me.grpDelete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDelete.ResumeLayout(False)
        Me.grpDelete.PerformLayout()
        CType(Me.spnFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgrpDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpDelete As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rdgrpDelete As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents lblfrom As System.Windows.Forms.Label
    Friend WithEvents spnFrom As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnTo As DevExpress.XtraEditors.SpinEdit
End Class
End Namespace
