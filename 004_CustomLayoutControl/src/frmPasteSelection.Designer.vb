<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasteSelection
    Inherits DevExpress.XtraEditors.XtraForm

    'Formularüberschreibung löscht die verwendete Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.optAction = New DevExpress.XtraEditors.RadioGroup
        Me.cmbBeforeAfter = New DevExpress.XtraEditors.ComboBoxEdit
        CType(Me.optAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBeforeAfter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(127, 115)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(208, 115)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(21, 22)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(254, 13)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Please select one from the following possible actions:"
        '
        'optAction
        '
        Me.optAction.Location = New System.Drawing.Point(28, 40)
        Me.optAction.Name = "optAction"
        Me.optAction.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optAction.Properties.Appearance.Options.UseBackColor = True
        Me.optAction.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.optAction.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Merge cut/copied document(s) with the selected document"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Insert cut/copied document(s)                        selected document")})
        Me.optAction.Size = New System.Drawing.Size(349, 59)
        Me.optAction.TabIndex = 3
        '
        'cmbBeforeAfter
        '
        Me.cmbBeforeAfter.EditValue = "before"
        Me.cmbBeforeAfter.Location = New System.Drawing.Point(199, 72)
        Me.cmbBeforeAfter.Name = "cmbBeforeAfter"
        Me.cmbBeforeAfter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmbBeforeAfter.Properties.Appearance.Options.UseBackColor = True
        Me.cmbBeforeAfter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBeforeAfter.Properties.Items.AddRange(New Object() {"before", "after"})
        Me.cmbBeforeAfter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbBeforeAfter.Size = New System.Drawing.Size(61, 20)
        Me.cmbBeforeAfter.TabIndex = 4
        '
        'frmPasteSelection
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(410, 149)
        Me.Controls.Add(Me.cmbBeforeAfter)
        Me.Controls.Add(Me.optAction)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPasteSelection"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Action"
        CType(Me.optAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBeforeAfter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents optAction As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmbBeforeAfter As DevExpress.XtraEditors.ComboBoxEdit

End Class
