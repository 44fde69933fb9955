Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmpdfFind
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmpdfFind))
        Me.lblFind = New System.Windows.Forms.Label
        Me.chkCase = New DevExpress.XtraEditors.CheckEdit
        Me.btnSearch = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.mruFind = New DevExpress.XtraEditors.MRUEdit
        Me.rgrpDirection = New DevExpress.XtraEditors.RadioGroup
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.chkCase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mruFind.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgrpDirection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFind
        '
        Me.lblFind.AutoSize = True
        Me.lblFind.BackColor = System.Drawing.Color.Transparent
        Me.lblFind.Location = New System.Drawing.Point(4, 14)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(60, 13)
        Me.lblFind.TabIndex = 0
        Me.lblFind.Text = "Find What:"
        '
        'chkCase
        '
        Me.chkCase.Location = New System.Drawing.Point(12, 49)
        Me.chkCase.Name = "chkCase"
        Me.chkCase.Properties.Caption = "Match Case"
        Me.chkCase.Size = New System.Drawing.Size(81, 19)
        Me.chkCase.TabIndex = 2
        '
        'btnSearch
        '
        Me.btnSearch.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSearch.Location = New System.Drawing.Point(292, 10)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(60, 23)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.TabStop = False
        Me.btnSearch.Text = "&Find Next"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(292, 49)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        '
        'mruFind
        '
        Me.mruFind.Location = New System.Drawing.Point(70, 10)
        Me.mruFind.Name = "mruFind"
        Me.mruFind.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.mruFind.Properties.MaxLength = 50
        Me.mruFind.Size = New System.Drawing.Size(182, 20)
        Me.mruFind.TabIndex = 1
        '
        'rgrpDirection
        '
        Me.rgrpDirection.EditValue = True
        Me.rgrpDirection.Location = New System.Drawing.Point(119, 42)
        Me.rgrpDirection.Name = "rgrpDirection"
        Me.rgrpDirection.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgrpDirection.Properties.Appearance.Options.UseBackColor = True
        Me.rgrpDirection.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Up"), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Down")})
        Me.rgrpDirection.Size = New System.Drawing.Size(104, 35)
        Me.rgrpDirection.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(131, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Direction: "
        '
        'frmpdfFind
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(360, 82)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rgrpDirection)
        Me.Controls.Add(Me.mruFind)
        Me.Controls.Add(Me.chkCase)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblFind)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmpdfFind"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Find"
        CType(Me.chkCase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mruFind.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgrpDirection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents chkCase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents mruFind As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents rgrpDirection As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
