Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckOut
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GrpOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkOpenFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkSubFolders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblCheckout As System.Windows.Forms.Label
    Friend WithEvents tbxCheckoutPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkDontShow As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rbtnOpen As DevExpress.XtraEditors.RadioGroup

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GrpOptions = New DevExpress.XtraEditors.GroupControl
        Me.rbtnOpen = New DevExpress.XtraEditors.RadioGroup
        Me.ChkSubFolders = New DevExpress.XtraEditors.CheckEdit
        Me.chkOpenFile = New DevExpress.XtraEditors.CheckEdit
        Me.lblCheckout = New System.Windows.Forms.Label
        Me.tbxCheckoutPath = New DevExpress.XtraEditors.TextEdit
        Me.chkDontShow = New DevExpress.XtraEditors.CheckEdit
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptions.SuspendLayout()
        CType(Me.rbtnOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkSubFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpenFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbxCheckoutPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDontShow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpOptions
        '
        Me.GrpOptions.Controls.Add(Me.rbtnOpen)
        Me.GrpOptions.Controls.Add(Me.ChkSubFolders)
        Me.GrpOptions.Controls.Add(Me.chkOpenFile)
        Me.GrpOptions.Location = New System.Drawing.Point(8, 8)
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.Size = New System.Drawing.Size(360, 74)
        Me.GrpOptions.TabIndex = 0
        Me.GrpOptions.Text = "Options"
        '
        'rbtnOpen
        '
        Me.rbtnOpen.Location = New System.Drawing.Point(90, 22)
        Me.rbtnOpen.Name = "rbtnOpen"
        Me.rbtnOpen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnOpen.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnOpen.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnOpen.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Associated application"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Choose from list")})
        Me.rbtnOpen.Size = New System.Drawing.Size(266, 24)
        Me.rbtnOpen.TabIndex = 1
        '
        'ChkSubFolders
        '
        Me.ChkSubFolders.Location = New System.Drawing.Point(8, 50)
        Me.ChkSubFolders.Name = "ChkSubFolders"
        Me.ChkSubFolders.Properties.Caption = "Include subfolders and files when checking out folders"
        Me.ChkSubFolders.Size = New System.Drawing.Size(344, 19)
        Me.ChkSubFolders.TabIndex = 2
        '
        'chkOpenFile
        '
        Me.chkOpenFile.Location = New System.Drawing.Point(8, 25)
        Me.chkOpenFile.Name = "chkOpenFile"
        Me.chkOpenFile.Properties.Caption = "Open files in"
        Me.chkOpenFile.Size = New System.Drawing.Size(80, 19)
        Me.chkOpenFile.TabIndex = 0
        '
        'lblCheckout
        '
        Me.lblCheckout.Location = New System.Drawing.Point(8, 85)
        Me.lblCheckout.Name = "lblCheckout"
        Me.lblCheckout.Size = New System.Drawing.Size(360, 24)
        Me.lblCheckout.TabIndex = 1
        Me.lblCheckout.Text = "Check out folder:"
        '
        'tbxCheckoutPath
        '
        Me.tbxCheckoutPath.EditValue = ""
        Me.tbxCheckoutPath.Location = New System.Drawing.Point(8, 103)
        Me.tbxCheckoutPath.Name = "tbxCheckoutPath"
        Me.tbxCheckoutPath.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tbxCheckoutPath.Properties.Appearance.Options.UseBackColor = True
        Me.tbxCheckoutPath.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbxCheckoutPath.Properties.ReadOnly = True
        Me.tbxCheckoutPath.Size = New System.Drawing.Size(360, 18)
        Me.tbxCheckoutPath.TabIndex = 2
        Me.tbxCheckoutPath.TabStop = False
        '
        'chkDontShow
        '
        Me.chkDontShow.Location = New System.Drawing.Point(8, 127)
        Me.chkDontShow.Name = "chkDontShow"
        Me.chkDontShow.Properties.Caption = "Don't show this dialog in future"
        Me.chkDontShow.Size = New System.Drawing.Size(360, 19)
        Me.chkDontShow.TabIndex = 4
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(213, 161)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 24)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(293, 161)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        '
        'PanelControl1
        '
        Me.PanelControl1.Location = New System.Drawing.Point(8, 152)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(363, 2)
        Me.PanelControl1.TabIndex = 7
        Me.PanelControl1.Text = "PanelControl1"
        '
        'frmCheckOut
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(376, 190)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.chkDontShow)
        Me.Controls.Add(Me.tbxCheckoutPath)
        Me.Controls.Add(Me.lblCheckout)
        Me.Controls.Add(Me.GrpOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckOut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptions.ResumeLayout(False)
        CType(Me.rbtnOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkSubFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpenFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbxCheckoutPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDontShow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
