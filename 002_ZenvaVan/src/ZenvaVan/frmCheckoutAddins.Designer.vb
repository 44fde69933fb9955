Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckoutAddins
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
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        Me.GrpOptions = New DevExpress.XtraEditors.GroupControl()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdoOption
        '
        Me.rdoOption.Location = New System.Drawing.Point(5, 24)
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Checkout the current file for editing"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Checkout another file for editing")})
        Me.rdoOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoOption.Size = New System.Drawing.Size(294, 58)
        Me.rdoOption.TabIndex = 49
        '
        'cmdOk
        '
        Me.cmdOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOk.Location = New System.Drawing.Point(238, 96)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 21)
        Me.cmdOk.TabIndex = 51
        Me.cmdOk.Text = "&OK"
        '
        'GrpOptions
        '
        Me.GrpOptions.AccessibleName = ""
        Me.GrpOptions.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GrpOptions.AppearanceCaption.Options.UseFont = True
        Me.GrpOptions.Controls.Add(Me.rdoOption)
        Me.GrpOptions.Location = New System.Drawing.Point(7, 8)
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.Size = New System.Drawing.Size(304, 82)
        Me.GrpOptions.TabIndex = 52
        Me.GrpOptions.Text = "Checkout options"
        '
        'frmCheckoutAddins
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(319, 124)
        Me.Controls.Add(Me.GrpOptions)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckoutAddins"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Checkout options"
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdoOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GrpOptions As DevExpress.XtraEditors.GroupControl
End Class
End Namespace
