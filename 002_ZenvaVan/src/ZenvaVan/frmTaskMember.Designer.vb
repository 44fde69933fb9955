Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskMember
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlContainer As DevExpress.XtraEditors.PanelControl
    Friend WithEvents clbUsers As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents lbMembers As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbUsers As DevExpress.XtraEditors.ListBoxControl
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlContainer = New DevExpress.XtraEditors.PanelControl
        Me.lbUsers = New DevExpress.XtraEditors.ListBoxControl
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddAll = New DevExpress.XtraEditors.SimpleButton
        Me.Label2 = New DevExpress.XtraEditors.LabelControl
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.lbMembers = New DevExpress.XtraEditors.ListBoxControl
        Me.clbUsers = New DevExpress.XtraEditors.CheckedListBoxControl
        CType(Me.pnlContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainer.SuspendLayout()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlContainer
        '
        Me.pnlContainer.Controls.Add(Me.lbUsers)
        Me.pnlContainer.Controls.Add(Me.cmdRemoveAll)
        Me.pnlContainer.Controls.Add(Me.cmdRemove)
        Me.pnlContainer.Controls.Add(Me.cmdAdd)
        Me.pnlContainer.Controls.Add(Me.cmdAddAll)
        Me.pnlContainer.Controls.Add(Me.Label2)
        Me.pnlContainer.Controls.Add(Me.Label1)
        Me.pnlContainer.Controls.Add(Me.lbMembers)
        Me.pnlContainer.Controls.Add(Me.clbUsers)
        Me.pnlContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContainer.Location = New System.Drawing.Point(5, 5)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(444, 188)
        Me.pnlContainer.TabIndex = 0
        '
        'lbUsers
        '
        Me.lbUsers.ItemHeight = 16
        Me.lbUsers.Location = New System.Drawing.Point(8, 36)
        Me.lbUsers.Name = "lbUsers"
        Me.lbUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbUsers.Size = New System.Drawing.Size(176, 144)
        Me.lbUsers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbUsers.TabIndex = 1
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveAll.Appearance.Options.UseFont = True
        Me.cmdRemoveAll.Location = New System.Drawing.Point(204, 140)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(40, 25)
        Me.cmdRemoveAll.TabIndex = 9
        Me.cmdRemoveAll.TabStop = False
        Me.cmdRemoveAll.Text = "<<"
        Me.cmdRemoveAll.Visible = False
        '
        'cmdRemove
        '
        Me.cmdRemove.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.Appearance.Options.UseFont = True
        Me.cmdRemove.Location = New System.Drawing.Point(204, 108)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(40, 25)
        Me.cmdRemove.TabIndex = 4
        Me.cmdRemove.Text = "<"
        '
        'cmdAdd
        '
        Me.cmdAdd.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Appearance.Options.UseFont = True
        Me.cmdAdd.Location = New System.Drawing.Point(204, 76)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(40, 25)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = ">"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAll.Appearance.Options.UseFont = True
        Me.cmdAddAll.Location = New System.Drawing.Point(204, 44)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(40, 25)
        Me.cmdAddAll.TabIndex = 6
        Me.cmdAddAll.TabStop = False
        Me.cmdAddAll.Text = ">>"
        Me.cmdAddAll.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(260, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Favorites:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Users:"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(376, 201)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(297, 201)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 21)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        '
        'lbMembers
        '
        Me.lbMembers.ItemHeight = 16
        Me.lbMembers.Location = New System.Drawing.Point(260, 36)
        Me.lbMembers.Name = "lbMembers"
        Me.lbMembers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbMembers.Size = New System.Drawing.Size(176, 144)
        Me.lbMembers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbMembers.TabIndex = 3
        '
        'clbUsers
        '
        Me.clbUsers.ItemHeight = 17
        Me.clbUsers.Location = New System.Drawing.Point(260, 5)
        Me.clbUsers.Name = "clbUsers"
        Me.clbUsers.Size = New System.Drawing.Size(176, 144)
        Me.clbUsers.TabIndex = 0
        Me.clbUsers.TabStop = False
        Me.clbUsers.Visible = False
        '
        'frmTaskMember
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(454, 228)
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTaskMember"
        Me.Padding = New System.Windows.Forms.Padding(5, 5, 5, 35)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Task Member"
        CType(Me.pnlContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContainer.ResumeLayout(False)
        Me.pnlContainer.PerformLayout()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
