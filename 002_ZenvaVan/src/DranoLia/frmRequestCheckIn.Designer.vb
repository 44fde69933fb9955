Namespace DranoLia
Partial Class frmRequestCheckIn
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblTaskTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCheckedOutBy As System.Windows.Forms.Label
    Friend WithEvents txtDocument As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRequestCheckIn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtTaskTitle As DevExpress.XtraEditors.MemoEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRequestCheckIn = New DevExpress.XtraEditors.SimpleButton
        Me.lblCheckedOutBy = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDocument = New DevExpress.XtraEditors.TextEdit
        Me.lblTaskTitle = New System.Windows.Forms.Label
        Me.txtTaskTitle = New DevExpress.XtraEditors.MemoEdit
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtDocument.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.cmdCancel)
        Me.GroupControl1.Controls.Add(Me.cmdRequestCheckIn)
        Me.GroupControl1.Controls.Add(Me.lblCheckedOutBy)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Controls.Add(Me.txtDocument)
        Me.GroupControl1.Controls.Add(Me.lblTaskTitle)
        Me.GroupControl1.Controls.Add(Me.txtTaskTitle)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(488, 165)
        Me.GroupControl1.TabIndex = 1
        Me.GroupControl1.Text = "GroupControl1"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(400, 128)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 46
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdRequestCheckIn
        '
        Me.cmdRequestCheckIn.Location = New System.Drawing.Point(320, 128)
        Me.cmdRequestCheckIn.Name = "cmdRequestCheckIn"
        Me.cmdRequestCheckIn.Size = New System.Drawing.Size(75, 25)
        Me.cmdRequestCheckIn.TabIndex = 45
        Me.cmdRequestCheckIn.Text = "Request"
        '
        'lblCheckedOutBy
        '
        Me.lblCheckedOutBy.Location = New System.Drawing.Point(96, 96)
        Me.lblCheckedOutBy.Name = "lblCheckedOutBy"
        Me.lblCheckedOutBy.Size = New System.Drawing.Size(112, 16)
        Me.lblCheckedOutBy.TabIndex = 44
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Checked Out By:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(35, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 16)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Document:"
        '
        'txtDocument
        '
        Me.txtDocument.EditValue = ""
        Me.txtDocument.Location = New System.Drawing.Point(96, 64)
        Me.txtDocument.Name = "txtDocument"
        Me.txtDocument.Properties.ReadOnly = True
        Me.txtDocument.Size = New System.Drawing.Size(376, 20)
        Me.txtDocument.TabIndex = 41
        '
        'lblTaskTitle
        '
        Me.lblTaskTitle.Location = New System.Drawing.Point(60, 16)
        Me.lblTaskTitle.Name = "lblTaskTitle"
        Me.lblTaskTitle.Size = New System.Drawing.Size(32, 16)
        Me.lblTaskTitle.TabIndex = 40
        Me.lblTaskTitle.Text = "Task:"
        '
        'txtTaskTitle
        '
        Me.txtTaskTitle.EditValue = ""
        Me.txtTaskTitle.Location = New System.Drawing.Point(96, 16)
        Me.txtTaskTitle.Name = "txtTaskTitle"
        Me.txtTaskTitle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txtTaskTitle.Size = New System.Drawing.Size(376, 40)
        Me.txtTaskTitle.TabIndex = 1
        '
        'frmRequestCheckIn
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(488, 165)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRequestCheckIn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmRequestCheckIn"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.txtDocument.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
