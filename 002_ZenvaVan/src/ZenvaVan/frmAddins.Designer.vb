Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddins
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
        Me.components = New System.ComponentModel.Container()
        Me.lblpluginsNote = New DevExpress.XtraEditors.LabelControl()
        Me.chkPlugins = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlAddins = New DevExpress.XtraEditors.PanelControl()
        Me.cmdContinue = New DevExpress.XtraEditors.SimpleButton()
        Me.grpAddins = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.defLookFeeladdins = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.chkPlugins.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAddins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAddins.SuspendLayout()
        CType(Me.grpAddins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAddins.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblpluginsNote
        '
        Me.lblpluginsNote.Appearance.BackColor = System.Drawing.Color.LightYellow
        Me.lblpluginsNote.Appearance.Options.UseBackColor = True
        Me.lblpluginsNote.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblpluginsNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblpluginsNote.Location = New System.Drawing.Point(2, 2)
        Me.lblpluginsNote.Name = "lblpluginsNote"
        Me.lblpluginsNote.Padding = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.lblpluginsNote.Size = New System.Drawing.Size(464, 56)
        Me.lblpluginsNote.TabIndex = 1
        Me.lblpluginsNote.Text = "Melranex Plugins allow you to save and open Office documents directly to and fro" & _
            "m Melranex. "& Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"You c" & _
            "an enable/disable Melranex Plugins at any time from the Tools > Options dialog." & _
            " "
        '
        'chkPlugins
        '
        Me.chkPlugins.EditValue = True
        Me.chkPlugins.Location = New System.Drawing.Point(15, 25)
        Me.chkPlugins.Name = "chkPlugins"
        Me.chkPlugins.Properties.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.chkPlugins.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPlugins.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPlugins.Properties.AutoHeight = False
        Me.chkPlugins.Properties.Caption = "Enable Melranex Plugins in Microsoft Word, Excel, PowePoint and Outlook"
        Me.chkPlugins.Size = New System.Drawing.Size(465, 37)
        Me.chkPlugins.TabIndex = 2
        '
        'pnlAddins
        '
        Me.pnlAddins.Controls.Add(Me.lblpluginsNote)
        Me.pnlAddins.Location = New System.Drawing.Point(15, 68)
        Me.pnlAddins.Name = "pnlAddins"
        Me.pnlAddins.Size = New System.Drawing.Size(468, 60)
        Me.pnlAddins.TabIndex = 3
        '
        'cmdContinue
        '
        Me.cmdContinue.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdContinue.Location = New System.Drawing.Point(407, 140)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.Size = New System.Drawing.Size(73, 21)
        Me.cmdContinue.TabIndex = 4
        Me.cmdContinue.Text = "&Continue"
        '
        'grpAddins
        '
        Me.grpAddins.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpAddins.AppearanceCaption.Options.UseFont = True
        Me.grpAddins.Controls.Add(Me.LabelControl1)
        Me.grpAddins.Controls.Add(Me.cmdContinue)
        Me.grpAddins.Controls.Add(Me.pnlAddins)
        Me.grpAddins.Controls.Add(Me.chkPlugins)
        Me.grpAddins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAddins.Location = New System.Drawing.Point(10, 10)
        Me.grpAddins.Name = "grpAddins"
        Me.grpAddins.Size = New System.Drawing.Size(493, 168)
        Me.grpAddins.TabIndex = 5
        Me.grpAddins.Text = "Melranex Plugins for Microsoft Office"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(15, 140)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(211, 19)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "For Office 2007 and 32 bit of Office 2010." & Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
        '
        'defLookFeeladdins
        '
        Me.defLookFeeladdins.LookAndFeel.SkinName = "iMaginary"
        '
        'frmAddins
        '
        Me.AcceptButton = Me.cmdContinue
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(513, 188)
        Me.Controls.Add(Me.grpAddins)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddins"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MS Office Integratation Option"
        CType(Me.chkPlugins.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAddins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAddins.ResumeLayout(False)
        CType(Me.grpAddins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAddins.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblpluginsNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkPlugins As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlAddins As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdContinue As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpAddins As DevExpress.XtraEditors.GroupControl
    Friend WithEvents defLookFeeladdins As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl

End Class
End Namespace
