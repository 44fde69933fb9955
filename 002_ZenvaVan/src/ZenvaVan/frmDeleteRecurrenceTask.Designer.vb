Namespace ZenvaVan
Partial Class frmDeleteRecurrenceTask
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rbtnDeleteOptions As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.rbtnDeleteOptions = New DevExpress.XtraEditors.RadioGroup()
        Me.cmdDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.rbtnDeleteOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(284, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "This task is set to recur in future. What do you want to do?"
        '
        'rbtnDeleteOptions
        '
        Me.rbtnDeleteOptions.Location = New System.Drawing.Point(10, 31)
        Me.rbtnDeleteOptions.Name = "rbtnDeleteOptions"
        Me.rbtnDeleteOptions.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnDeleteOptions.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnDeleteOptions.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnDeleteOptions.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Delete this occurrence only"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Delete entire task along with all its future occurrences")})
        Me.rbtnDeleteOptions.Size = New System.Drawing.Size(296, 56)
        Me.rbtnDeleteOptions.TabIndex = 6
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(168, 110)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(73, 21)
        Me.cmdDelete.TabIndex = 7
        Me.cmdDelete.Text = "&Delete"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(248, 110)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.rbtnDeleteOptions)
        Me.PanelControl1.Controls.Add(Me.Label1)
        Me.PanelControl1.Location = New System.Drawing.Point(6, 9)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(315, 95)
        Me.PanelControl1.TabIndex = 9
        '
        'frmDeleteRecurrenceTask
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(328, 137)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDelete)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeleteRecurrenceTask"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        CType(Me.rbtnDeleteOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
