Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistration))
        Me.lblTrialPeriod = New DevExpress.XtraEditors.LabelControl()
        Me.cmdContinue = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdActivate = New DevExpress.XtraEditors.SimpleButton()
        Me.btnGetkey = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTrialPeriod
        '
        Me.lblTrialPeriod.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTrialPeriod.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTrialPeriod.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTrialPeriod.Appearance.ForeColor = System.Drawing.Color.White
        Me.lblTrialPeriod.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTrialPeriod.Appearance.Options.UseBackColor = True
        Me.lblTrialPeriod.Appearance.Options.UseFont = True
        Me.lblTrialPeriod.Appearance.Options.UseForeColor = True
        Me.lblTrialPeriod.Appearance.Options.UseTextOptions = True
        Me.lblTrialPeriod.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTrialPeriod.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblTrialPeriod.Location = New System.Drawing.Point(12, 291)
        Me.lblTrialPeriod.Name = "lblTrialPeriod"
        Me.lblTrialPeriod.Size = New System.Drawing.Size(351, 37)
        Me.lblTrialPeriod.TabIndex = 10
        Me.lblTrialPeriod.Text = "Licensed To:"
        '
        'cmdContinue
        '
        Me.cmdContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdContinue.Location = New System.Drawing.Point(422, 9)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.Size = New System.Drawing.Size(75, 24)
        Me.cmdContinue.TabIndex = 0
        Me.cmdContinue.Text = "&Continue Trial"
        '
        'cmdActivate
        '
        Me.cmdActivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdActivate.Location = New System.Drawing.Point(338, 9)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.Size = New System.Drawing.Size(75, 24)
        Me.cmdActivate.TabIndex = 1
        Me.cmdActivate.Text = "&Activate"
        '
        'btnGetkey
        '
        Me.btnGetkey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGetkey.Location = New System.Drawing.Point(8, 9)
        Me.btnGetkey.Name = "btnGetkey"
        Me.btnGetkey.Size = New System.Drawing.Size(84, 24)
        Me.btnGetkey.TabIndex = 2
        Me.btnGetkey.Text = "&Get Key Now"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.lblTrialPeriod)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(510, 339)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.btnGetkey)
        Me.Panel2.Controls.Add(Me.cmdContinue)
        Me.Panel2.Controls.Add(Me.cmdActivate)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 339)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(510, 43)
        Me.Panel2.TabIndex = 11
        '
        'frmRegistration
        '
        Me.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(510, 382)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdContinue As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdActivate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGetkey As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTrialPeriod As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
End Namespace
