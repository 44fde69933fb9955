Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfPswd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfPswd))
        Me.lblpswd = New System.Windows.Forms.Label()
        Me.btnok = New DevExpress.XtraEditors.SimpleButton()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Textbox1 = New DevExpress.XtraEditors.TextEdit()
        CType(Me.Textbox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblpswd
        '
        Me.lblpswd.AutoSize = True
        Me.lblpswd.BackColor = System.Drawing.Color.Transparent
        Me.lblpswd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpswd.Location = New System.Drawing.Point(2, 41)
        Me.lblpswd.Name = "lblpswd"
        Me.lblpswd.Size = New System.Drawing.Size(118, 15)
        Me.lblpswd.TabIndex = 1
        Me.lblpswd.Text = "Enter the password: "
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(142, 74)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(60, 23)
        Me.btnok.TabIndex = 3
        Me.btnok.Text = "&OK"
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(212, 74)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(60, 23)
        Me.btncancel.TabIndex = 4
        Me.btncancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(195, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This file is password protected !"
        '
        'Textbox1
        '
        Me.Textbox1.Location = New System.Drawing.Point(122, 39)
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Textbox1.Size = New System.Drawing.Size(150, 20)
        Me.Textbox1.TabIndex = 2
        '
        'frmPdfPswd
        '
        Me.AcceptButton = Me.btnok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(284, 100)
        Me.Controls.Add(Me.Textbox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.lblpswd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfPswd"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Enter Password"
        Me.TopMost = True
        CType(Me.Textbox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblpswd As System.Windows.Forms.Label
    Friend WithEvents btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Textbox1 As DevExpress.XtraEditors.TextEdit
End Class
End Namespace
