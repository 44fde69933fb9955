Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOCRRegister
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
        Me.grpOCR = New DevExpress.XtraEditors.GroupControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblLname = New System.Windows.Forms.Label
        Me.txtLname = New DevExpress.XtraEditors.TextEdit
        Me.lblFName = New System.Windows.Forms.Label
        Me.txtFName = New DevExpress.XtraEditors.TextEdit
        Me.txtOCR = New DevExpress.XtraEditors.TextEdit
        Me.btnActivate = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.grpOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOCR.SuspendLayout()
        CType(Me.txtLname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpOCR
        '
        Me.grpOCR.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpOCR.Appearance.Options.UseBackColor = True
        Me.grpOCR.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOCR.AppearanceCaption.Options.UseFont = True
        Me.grpOCR.Controls.Add(Me.Label1)
        Me.grpOCR.Controls.Add(Me.lblLname)
        Me.grpOCR.Controls.Add(Me.txtLname)
        Me.grpOCR.Controls.Add(Me.lblFName)
        Me.grpOCR.Controls.Add(Me.txtFName)
        Me.grpOCR.Controls.Add(Me.txtOCR)
        Me.grpOCR.Location = New System.Drawing.Point(2, 3)
        Me.grpOCR.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpOCR.Name = "grpOCR"
        Me.grpOCR.Size = New System.Drawing.Size(459, 125)
        Me.grpOCR.TabIndex = 1
        Me.grpOCR.TabStop = True
        Me.grpOCR.Text = "OCR Activation "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(7, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "OCR Key:"
        '
        'lblLname
        '
        Me.lblLname.AutoSize = True
        Me.lblLname.BackColor = System.Drawing.Color.Transparent
        Me.lblLname.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblLname.ForeColor = System.Drawing.Color.Black
        Me.lblLname.Location = New System.Drawing.Point(243, 67)
        Me.lblLname.Name = "lblLname"
        Me.lblLname.Size = New System.Drawing.Size(70, 13)
        Me.lblLname.TabIndex = 29
        Me.lblLname.Text = "Last Name: *"
        '
        'txtLname
        '
        Me.txtLname.EditValue = ""
        Me.txtLname.Location = New System.Drawing.Point(243, 85)
        Me.txtLname.Name = "txtLname"
        Me.txtLname.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtLname.Properties.MaxLength = 100
        Me.txtLname.Size = New System.Drawing.Size(208, 20)
        Me.txtLname.TabIndex = 27
        '
        'lblFName
        '
        Me.lblFName.AutoSize = True
        Me.lblFName.BackColor = System.Drawing.Color.Transparent
        Me.lblFName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFName.ForeColor = System.Drawing.Color.Black
        Me.lblFName.Location = New System.Drawing.Point(7, 67)
        Me.lblFName.Name = "lblFName"
        Me.lblFName.Size = New System.Drawing.Size(71, 13)
        Me.lblFName.TabIndex = 28
        Me.lblFName.Text = "First Name: *"
        '
        'txtFName
        '
        Me.txtFName.EditValue = ""
        Me.txtFName.Location = New System.Drawing.Point(7, 85)
        Me.txtFName.Name = "txtFName"
        Me.txtFName.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtFName.Properties.MaxLength = 100
        Me.txtFName.Size = New System.Drawing.Size(208, 20)
        Me.txtFName.TabIndex = 26
        '
        'txtOCR
        '
        Me.txtOCR.EditValue = ""
        Me.txtOCR.EnterMoveNextControl = True
        Me.txtOCR.Location = New System.Drawing.Point(7, 41)
        Me.txtOCR.Name = "txtOCR"
        Me.txtOCR.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOCR.Properties.Appearance.Options.UseFont = True
        Me.txtOCR.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOCR.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtOCR.Properties.MaxLength = 25
        Me.txtOCR.Size = New System.Drawing.Size(444, 20)
        Me.txtOCR.TabIndex = 0
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(301, 133)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(75, 25)
        Me.btnActivate.TabIndex = 2
        Me.btnActivate.Text = "&Activate"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(381, 133)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'frmOCRRegister
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(467, 160)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpOCR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOCRRegister"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melranex OCR Registration"
        CType(Me.grpOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOCR.ResumeLayout(False)
        Me.grpOCR.PerformLayout()
        CType(Me.txtLname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpOCR As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtOCR As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLname As System.Windows.Forms.Label
    Friend WithEvents txtLname As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblFName As System.Windows.Forms.Label
    Friend WithEvents txtFName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnActivate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
