Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdd_EditRepository
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblLoc As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRmvRep As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents fbdLoc As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTipRepo As DevExpress.Utils.ToolTipController
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents plMsg As DevExpress.XtraEditors.PanelControl
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblLoc = New System.Windows.Forms.Label()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.txtLoc = New DevExpress.XtraEditors.TextEdit()
        Me.ToolTipRepo = New DevExpress.Utils.ToolTipController(Me.components)
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRmvRep = New DevExpress.XtraEditors.SimpleButton()
        Me.btnBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fbdLoc = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.plMsg = New DevExpress.XtraEditors.PanelControl()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.plMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLoc
        '
        Me.lblLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc.Location = New System.Drawing.Point(16, 48)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(72, 16)
        Me.lblLoc.TabIndex = 1
        Me.lblLoc.Text = "Location:"
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(80, 80)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 50
        Me.txtDesc.Size = New System.Drawing.Size(296, 22)
        Me.txtDesc.TabIndex = 0
        '
        'txtLoc
        '
        Me.txtLoc.EditValue = ""
        Me.txtLoc.Location = New System.Drawing.Point(80, 112)
        Me.txtLoc.Name = "txtLoc"
        Me.txtLoc.Properties.AllowFocused = False
        Me.txtLoc.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.txtLoc.Properties.Appearance.Options.UseBackColor = True
        Me.txtLoc.Properties.ReadOnly = True
        Me.txtLoc.Size = New System.Drawing.Size(296, 22)
        Me.txtLoc.TabIndex = 9
        Me.txtLoc.TabStop = False
        Me.txtLoc.ToolTipController = Me.ToolTipRepo
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(296, 152)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(376, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'btnRmvRep
        '
        Me.btnRmvRep.Location = New System.Drawing.Point(1, 152)
        Me.btnRmvRep.Name = "btnRmvRep"
        Me.btnRmvRep.Size = New System.Drawing.Size(104, 24)
        Me.btnRmvRep.TabIndex = 2
        Me.btnRmvRep.Text = "&Delete Repository"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(384, 48)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(64, 20)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "&Browse"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.Label1)
        Me.PanelControl1.Controls.Add(Me.lblLoc)
        Me.PanelControl1.Controls.Add(Me.btnBrowse)
        Me.PanelControl1.Location = New System.Drawing.Point(1, 64)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(455, 79)
        Me.PanelControl1.TabIndex = 0
        Me.PanelControl1.Text = "PanelControl1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Description:"
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(9, 5)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(443, 56)
        Me.lblMsg.TabIndex = 10
        Me.lblMsg.Text = "Do not select any shared folder or drive that is on your network as the repositor" & _
            "y must reside on a drive that is local to your computer. You may create reposito" & _
            "ries on external hard drives or flash drives as long as their drive letter remai" & _
            "ns the same every time you plug these removable devices back to your computer."
        '
        'plMsg
        '
        Me.plMsg.Location = New System.Drawing.Point(1, 0)
        Me.plMsg.Name = "plMsg"
        Me.plMsg.Size = New System.Drawing.Size(455, 64)
        Me.plMsg.TabIndex = 11
        Me.plMsg.Text = "PanelControl2"
        '
        'frmAdd_EditRepository
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(458, 183)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.btnRmvRep)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.txtLoc)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.plMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdd_EditRepository"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.plMsg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
