Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReminder
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlReminder As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblDueDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDueDatePrompt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblReminder As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbSnooze As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtTask As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents rbtnMarkDone As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblAssignedTo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMemberName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdEditTask As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReminder))
        Me.pnlReminder = New DevExpress.XtraEditors.PanelControl
        Me.cmbSnooze = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmdEditTask = New DevExpress.XtraEditors.SimpleButton
        Me.lblMemberName = New DevExpress.XtraEditors.LabelControl
        Me.lblAssignedTo = New DevExpress.XtraEditors.LabelControl
        Me.rbtnMarkDone = New DevExpress.XtraEditors.RadioGroup
        Me.txtTask = New DevExpress.XtraEditors.MemoEdit
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.lblDueDate = New DevExpress.XtraEditors.LabelControl
        Me.lblDueDatePrompt = New DevExpress.XtraEditors.LabelControl
        Me.lblReminder = New DevExpress.XtraEditors.LabelControl
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReminder.SuspendLayout()
        CType(Me.cmbSnooze.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnMarkDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlReminder
        '
        Me.pnlReminder.Controls.Add(Me.cmbSnooze)
        Me.pnlReminder.Controls.Add(Me.lblMemberName)
        Me.pnlReminder.Controls.Add(Me.lblAssignedTo)
        Me.pnlReminder.Controls.Add(Me.rbtnMarkDone)
        Me.pnlReminder.Controls.Add(Me.txtTask)
        Me.pnlReminder.Controls.Add(Me.PictureEdit1)
        Me.pnlReminder.Controls.Add(Me.lblDueDate)
        Me.pnlReminder.Controls.Add(Me.lblDueDatePrompt)
        Me.pnlReminder.Controls.Add(Me.lblReminder)
        Me.pnlReminder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReminder.Location = New System.Drawing.Point(10, 10)
        Me.pnlReminder.Name = "pnlReminder"
        Me.pnlReminder.Size = New System.Drawing.Size(388, 198)
        Me.pnlReminder.TabIndex = 0
        '
        'cmbSnooze
        '
        Me.cmbSnooze.EditValue = "Do not remind me again"
        Me.cmbSnooze.Location = New System.Drawing.Point(227, 159)
        Me.cmbSnooze.Name = "cmbSnooze"
        Me.cmbSnooze.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSnooze.Properties.Items.AddRange(New Object() {"Do not remind me again", "5 Mins", "15 Mins", "30 Mins", "1 Hr", "2 Hrs", "6 Hrs", "1 Day", "2 Days", "1 Week"})
        Me.cmbSnooze.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSnooze.Size = New System.Drawing.Size(149, 20)
        Me.cmbSnooze.TabIndex = 22
        '
        'cmdEditTask
        '
        Me.cmdEditTask.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdEditTask.Location = New System.Drawing.Point(10, 214)
        Me.cmdEditTask.Name = "cmdEditTask"
        Me.cmdEditTask.Size = New System.Drawing.Size(73, 21)
        Me.cmdEditTask.TabIndex = 29
        Me.cmdEditTask.Text = "&Edit task"
        '
        'lblMemberName
        '
        Me.lblMemberName.Location = New System.Drawing.Point(240, 44)
        Me.lblMemberName.Name = "lblMemberName"
        Me.lblMemberName.Size = New System.Drawing.Size(0, 13)
        Me.lblMemberName.TabIndex = 27
        '
        'lblAssignedTo
        '
        Me.lblAssignedTo.Location = New System.Drawing.Point(168, 44)
        Me.lblAssignedTo.Name = "lblAssignedTo"
        Me.lblAssignedTo.Size = New System.Drawing.Size(62, 13)
        Me.lblAssignedTo.TabIndex = 26
        Me.lblAssignedTo.Text = "Assigned To:"
        '
        'rbtnMarkDone
        '
        Me.rbtnMarkDone.Location = New System.Drawing.Point(8, 152)
        Me.rbtnMarkDone.Name = "rbtnMarkDone"
        Me.rbtnMarkDone.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnMarkDone.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnMarkDone.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnMarkDone.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Mark as Completed"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Remind me in")})
        Me.rbtnMarkDone.Size = New System.Drawing.Size(255, 32)
        Me.rbtnMarkDone.TabIndex = 25
        '
        'txtTask
        '
        Me.txtTask.EditValue = ""
        Me.txtTask.Location = New System.Drawing.Point(12, 84)
        Me.txtTask.Name = "txtTask"
        Me.txtTask.Properties.ReadOnly = True
        Me.txtTask.Size = New System.Drawing.Size(367, 64)
        Me.txtTask.TabIndex = 24
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = resources.GetObject("PictureEdit1.EditValue")
        Me.PictureEdit1.Location = New System.Drawing.Point(343, 40)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowMenu = False
        Me.PictureEdit1.Size = New System.Drawing.Size(36, 36)
        Me.PictureEdit1.TabIndex = 23
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(313, 214)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(73, 21)
        Me.cmdClose.TabIndex = 21
        Me.cmdClose.Text = "&OK"
        '
        'lblDueDate
        '
        Me.lblDueDate.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDueDate.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblDueDate.Appearance.Options.UseFont = True
        Me.lblDueDate.Appearance.Options.UseForeColor = True
        Me.lblDueDate.Location = New System.Drawing.Point(80, 44)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(0, 16)
        Me.lblDueDate.TabIndex = 17
        '
        'lblDueDatePrompt
        '
        Me.lblDueDatePrompt.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDueDatePrompt.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblDueDatePrompt.Appearance.Options.UseFont = True
        Me.lblDueDatePrompt.Appearance.Options.UseForeColor = True
        Me.lblDueDatePrompt.Location = New System.Drawing.Point(12, 44)
        Me.lblDueDatePrompt.Name = "lblDueDatePrompt"
        Me.lblDueDatePrompt.Size = New System.Drawing.Size(69, 16)
        Me.lblDueDatePrompt.TabIndex = 16
        Me.lblDueDatePrompt.Text = "Due Date:"
        '
        'lblReminder
        '
        Me.lblReminder.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReminder.Appearance.Options.UseFont = True
        Me.lblReminder.Location = New System.Drawing.Point(12, 12)
        Me.lblReminder.Name = "lblReminder"
        Me.lblReminder.Size = New System.Drawing.Size(0, 15)
        Me.lblReminder.TabIndex = 11
        '
        'frmReminder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(408, 243)
        Me.Controls.Add(Me.pnlReminder)
        Me.Controls.Add(Me.cmdEditTask)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReminder"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReminder.ResumeLayout(False)
        Me.pnlReminder.PerformLayout()
        CType(Me.cmbSnooze.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnMarkDone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
