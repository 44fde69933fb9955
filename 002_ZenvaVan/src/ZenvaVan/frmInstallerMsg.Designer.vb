Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstallerMsg
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblWelcomeStep2Val As DevExpress.XtraEditors.LabelControl
    Friend WithEvents hlGetInstance As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInstallerMsg))
        Me.lblWelcomeStep2Val = New DevExpress.XtraEditors.LabelControl()
        Me.hlGetInstance = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.hlGetInstance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblWelcomeStep2Val
        '
        Me.lblWelcomeStep2Val.AllowHtmlString = True
        Me.lblWelcomeStep2Val.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblWelcomeStep2Val.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblWelcomeStep2Val.Appearance.Options.UseBackColor = True
        Me.lblWelcomeStep2Val.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblWelcomeStep2Val.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblWelcomeStep2Val.Location = New System.Drawing.Point(12, 1)
        Me.lblWelcomeStep2Val.Name = "lblWelcomeStep2Val"
        Me.lblWelcomeStep2Val.Size = New System.Drawing.Size(535, 53)
        Me.lblWelcomeStep2Val.TabIndex = 7
        Me.lblWelcomeStep2Val.Text = resources.GetString("lblWelcomeStep2Val.Text")
        '
        'hlGetInstance
        '
        Me.hlGetInstance.EditValue = "http://www.microsoft.com/downloads/en/details.aspx?FamilyID=5a58b56f-60b6-4412-95" & _
            "b9-54d056d6f9f4&displaylang=en"
        Me.hlGetInstance.Location = New System.Drawing.Point(12, 56)
        Me.hlGetInstance.Name = "hlGetInstance"
        Me.hlGetInstance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hlGetInstance.Properties.Appearance.Options.UseBackColor = True
        Me.hlGetInstance.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hlGetInstance.Properties.StartKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Space)
        Me.hlGetInstance.Size = New System.Drawing.Size(522, 18)
        Me.hlGetInstance.TabIndex = 8
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(489, 89)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 21)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "&Close"
        '
        'frmInstallerMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 116)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.hlGetInstance)
        Me.Controls.Add(Me.lblWelcomeStep2Val)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInstallerMsg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Melranex Small Business"
        CType(Me.hlGetInstance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
