Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWinSearchPrompt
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
        Me.lblspeed = New System.Windows.Forms.Label
        Me.btnYes = New DevExpress.XtraEditors.SimpleButton
        Me.btnNo = New DevExpress.XtraEditors.SimpleButton
        Me.cbxIndexPrompt = New DevExpress.XtraEditors.CheckEdit
        CType(Me.cbxIndexPrompt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblspeed
        '
        Me.lblspeed.Location = New System.Drawing.Point(8, 6)
        Me.lblspeed.Name = "lblspeed"
        Me.lblspeed.Size = New System.Drawing.Size(383, 45)
        Me.lblspeed.TabIndex = 9
        Me.lblspeed.Text = "Melranex did not find the OS search component required to perform content based" & _
            " full text searches. Would you like to automatically download and install this O" & _
            "S component?"
        '
        'btnYes
        '
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnYes.Location = New System.Drawing.Point(124, 74)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(75, 25)
        Me.btnYes.TabIndex = 10
        Me.btnYes.Text = "&Yes"
        '
        'btnNo
        '
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnNo.Location = New System.Drawing.Point(205, 74)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(85, 25)
        Me.btnNo.TabIndex = 11
        Me.btnNo.Text = "&No, not now"
        '
        'cbxIndexPrompt
        '
        Me.cbxIndexPrompt.Location = New System.Drawing.Point(11, 54)
        Me.cbxIndexPrompt.Name = "cbxIndexPrompt"
        Me.cbxIndexPrompt.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cbxIndexPrompt.Properties.Appearance.Options.UseForeColor = True
        Me.cbxIndexPrompt.Properties.AutoHeight = False
        Me.cbxIndexPrompt.Properties.Caption = "Do not remind me again. I do not wish to use full text indexing."
        Me.cbxIndexPrompt.Size = New System.Drawing.Size(319, 17)
        Me.cbxIndexPrompt.TabIndex = 23
        '
        'frmWinSearchPrompt
        '
        Me.AcceptButton = Me.btnYes
        Me.CancelButton = Me.btnNo
        Me.ClientSize = New System.Drawing.Size(397, 103)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbxIndexPrompt)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.lblspeed)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWinSearchPrompt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melranex"
        CType(Me.cbxIndexPrompt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblspeed As System.Windows.Forms.Label
    Friend WithEvents btnYes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cbxIndexPrompt As DevExpress.XtraEditors.CheckEdit
End Class
End Namespace
