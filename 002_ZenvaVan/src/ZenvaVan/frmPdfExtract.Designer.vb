Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfExtract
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfExtract))
        Me.btnsave = New DevExpress.XtraEditors.ButtonEdit
        Me.lblsave = New DevExpress.XtraEditors.LabelControl
        Me.sfdSplit = New System.Windows.Forms.SaveFileDialog
        Me.lblpgcmnt = New DevExpress.XtraEditors.LabelControl
        Me.rgppgrng = New DevExpress.XtraEditors.RadioGroup
        Me.txtpgrng = New DevExpress.XtraEditors.TextEdit
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.rdgSplt = New DevExpress.XtraEditors.RadioGroup
        Me.pnlExtrPgs = New DevExpress.XtraEditors.PanelControl
        Me.pnlSpltFl = New DevExpress.XtraEditors.PanelControl
        Me.spnSplit = New DevExpress.XtraEditors.SpinEdit
        Me.lblspltEx = New DevExpress.XtraEditors.LabelControl
        Me.lblsplit = New DevExpress.XtraEditors.LabelControl
        Me.lblFlNm = New DevExpress.XtraEditors.LabelControl
        Me.txtFileName = New DevExpress.XtraEditors.TextEdit
        CType(Me.btnsave.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgppgrng.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtpgrng.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgSplt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlExtrPgs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExtrPgs.SuspendLayout()
        CType(Me.pnlSpltFl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSpltFl.SuspendLayout()
        CType(Me.spnSplit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(96, 187)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnsave.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.btnsave.Size = New System.Drawing.Size(198, 20)
        Me.btnsave.TabIndex = 6
        '
        'lblsave
        '
        Me.lblsave.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblsave.Appearance.Options.UseBackColor = True
        Me.lblsave.Location = New System.Drawing.Point(13, 187)
        Me.lblsave.Name = "lblsave"
        Me.lblsave.Size = New System.Drawing.Size(41, 13)
        Me.lblsave.TabIndex = 5
        Me.lblsave.Text = "Save to:"
        '
        'sfdSplit
        '
        Me.sfdSplit.Filter = "PDF Files (*.pdf)|*.pdf"
        '
        'lblpgcmnt
        '
        Me.lblpgcmnt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblpgcmnt.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpgcmnt.Appearance.Options.UseBackColor = True
        Me.lblpgcmnt.Appearance.Options.UseFont = True
        Me.lblpgcmnt.Location = New System.Drawing.Point(185, 33)
        Me.lblpgcmnt.Name = "lblpgcmnt"
        Me.lblpgcmnt.Size = New System.Drawing.Size(63, 13)
        Me.lblpgcmnt.TabIndex = 1
        Me.lblpgcmnt.Text = "Ex.: 1-19,23"
        '
        'rgppgrng
        '
        Me.rgppgrng.EditValue = True
        Me.rgppgrng.Location = New System.Drawing.Point(5, 2)
        Me.rgppgrng.Name = "rgppgrng"
        Me.rgppgrng.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgppgrng.Properties.Appearance.Options.UseBackColor = True
        Me.rgppgrng.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgppgrng.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Current Page Only"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Page Range: ")})
        Me.rgppgrng.Size = New System.Drawing.Size(114, 50)
        Me.rgppgrng.TabIndex = 0
        '
        'txtpgrng
        '
        Me.txtpgrng.Enabled = False
        Me.txtpgrng.Location = New System.Drawing.Point(95, 29)
        Me.txtpgrng.Name = "txtpgrng"
        Me.txtpgrng.Properties.MaxLength = 50
        Me.txtpgrng.Size = New System.Drawing.Size(85, 20)
        Me.txtpgrng.TabIndex = 0
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(234, 215)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(60, 21)
        Me.btncancel.TabIndex = 8
        Me.btncancel.Text = "&Cancel"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(164, 215)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(60, 21)
        Me.btnOk.TabIndex = 7
        Me.btnOk.Text = "&OK"
        '
        'rdgSplt
        '
        Me.rdgSplt.EditValue = True
        Me.rdgSplt.Location = New System.Drawing.Point(-1, -35)
        Me.rdgSplt.Name = "rdgSplt"
        Me.rdgSplt.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgSplt.Properties.Appearance.Options.UseBackColor = True
        Me.rdgSplt.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgSplt.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Extract Pages"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Split File")})
        Me.rdgSplt.Size = New System.Drawing.Size(141, 186)
        Me.rdgSplt.TabIndex = 0
        '
        'pnlExtrPgs
        '
        Me.pnlExtrPgs.Controls.Add(Me.lblpgcmnt)
        Me.pnlExtrPgs.Controls.Add(Me.txtpgrng)
        Me.pnlExtrPgs.Controls.Add(Me.rgppgrng)
        Me.pnlExtrPgs.Location = New System.Drawing.Point(14, 29)
        Me.pnlExtrPgs.Name = "pnlExtrPgs"
        Me.pnlExtrPgs.Size = New System.Drawing.Size(280, 56)
        Me.pnlExtrPgs.TabIndex = 1
        '
        'pnlSpltFl
        '
        Me.pnlSpltFl.Controls.Add(Me.spnSplit)
        Me.pnlSpltFl.Controls.Add(Me.lblspltEx)
        Me.pnlSpltFl.Controls.Add(Me.lblsplit)
        Me.pnlSpltFl.Location = New System.Drawing.Point(14, 116)
        Me.pnlSpltFl.Name = "pnlSpltFl"
        Me.pnlSpltFl.Size = New System.Drawing.Size(280, 35)
        Me.pnlSpltFl.TabIndex = 2
        '
        'spnSplit
        '
        Me.spnSplit.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnSplit.Enabled = False
        Me.spnSplit.Location = New System.Drawing.Point(55, 8)
        Me.spnSplit.Name = "spnSplit"
        Me.spnSplit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnSplit.Properties.IsFloatValue = False
        Me.spnSplit.Properties.Mask.EditMask = "N00"
        Me.spnSplit.Size = New System.Drawing.Size(85, 20)
        Me.spnSplit.TabIndex = 1
        '
        'lblspltEx
        '
        Me.lblspltEx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblspltEx.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblspltEx.Appearance.Options.UseBackColor = True
        Me.lblspltEx.Appearance.Options.UseFont = True
        Me.lblspltEx.Location = New System.Drawing.Point(147, 11)
        Me.lblspltEx.Name = "lblspltEx"
        Me.lblspltEx.Size = New System.Drawing.Size(79, 13)
        Me.lblspltEx.TabIndex = 2
        Me.lblspltEx.Text = "Specify Page No"
        '
        'lblsplit
        '
        Me.lblsplit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblsplit.Appearance.Options.UseBackColor = True
        Me.lblsplit.Location = New System.Drawing.Point(5, 11)
        Me.lblsplit.Name = "lblsplit"
        Me.lblsplit.Size = New System.Drawing.Size(37, 13)
        Me.lblsplit.TabIndex = 0
        Me.lblsplit.Text = "Split at:"
        '
        'lblFlNm
        '
        Me.lblFlNm.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblFlNm.Appearance.Options.UseBackColor = True
        Me.lblFlNm.Location = New System.Drawing.Point(13, 163)
        Me.lblFlNm.Name = "lblFlNm"
        Me.lblFlNm.Size = New System.Drawing.Size(74, 13)
        Me.lblFlNm.TabIndex = 3
        Me.lblFlNm.Text = "New File Name:"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(96, 160)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Properties.MaxLength = 50
        Me.txtFileName.Size = New System.Drawing.Size(196, 20)
        Me.txtFileName.TabIndex = 4
        '
        'frmPdfExtract
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(304, 241)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.lblFlNm)
        Me.Controls.Add(Me.pnlSpltFl)
        Me.Controls.Add(Me.pnlExtrPgs)
        Me.Controls.Add(Me.rdgSplt)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblsave)
        Me.Controls.Add(Me.btnsave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfExtract"
        Me.Padding = New System.Windows.Forms.Padding(5, 5, 5, 35)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Split or Extract Pages"
        CType(Me.btnsave.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgppgrng.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtpgrng.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgSplt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlExtrPgs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExtrPgs.ResumeLayout(False)
        Me.pnlExtrPgs.PerformLayout()
        CType(Me.pnlSpltFl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSpltFl.ResumeLayout(False)
        Me.pnlSpltFl.PerformLayout()
        CType(Me.spnSplit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnsave As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblsave As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sfdSplit As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblpgcmnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rgppgrng As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtpgrng As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rdgSplt As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlExtrPgs As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlSpltFl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblspltEx As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblsplit As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFlNm As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents spnSplit As DevExpress.XtraEditors.SpinEdit
End Class
End Namespace
