<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorLog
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
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.txtBody = New DevExpress.XtraRichEdit.RichEditControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.cmdCopy = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(434, 296)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 21)
        Me.cmdOK.TabIndex = 20
        Me.cmdOK.Tag = "1"
        Me.cmdOK.Text = "&OK"
        '
        'txtBody
        '
        Me.txtBody.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.txtBody.Location = New System.Drawing.Point(12, 61)
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Size = New System.Drawing.Size(495, 229)
        Me.txtBody.TabIndex = 21
        '
        'LabelControl5
        '
        Me.LabelControl5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl5.Location = New System.Drawing.Point(14, 19)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(493, 26)
        Me.LabelControl5.TabIndex = 22
        Me.LabelControl5.Text = "The update process failed. Please send the following text to Melranex support te" & _
            "am by opening up a support ticket from your Client Center login."
        '
        'cmdCopy
        '
        Me.cmdCopy.Location = New System.Drawing.Point(12, 296)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(112, 21)
        Me.cmdCopy.TabIndex = 23
        Me.cmdCopy.Tag = "1"
        Me.cmdCopy.Text = "&Copy to Clipboard"
        '
        'frmErrorLog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(519, 325)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.txtBody)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmErrorLog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmErrorLog"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtBody As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdCopy As DevExpress.XtraEditors.SimpleButton
End Class
