Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTemplateMsgBox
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
        Me.cmdYes = New DevExpress.XtraEditors.SimpleButton
        Me.cmdNo = New DevExpress.XtraEditors.SimpleButton
        Me.chkCreateVersion = New DevExpress.XtraEditors.CheckEdit
        Me.lblMsg = New DevExpress.XtraEditors.LabelControl
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit
        CType(Me.chkCreateVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdYes
        '
        Me.cmdYes.Location = New System.Drawing.Point(155, 129)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(73, 21)
        Me.cmdYes.TabIndex = 0
        Me.cmdYes.Text = "&Yes"
        '
        'cmdNo
        '
        Me.cmdNo.Location = New System.Drawing.Point(236, 129)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(73, 21)
        Me.cmdNo.TabIndex = 1
        Me.cmdNo.Text = "&No"
        '
        'chkCreateVersion
        '
        Me.chkCreateVersion.EditValue = True
        Me.chkCreateVersion.Location = New System.Drawing.Point(51, 83)
        Me.chkCreateVersion.Name = "chkCreateVersion"
        Me.chkCreateVersion.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCreateVersion.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkCreateVersion.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCreateVersion.Properties.AutoHeight = False
        Me.chkCreateVersion.Properties.Caption = "Create a new version for existing files with same name. Un-selecting this option " & _
            "will overwrite files in case of duplication."
        Me.chkCreateVersion.Size = New System.Drawing.Size(391, 34)
        Me.chkCreateVersion.TabIndex = 2
        '
        'lblMsg
        '
        Me.lblMsg.Appearance.Options.UseTextOptions = True
        Me.lblMsg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblMsg.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblMsg.Location = New System.Drawing.Point(66, 12)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(391, 52)
        Me.lblMsg.TabIndex = 3
        Me.lblMsg.Text = "Melranex can apply the changes you just made to all existing folders created usi" & _
            "ng this template in retrospect." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Do you want to do this" & _
            "?"
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Location = New System.Drawing.Point(15, 15)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowMenu = False
        Me.PictureEdit1.Size = New System.Drawing.Size(34, 34)
        Me.PictureEdit1.TabIndex = 5
        '
        'frmTemplateMsgBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(466, 159)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.chkCreateVersion)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdYes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTemplateMsgBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTemplateMsgBox"
        CType(Me.chkCreateVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdYes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkCreateVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
End Class
End Namespace
