Namespace ZenvaVan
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
        Me.lblpswd = New DevExpress.XtraEditors.LabelControl()
        Me.btnok = New DevExpress.XtraEditors.SimpleButton()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.Textbox1 = New DevExpress.XtraEditors.TextEdit()
        Me.pnlpassword = New DevExpress.XtraEditors.PanelControl()
        CType(Me.Textbox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlpassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlpassword.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblpswd
        '
        Me.lblpswd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblpswd.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpswd.Appearance.Options.UseBackColor = True
        Me.lblpswd.Appearance.Options.UseFont = True
        Me.lblpswd.Location = New System.Drawing.Point(9, 35)
        Me.lblpswd.Name = "lblpswd"
        Me.lblpswd.Size = New System.Drawing.Size(88, 15)
        Me.lblpswd.TabIndex = 1
        Me.lblpswd.Text = "Enter password:"
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(169, 98)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(60, 21)
        Me.btnok.TabIndex = 3
        Me.btnok.Text = "&OK"
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(233, 98)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(60, 21)
        Me.btncancel.TabIndex = 4
        Me.btncancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Appearance.Options.UseFont = True
        Me.Label1.Location = New System.Drawing.Point(48, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(187, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This file is password protected !"
        '
        'Textbox1
        '
        Me.Textbox1.Location = New System.Drawing.Point(101, 32)
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Textbox1.Size = New System.Drawing.Size(173, 20)
        Me.Textbox1.TabIndex = 2
        '
        'pnlpassword
        '
        Me.pnlpassword.Controls.Add(Me.Textbox1)
        Me.pnlpassword.Controls.Add(Me.Label1)
        Me.pnlpassword.Controls.Add(Me.lblpswd)
        Me.pnlpassword.Location = New System.Drawing.Point(10, 10)
        Me.pnlpassword.Name = "pnlpassword"
        Me.pnlpassword.Size = New System.Drawing.Size(283, 82)
        Me.pnlpassword.TabIndex = 5
        '
        'frmPdfPswd
        '
        Me.AcceptButton = Me.btnok
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(304, 128)
        Me.Controls.Add(Me.pnlpassword)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfPswd"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter Password"
        Me.TopMost = True
        CType(Me.Textbox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlpassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlpassword.ResumeLayout(False)
        Me.pnlpassword.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblpswd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Textbox1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pnlpassword As DevExpress.XtraEditors.PanelControl
End Class
End Namespace
