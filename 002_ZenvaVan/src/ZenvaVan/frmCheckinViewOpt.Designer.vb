Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckinViewOpt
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
        Me.lblProfile = New DevExpress.XtraEditors.LabelControl
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup
        Me.chkDonotRem = New DevExpress.XtraEditors.CheckEdit
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton
        Me.GrpOptions = New DevExpress.XtraEditors.GroupControl
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDonotRem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblProfile
        '
        Me.lblProfile.Location = New System.Drawing.Point(5, 5)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(129, 13)
        Me.lblProfile.TabIndex = 1
        Me.lblProfile.Text = "What would you like to do?"
        '
        'rdoOption
        '
        Me.rdoOption.Location = New System.Drawing.Point(8, 27)
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Open file for view only"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Checkout file for editing")})
        Me.rdoOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoOption.Size = New System.Drawing.Size(247, 43)
        Me.rdoOption.TabIndex = 49
        '
        'chkDonotRem
        '
        Me.chkDonotRem.Location = New System.Drawing.Point(5, 92)
        Me.chkDonotRem.Name = "chkDonotRem"
        Me.chkDonotRem.Properties.Caption = "Do not show me this dialog in future."
        Me.chkDonotRem.Size = New System.Drawing.Size(213, 19)
        Me.chkDonotRem.TabIndex = 50
        '
        'cmdOk
        '
        Me.cmdOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOk.Location = New System.Drawing.Point(238, 93)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 21)
        Me.cmdOk.TabIndex = 51
        Me.cmdOk.Text = "&OK"
        '
        'GrpOptions
        '
        Me.GrpOptions.Controls.Add(Me.lblProfile)
        Me.GrpOptions.Controls.Add(Me.rdoOption)
        Me.GrpOptions.Location = New System.Drawing.Point(7, 12)
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.ShowCaption = False
        Me.GrpOptions.Size = New System.Drawing.Size(304, 75)
        Me.GrpOptions.TabIndex = 52
        '
        'frmCheckinViewOpt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(319, 123)
        Me.Controls.Add(Me.GrpOptions)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.chkDonotRem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckinViewOpt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Checkout/View Option"
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDonotRem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptions.ResumeLayout(False)
        Me.GrpOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProfile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents chkDonotRem As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GrpOptions As DevExpress.XtraEditors.GroupControl
End Class
End Namespace
