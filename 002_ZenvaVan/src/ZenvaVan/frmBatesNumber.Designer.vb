Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatesNumber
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
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.Label9 = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl
        Me.lblbates = New DevExpress.XtraEditors.LabelControl
        Me.Label5 = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.cmbHorizontal = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label11 = New DevExpress.XtraEditors.LabelControl
        Me.Label10 = New DevExpress.XtraEditors.LabelControl
        Me.cmbDtFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chkdate = New DevExpress.XtraEditors.CheckEdit
        Me.cmbVertical = New DevExpress.XtraEditors.ComboBoxEdit
        Me.spnStart = New DevExpress.XtraEditors.SpinEdit
        Me.spndigits = New DevExpress.XtraEditors.SpinEdit
        Me.txtSuffix = New DevExpress.XtraEditors.TextEdit
        Me.txtPrefix = New DevExpress.XtraEditors.TextEdit
        Me.Label34 = New DevExpress.XtraEditors.LabelControl
        Me.Label29 = New DevExpress.XtraEditors.LabelControl
        Me.Label8 = New DevExpress.XtraEditors.LabelControl
        Me.Label7 = New DevExpress.XtraEditors.LabelControl
        Me.Label6 = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.chkItalic = New DevExpress.XtraEditors.CheckButton
        Me.fontName = New DevExpress.XtraEditors.FontEdit
        Me.chkUnderline = New DevExpress.XtraEditors.CheckButton
        Me.chkBold = New DevExpress.XtraEditors.CheckButton
        Me.colorFont = New DevExpress.XtraEditors.ColorEdit
        Me.Label4 = New DevExpress.XtraEditors.LabelControl
        Me.spnfontsize = New DevExpress.XtraEditors.SpinEdit
        Me.Label3 = New DevExpress.XtraEditors.LabelControl
        Me.Label2 = New DevExpress.XtraEditors.LabelControl
        Me.btnok = New DevExpress.XtraEditors.SimpleButton
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.cmbHorizontal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDtFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkdate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVertical.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spndigits.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuffix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.fontName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colorFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnfontsize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.PanelControl1.Controls.Add(Me.Label9)
        Me.PanelControl1.Controls.Add(Me.PanelControl4)
        Me.PanelControl1.Controls.Add(Me.PanelControl3)
        Me.PanelControl1.Controls.Add(Me.PanelControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Padding = New System.Windows.Forms.Padding(4)
        Me.PanelControl1.Size = New System.Drawing.Size(328, 252)
        Me.PanelControl1.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(12, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Bates Number"
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.lblbates)
        Me.PanelControl4.Controls.Add(Me.Label5)
        Me.PanelControl4.Location = New System.Drawing.Point(5, 207)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(318, 40)
        Me.PanelControl4.TabIndex = 1
        '
        'lblbates
        '
        Me.lblbates.Location = New System.Drawing.Point(53, 12)
        Me.lblbates.Name = "lblbates"
        Me.lblbates.Size = New System.Drawing.Size(257, 18)
        Me.lblbates.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(5, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Preview:"
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.cmbHorizontal)
        Me.PanelControl3.Controls.Add(Me.Label11)
        Me.PanelControl3.Controls.Add(Me.Label10)
        Me.PanelControl3.Controls.Add(Me.cmbDtFormat)
        Me.PanelControl3.Controls.Add(Me.chkdate)
        Me.PanelControl3.Controls.Add(Me.cmbVertical)
        Me.PanelControl3.Controls.Add(Me.spnStart)
        Me.PanelControl3.Controls.Add(Me.spndigits)
        Me.PanelControl3.Controls.Add(Me.txtSuffix)
        Me.PanelControl3.Controls.Add(Me.txtPrefix)
        Me.PanelControl3.Controls.Add(Me.Label34)
        Me.PanelControl3.Controls.Add(Me.Label29)
        Me.PanelControl3.Controls.Add(Me.Label8)
        Me.PanelControl3.Controls.Add(Me.Label7)
        Me.PanelControl3.Controls.Add(Me.Label6)
        Me.PanelControl3.Location = New System.Drawing.Point(5, 5)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(318, 130)
        Me.PanelControl3.TabIndex = 1
        '
        'cmbHorizontal
        '
        Me.cmbHorizontal.EditValue = "Left"
        Me.cmbHorizontal.Location = New System.Drawing.Point(217, 104)
        Me.cmbHorizontal.Name = "cmbHorizontal"
        Me.cmbHorizontal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbHorizontal.Properties.Items.AddRange(New Object() {"Center", "Left", "Right"})
        Me.cmbHorizontal.Size = New System.Drawing.Size(92, 20)
        Me.cmbHorizontal.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(159, 107)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Horizontal:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Vertical:"
        '
        'cmbDtFormat
        '
        Me.cmbDtFormat.Enabled = False
        Me.cmbDtFormat.Location = New System.Drawing.Point(90, 60)
        Me.cmbDtFormat.Name = "cmbDtFormat"
        Me.cmbDtFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDtFormat.Properties.Items.AddRange(New Object() {"mm/dd/yyyy", "dd/mmm/yyyy", "mm/dd/yy", "dd/mm/yy"})
        Me.cmbDtFormat.Size = New System.Drawing.Size(92, 20)
        Me.cmbDtFormat.TabIndex = 9
        '
        'chkdate
        '
        Me.chkdate.Location = New System.Drawing.Point(7, 60)
        Me.chkdate.Name = "chkdate"
        Me.chkdate.Properties.Caption = "Stamp Date"
        Me.chkdate.Size = New System.Drawing.Size(82, 19)
        Me.chkdate.TabIndex = 8
        '
        'cmbVertical
        '
        Me.cmbVertical.EditValue = "Top"
        Me.cmbVertical.Location = New System.Drawing.Point(55, 104)
        Me.cmbVertical.Name = "cmbVertical"
        Me.cmbVertical.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbVertical.Properties.Items.AddRange(New Object() {"Top", "Bottom"})
        Me.cmbVertical.Size = New System.Drawing.Size(92, 20)
        Me.cmbVertical.TabIndex = 12
        '
        'spnStart
        '
        Me.spnStart.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnStart.Location = New System.Drawing.Point(162, 30)
        Me.spnStart.Name = "spnStart"
        Me.spnStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnStart.Size = New System.Drawing.Size(62, 20)
        Me.spnStart.TabIndex = 5
        '
        'spndigits
        '
        Me.spndigits.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spndigits.Location = New System.Drawing.Point(91, 30)
        Me.spndigits.Name = "spndigits"
        Me.spndigits.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spndigits.Properties.IsFloatValue = False
        Me.spndigits.Properties.Mask.EditMask = "N00"
        Me.spndigits.Properties.MaxValue = New Decimal(New Integer() {8, 0, 0, 0})
        Me.spndigits.Size = New System.Drawing.Size(62, 20)
        Me.spndigits.TabIndex = 3
        '
        'txtSuffix
        '
        Me.txtSuffix.Location = New System.Drawing.Point(233, 30)
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.Size = New System.Drawing.Size(76, 20)
        Me.txtSuffix.TabIndex = 7
        '
        'txtPrefix
        '
        Me.txtPrefix.Location = New System.Drawing.Point(5, 31)
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(76, 20)
        Me.txtPrefix.TabIndex = 1
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(7, 86)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 13)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "Placement:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(172, 13)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(39, 13)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Start#"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(90, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "No of digits"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(238, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Suffix/Date"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Prefix"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.Label1)
        Me.PanelControl2.Controls.Add(Me.chkItalic)
        Me.PanelControl2.Controls.Add(Me.fontName)
        Me.PanelControl2.Controls.Add(Me.chkUnderline)
        Me.PanelControl2.Controls.Add(Me.chkBold)
        Me.PanelControl2.Controls.Add(Me.colorFont)
        Me.PanelControl2.Controls.Add(Me.Label4)
        Me.PanelControl2.Controls.Add(Me.spnfontsize)
        Me.PanelControl2.Controls.Add(Me.Label3)
        Me.PanelControl2.Controls.Add(Me.Label2)
        Me.PanelControl2.Location = New System.Drawing.Point(5, 141)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(318, 62)
        Me.PanelControl2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(6, -3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Font"
        '
        'chkItalic
        '
        Me.chkItalic.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.chkItalic.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.chkItalic.Appearance.Options.UseFont = True
        Me.chkItalic.Appearance.Options.UseForeColor = True
        Me.chkItalic.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.chkItalic.Location = New System.Drawing.Point(233, 36)
        Me.chkItalic.Name = "chkItalic"
        Me.chkItalic.Size = New System.Drawing.Size(20, 20)
        Me.chkItalic.TabIndex = 0
        Me.chkItalic.Text = "I"
        '
        'fontName
        '
        Me.fontName.EditValue = "Arial"
        Me.fontName.Location = New System.Drawing.Point(41, 10)
        Me.fontName.Name = "fontName"
        Me.fontName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.fontName.Size = New System.Drawing.Size(114, 20)
        Me.fontName.TabIndex = 3
        '
        'chkUnderline
        '
        Me.chkUnderline.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.chkUnderline.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.chkUnderline.Appearance.Options.UseFont = True
        Me.chkUnderline.Appearance.Options.UseForeColor = True
        Me.chkUnderline.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.chkUnderline.Location = New System.Drawing.Point(184, 36)
        Me.chkUnderline.Name = "chkUnderline"
        Me.chkUnderline.Size = New System.Drawing.Size(20, 20)
        Me.chkUnderline.TabIndex = 9
        Me.chkUnderline.Text = "U"
        '
        'chkBold
        '
        Me.chkBold.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.chkBold.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.chkBold.Appearance.Options.UseFont = True
        Me.chkBold.Appearance.Options.UseForeColor = True
        Me.chkBold.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.chkBold.Location = New System.Drawing.Point(135, 36)
        Me.chkBold.Name = "chkBold"
        Me.chkBold.Size = New System.Drawing.Size(20, 20)
        Me.chkBold.TabIndex = 8
        Me.chkBold.Text = "B"
        '
        'colorFont
        '
        Me.colorFont.EditValue = System.Drawing.Color.Black
        Me.colorFont.Location = New System.Drawing.Point(226, 10)
        Me.colorFont.Name = "colorFont"
        Me.colorFont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.colorFont.Size = New System.Drawing.Size(83, 20)
        Me.colorFont.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(181, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Color:"
        '
        'spnfontsize
        '
        Me.spnfontsize.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.spnfontsize.Location = New System.Drawing.Point(41, 36)
        Me.spnfontsize.Name = "spnfontsize"
        Me.spnfontsize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnfontsize.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spnfontsize.Size = New System.Drawing.Size(60, 20)
        Me.spnfontsize.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Size:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Name:"
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(184, 262)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(60, 23)
        Me.btnok.TabIndex = 0
        Me.btnok.Text = "OK"
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(267, 262)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(60, 23)
        Me.btncancel.TabIndex = 1
        Me.btncancel.Text = "Cancel"
        '
        'frmBatesNumber
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(336, 292)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBatesNumber"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bates Numbering"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        Me.PanelControl4.PerformLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.cmbHorizontal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDtFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkdate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVertical.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spndigits.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuffix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.fontName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colorFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnfontsize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnfontsize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents colorFont As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents chkUnderline As DevExpress.XtraEditors.CheckButton
    Friend WithEvents chkBold As DevExpress.XtraEditors.CheckButton
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label34 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label29 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbVertical As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents spnStart As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spndigits As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtSuffix As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPrefix As DevExpress.XtraEditors.TextEdit
    Friend WithEvents fontName As DevExpress.XtraEditors.FontEdit
    Friend WithEvents chkItalic As DevExpress.XtraEditors.CheckButton
    Friend WithEvents chkdate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbDtFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbHorizontal As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblbates As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
