Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequestCheckIn
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblHeader As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPriority As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rbtnPriority As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents dtpDueDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblDueDate As DevExpress.XtraEditors.LabelControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblTaskTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDocument As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRequestCheckIn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtTaskTitle As DevExpress.XtraEditors.MemoEdit
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.dtpDueDate = New DevExpress.XtraEditors.DateEdit
        Me.lblDueDate = New DevExpress.XtraEditors.LabelControl
        Me.lblPriority = New DevExpress.XtraEditors.LabelControl
        Me.rbtnPriority = New DevExpress.XtraEditors.RadioGroup
        Me.lblHeader = New DevExpress.XtraEditors.LabelControl
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRequestCheckIn = New DevExpress.XtraEditors.SimpleButton
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.txtDocument = New DevExpress.XtraEditors.TextEdit
        Me.lblTaskTitle = New DevExpress.XtraEditors.LabelControl
        Me.txtTaskTitle = New DevExpress.XtraEditors.MemoEdit
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.dtpDueDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocument.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.dtpDueDate)
        Me.GroupControl1.Controls.Add(Me.lblDueDate)
        Me.GroupControl1.Controls.Add(Me.lblPriority)
        Me.GroupControl1.Controls.Add(Me.rbtnPriority)
        Me.GroupControl1.Controls.Add(Me.lblHeader)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Controls.Add(Me.txtDocument)
        Me.GroupControl1.Controls.Add(Me.lblTaskTitle)
        Me.GroupControl1.Controls.Add(Me.txtTaskTitle)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(10, 10)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(460, 188)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        '
        'dtpDueDate
        '
        Me.dtpDueDate.EditValue = New Date(2005, 8, 10, 18, 15, 42, 687)
        Me.dtpDueDate.Location = New System.Drawing.Point(70, 123)
        Me.dtpDueDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpDueDate.Name = "dtpDueDate"
        Me.dtpDueDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDueDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.dtpDueDate.Size = New System.Drawing.Size(91, 20)
        Me.dtpDueDate.TabIndex = 1
        '
        'lblDueDate
        '
        Me.lblDueDate.Appearance.Options.UseTextOptions = True
        Me.lblDueDate.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblDueDate.Location = New System.Drawing.Point(11, 127)
        Me.lblDueDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(49, 13)
        Me.lblDueDate.TabIndex = 2047
        Me.lblDueDate.Text = "Due Date:"
        '
        'lblPriority
        '
        Me.lblPriority.Location = New System.Drawing.Point(12, 162)
        Me.lblPriority.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(38, 13)
        Me.lblPriority.TabIndex = 2045
        Me.lblPriority.Text = "Priority:"
        '
        'rbtnPriority
        '
        Me.rbtnPriority.Location = New System.Drawing.Point(64, 158)
        Me.rbtnPriority.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtnPriority.Name = "rbtnPriority"
        Me.rbtnPriority.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnPriority.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnPriority.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnPriority.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "High"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Normal")})
        Me.rbtnPriority.Size = New System.Drawing.Size(123, 21)
        Me.rbtnPriority.TabIndex = 2
        '
        'lblHeader
        '
        Me.lblHeader.AllowHtmlString = True
        Me.lblHeader.Appearance.Options.UseTextOptions = True
        Me.lblHeader.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblHeader.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblHeader.Location = New System.Drawing.Point(9, 10)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(451, 21)
        Me.lblHeader.TabIndex = 47
        Me.lblHeader.Text = "The following request will generate a new task"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(397, 204)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdRequestCheckIn
        '
        Me.cmdRequestCheckIn.Location = New System.Drawing.Point(317, 204)
        Me.cmdRequestCheckIn.Name = "cmdRequestCheckIn"
        Me.cmdRequestCheckIn.Size = New System.Drawing.Size(73, 21)
        Me.cmdRequestCheckIn.TabIndex = 3
        Me.cmdRequestCheckIn.Text = "&Send"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Document:"
        '
        'txtDocument
        '
        Me.txtDocument.EditValue = ""
        Me.txtDocument.Location = New System.Drawing.Point(70, 91)
        Me.txtDocument.Name = "txtDocument"
        Me.txtDocument.Properties.ReadOnly = True
        Me.txtDocument.Size = New System.Drawing.Size(376, 20)
        Me.txtDocument.TabIndex = 41
        '
        'lblTaskTitle
        '
        Me.lblTaskTitle.Location = New System.Drawing.Point(9, 50)
        Me.lblTaskTitle.Name = "lblTaskTitle"
        Me.lblTaskTitle.Size = New System.Drawing.Size(26, 13)
        Me.lblTaskTitle.TabIndex = 40
        Me.lblTaskTitle.Text = "Task:"
        '
        'txtTaskTitle
        '
        Me.txtTaskTitle.EditValue = "Please checkin the associated document with this task. I need to edit this docume" & _
            "nt in order to complete some other task."
        Me.txtTaskTitle.Location = New System.Drawing.Point(70, 36)
        Me.txtTaskTitle.Name = "txtTaskTitle"
        Me.txtTaskTitle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txtTaskTitle.Size = New System.Drawing.Size(376, 40)
        Me.txtTaskTitle.TabIndex = 0
        '
        'frmRequestCheckIn
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(480, 233)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdRequestCheckIn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRequestCheckIn"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmRequestCheckIn"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.dtpDueDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocument.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
