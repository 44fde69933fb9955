Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfMerge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfMerge))
        Me.OFD1 = New System.Windows.Forms.OpenFileDialog
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.txtPgRng = New DevExpress.XtraEditors.TextEdit
        Me.lblpgcmnt = New System.Windows.Forms.Label
        Me.radgrpPos = New DevExpress.XtraEditors.RadioGroup
        Me.btnfilename = New DevExpress.XtraEditors.ButtonEdit
        Me.lblfilename = New System.Windows.Forms.Label
        Me.lblTlPgs = New System.Windows.Forms.Label
        Me.grpMain = New DevExpress.XtraEditors.GroupControl
        Me.grpPgRng = New DevExpress.XtraEditors.GroupControl
        Me.RdgPgRng = New DevExpress.XtraEditors.RadioGroup
        Me.grpPos = New DevExpress.XtraEditors.GroupControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        CType(Me.txtPgRng.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radgrpPos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnfilename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMain.SuspendLayout()
        CType(Me.grpPgRng, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPgRng.SuspendLayout()
        CType(Me.RdgPgRng.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPos.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OFD1
        '
        Me.OFD1.FileName = "OpenFileDialog1"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(332, 220)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(261, 220)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(60, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "&OK"
        '
        'txtPgRng
        '
        Me.txtPgRng.Enabled = False
        Me.txtPgRng.Location = New System.Drawing.Point(33, 80)
        Me.txtPgRng.Name = "txtPgRng"
        Me.txtPgRng.Properties.MaxLength = 50
        Me.txtPgRng.Size = New System.Drawing.Size(88, 20)
        Me.txtPgRng.TabIndex = 2
        '
        'lblpgcmnt
        '
        Me.lblpgcmnt.AutoSize = True
        Me.lblpgcmnt.BackColor = System.Drawing.Color.Transparent
        Me.lblpgcmnt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpgcmnt.Location = New System.Drawing.Point(12, 105)
        Me.lblpgcmnt.Name = "lblpgcmnt"
        Me.lblpgcmnt.Size = New System.Drawing.Size(127, 13)
        Me.lblpgcmnt.TabIndex = 3
        Me.lblpgcmnt.Text = "For Example: 1-19,23,29"
        '
        'radgrpPos
        '
        Me.radgrpPos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.radgrpPos.Location = New System.Drawing.Point(2, 20)
        Me.radgrpPos.Name = "radgrpPos"
        Me.radgrpPos.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.radgrpPos.Properties.Appearance.Options.UseBackColor = True
        Me.radgrpPos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.radgrpPos.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages after current page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages after first page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Insert pages after last page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages before current page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages before first page"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Insert pages before last page")})
        Me.radgrpPos.Size = New System.Drawing.Size(223, 160)
        Me.radgrpPos.TabIndex = 0
        '
        'btnfilename
        '
        Me.btnfilename.Location = New System.Drawing.Point(70, 9)
        Me.btnfilename.Name = "btnfilename"
        Me.btnfilename.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.btnfilename.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.btnfilename.Size = New System.Drawing.Size(307, 20)
        Me.btnfilename.TabIndex = 1
        '
        'lblfilename
        '
        Me.lblfilename.AutoSize = True
        Me.lblfilename.BackColor = System.Drawing.Color.Transparent
        Me.lblfilename.Location = New System.Drawing.Point(9, 12)
        Me.lblfilename.Name = "lblfilename"
        Me.lblfilename.Size = New System.Drawing.Size(60, 13)
        Me.lblfilename.TabIndex = 0
        Me.lblfilename.Text = "File Name: "
        '
        'lblTlPgs
        '
        Me.lblTlPgs.AutoSize = True
        Me.lblTlPgs.ForeColor = System.Drawing.Color.Blue
        Me.lblTlPgs.Location = New System.Drawing.Point(287, 34)
        Me.lblTlPgs.Name = "lblTlPgs"
        Me.lblTlPgs.Size = New System.Drawing.Size(67, 13)
        Me.lblTlPgs.TabIndex = 2
        Me.lblTlPgs.Text = "Total pages:"
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.grpPgRng)
        Me.grpMain.Controls.Add(Me.grpPos)
        Me.grpMain.Controls.Add(Me.btnCancel)
        Me.grpMain.Controls.Add(Me.btnOk)
        Me.grpMain.Controls.Add(Me.GroupControl1)
        Me.grpMain.Location = New System.Drawing.Point(3, 1)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.ShowCaption = False
        Me.grpMain.Size = New System.Drawing.Size(400, 249)
        Me.grpMain.TabIndex = 0
        Me.grpMain.Text = "Select File:"
        '
        'grpPgRng
        '
        Me.grpPgRng.Controls.Add(Me.RdgPgRng)
        Me.grpPgRng.Controls.Add(Me.txtPgRng)
        Me.grpPgRng.Controls.Add(Me.lblpgcmnt)
        Me.grpPgRng.Location = New System.Drawing.Point(239, 62)
        Me.grpPgRng.Name = "grpPgRng"
        Me.grpPgRng.Size = New System.Drawing.Size(155, 127)
        Me.grpPgRng.TabIndex = 2
        Me.grpPgRng.Text = "Page Range"
        '
        'RdgPgRng
        '
        Me.RdgPgRng.Location = New System.Drawing.Point(15, 23)
        Me.RdgPgRng.Name = "RdgPgRng"
        Me.RdgPgRng.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RdgPgRng.Properties.Appearance.Options.UseBackColor = True
        Me.RdgPgRng.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RdgPgRng.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All Pages"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Page Range")})
        Me.RdgPgRng.Size = New System.Drawing.Size(106, 57)
        Me.RdgPgRng.TabIndex = 4
        '
        'grpPos
        '
        Me.grpPos.Controls.Add(Me.radgrpPos)
        Me.grpPos.Location = New System.Drawing.Point(6, 62)
        Me.grpPos.Name = "grpPos"
        Me.grpPos.Size = New System.Drawing.Size(227, 182)
        Me.grpPos.TabIndex = 1
        Me.grpPos.Text = "Insert Position"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lblTlPgs)
        Me.GroupControl1.Controls.Add(Me.btnfilename)
        Me.GroupControl1.Controls.Add(Me.lblfilename)
        Me.GroupControl1.Location = New System.Drawing.Point(6, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(388, 54)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        '
        'frmPdfMerge
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(408, 253)
        Me.Controls.Add(Me.grpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfMerge"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Append or Merge Files..."
        CType(Me.txtPgRng.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radgrpPos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnfilename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMain.ResumeLayout(False)
        CType(Me.grpPgRng, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPgRng.ResumeLayout(False)
        Me.grpPgRng.PerformLayout()
        CType(Me.RdgPgRng.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPos.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OFD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnfilename As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblfilename As System.Windows.Forms.Label
    Friend WithEvents radgrpPos As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblpgcmnt As System.Windows.Forms.Label
    Friend WithEvents txtPgRng As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTlPgs As System.Windows.Forms.Label
    Friend WithEvents grpMain As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpPgRng As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpPos As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RdgPgRng As DevExpress.XtraEditors.RadioGroup
End Class
End Namespace
