Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfPageSize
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
        Me.lblpgsize = New System.Windows.Forms.Label()
        Me.grpPagesize = New DevExpress.XtraEditors.RadioGroup()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spnht = New DevExpress.XtraEditors.SpinEdit()
        Me.spnwd = New DevExpress.XtraEditors.SpinEdit()
        Me.lblwd = New System.Windows.Forms.Label()
        Me.lblht = New System.Windows.Forms.Label()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbpapersize = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.grpSize = New DevExpress.XtraEditors.GroupControl()
        CType(Me.grpPagesize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnht.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbpapersize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSize.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblpgsize
        '
        Me.lblpgsize.AutoSize = True
        Me.lblpgsize.BackColor = System.Drawing.Color.Transparent
        Me.lblpgsize.Location = New System.Drawing.Point(21, 48)
        Me.lblpgsize.Name = "lblpgsize"
        Me.lblpgsize.Size = New System.Drawing.Size(89, 13)
        Me.lblpgsize.TabIndex = 1
        Me.lblpgsize.Text = "Select Page Size:"
        '
        'grpPagesize
        '
        Me.grpPagesize.Location = New System.Drawing.Point(5, 5)
        Me.grpPagesize.Name = "grpPagesize"
        Me.grpPagesize.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpPagesize.Properties.Appearance.Options.UseBackColor = True
        Me.grpPagesize.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpPagesize.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(True, Object), "Predefined"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(False, Object), "Custom")})
        Me.grpPagesize.Size = New System.Drawing.Size(87, 103)
        Me.grpPagesize.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(300, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 18)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = """"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(147, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = """"
        '
        'spnht
        '
        Me.spnht.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnht.Location = New System.Drawing.Point(68, 93)
        Me.spnht.Name = "spnht"
        Me.spnht.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnht.Properties.DisplayFormat.FormatString = "00.00"
        Me.spnht.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnht.Properties.EditFormat.FormatString = "00.00"
        Me.spnht.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnht.Properties.Mask.EditMask = "00.00"
        Me.spnht.Size = New System.Drawing.Size(80, 20)
        Me.spnht.TabIndex = 4
        '
        'spnwd
        '
        Me.spnwd.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnwd.Location = New System.Drawing.Point(220, 93)
        Me.spnwd.Name = "spnwd"
        Me.spnwd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnwd.Properties.DisplayFormat.FormatString = "00.00"
        Me.spnwd.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.spnwd.Properties.EditFormat.FormatString = "00.00"
        Me.spnwd.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.spnwd.Properties.Mask.EditMask = "00.00"
        Me.spnwd.Size = New System.Drawing.Size(80, 20)
        Me.spnwd.TabIndex = 7
        '
        'lblwd
        '
        Me.lblwd.AutoSize = True
        Me.lblwd.BackColor = System.Drawing.Color.Transparent
        Me.lblwd.Location = New System.Drawing.Point(177, 96)
        Me.lblwd.Name = "lblwd"
        Me.lblwd.Size = New System.Drawing.Size(39, 13)
        Me.lblwd.TabIndex = 6
        Me.lblwd.Text = "Width:"
        '
        'lblht
        '
        Me.lblht.AutoSize = True
        Me.lblht.BackColor = System.Drawing.Color.Transparent
        Me.lblht.Location = New System.Drawing.Point(22, 96)
        Me.lblht.Name = "lblht"
        Me.lblht.Size = New System.Drawing.Size(42, 13)
        Me.lblht.TabIndex = 3
        Me.lblht.Text = "Height:"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(197, 131)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(60, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "&OK"
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(263, 131)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(60, 23)
        Me.btncancel.TabIndex = 2
        Me.btncancel.Text = "&Cancel"
        '
        'cmbpapersize
        '
        Me.cmbpapersize.Location = New System.Drawing.Point(115, 45)
        Me.cmbpapersize.Name = "cmbpapersize"
        Me.cmbpapersize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbpapersize.Size = New System.Drawing.Size(196, 20)
        Me.cmbpapersize.TabIndex = 2
        '
        'grpSize
        '
        Me.grpSize.Controls.Add(Me.Label2)
        Me.grpSize.Controls.Add(Me.lblpgsize)
        Me.grpSize.Controls.Add(Me.cmbpapersize)
        Me.grpSize.Controls.Add(Me.spnht)
        Me.grpSize.Controls.Add(Me.lblht)
        Me.grpSize.Controls.Add(Me.Label1)
        Me.grpSize.Controls.Add(Me.lblwd)
        Me.grpSize.Controls.Add(Me.grpPagesize)
        Me.grpSize.Controls.Add(Me.spnwd)
        Me.grpSize.Location = New System.Drawing.Point(4, 4)
        Me.grpSize.Name = "grpSize"
        Me.grpSize.Size = New System.Drawing.Size(318, 121)
        Me.grpSize.TabIndex = 0
        Me.grpSize.Text = "Size"
        '
        'frmPdfPageSize
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(326, 156)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.grpSize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfPageSize"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select New Page Size..."
        CType(Me.grpPagesize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnht.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbpapersize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSize.ResumeLayout(False)
        Me.grpSize.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblpgsize As System.Windows.Forms.Label
    Friend WithEvents grpPagesize As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents spnht As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnwd As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblwd As System.Windows.Forms.Label
    Friend WithEvents lblht As System.Windows.Forms.Label
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbpapersize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpSize As DevExpress.XtraEditors.GroupControl
End Class
End Namespace
