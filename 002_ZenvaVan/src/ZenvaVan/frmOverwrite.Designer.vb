Namespace ZenvaVan
Partial Class frmOverwrite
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

    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInfo1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInfo2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDet1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDet2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDet3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbxCopy As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbxImgSource As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbxImageDest As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblDet4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlFile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdYes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdYesAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pn As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtVersionNote As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblVersion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rbtnVersion As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlFolder As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents imlImage As System.Windows.Forms.ImageList
    Friend WithEvents pnlButtons As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOverwrite))
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl
        Me.pnlFile = New DevExpress.XtraEditors.PanelControl
        Me.lblInfo2 = New DevExpress.XtraEditors.LabelControl
        Me.lblDet4 = New DevExpress.XtraEditors.LabelControl
        Me.pbxImageDest = New DevExpress.XtraEditors.PictureEdit
        Me.pbxImgSource = New DevExpress.XtraEditors.PictureEdit
        Me.lblDet3 = New DevExpress.XtraEditors.LabelControl
        Me.lblDet2 = New DevExpress.XtraEditors.LabelControl
        Me.lblDet1 = New DevExpress.XtraEditors.LabelControl
        Me.lblInfo1 = New DevExpress.XtraEditors.LabelControl
        Me.pn = New DevExpress.XtraEditors.PanelControl
        Me.txtVersionNote = New DevExpress.XtraEditors.TextEdit
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl
        Me.rbtnVersion = New DevExpress.XtraEditors.RadioGroup
        Me.pbxCopy = New DevExpress.XtraEditors.PictureEdit
        Me.cmdYes = New DevExpress.XtraEditors.SimpleButton
        Me.cmdYesAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdNo = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.pnlFolder = New DevExpress.XtraEditors.PanelControl
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.imlImage = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlButtons = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl
        CType(Me.pnlFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFile.SuspendLayout()
        CType(Me.pbxImageDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxImgSource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pn.SuspendLayout()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxCopy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFolder.SuspendLayout()
        CType(Me.pnlButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblTitle.Location = New System.Drawing.Point(82, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(406, 28)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "This matter already contains a file name 'sample.txt'"
        '
        'pnlFile
        '
        Me.pnlFile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlFile.Appearance.Options.UseBackColor = True
        Me.pnlFile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlFile.Controls.Add(Me.lblInfo2)
        Me.pnlFile.Controls.Add(Me.lblDet4)
        Me.pnlFile.Controls.Add(Me.pbxImageDest)
        Me.pnlFile.Controls.Add(Me.pbxImgSource)
        Me.pnlFile.Controls.Add(Me.lblDet3)
        Me.pnlFile.Controls.Add(Me.lblDet2)
        Me.pnlFile.Controls.Add(Me.lblDet1)
        Me.pnlFile.Controls.Add(Me.lblInfo1)
        Me.pnlFile.Location = New System.Drawing.Point(2, 0)
        Me.pnlFile.Name = "pnlFile"
        Me.pnlFile.Size = New System.Drawing.Size(492, 148)
        Me.pnlFile.TabIndex = 3
        '
        'lblInfo2
        '
        Me.lblInfo2.Location = New System.Drawing.Point(28, 87)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(66, 13)
        Me.lblInfo2.TabIndex = 10
        Me.lblInfo2.Text = "with this one?"
        '
        'lblDet4
        '
        Me.lblDet4.Location = New System.Drawing.Point(91, 131)
        Me.lblDet4.Name = "lblDet4"
        Me.lblDet4.Size = New System.Drawing.Size(31, 13)
        Me.lblDet4.TabIndex = 16
        Me.lblDet4.Text = "Label1"
        '
        'pbxImageDest
        '
        Me.pbxImageDest.Location = New System.Drawing.Point(50, 111)
        Me.pbxImageDest.Name = "pbxImageDest"
        Me.pbxImageDest.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbxImageDest.Properties.Appearance.Options.UseBackColor = True
        Me.pbxImageDest.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxImageDest.Properties.ShowMenu = False
        Me.pbxImageDest.Size = New System.Drawing.Size(32, 32)
        Me.pbxImageDest.TabIndex = 15
        '
        'pbxImgSource
        '
        Me.pbxImgSource.Location = New System.Drawing.Point(50, 47)
        Me.pbxImgSource.Name = "pbxImgSource"
        Me.pbxImgSource.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbxImgSource.Properties.Appearance.Options.UseBackColor = True
        Me.pbxImgSource.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxImgSource.Properties.ShowMenu = False
        Me.pbxImgSource.Size = New System.Drawing.Size(32, 32)
        Me.pbxImgSource.TabIndex = 14
        '
        'lblDet3
        '
        Me.lblDet3.Location = New System.Drawing.Point(91, 112)
        Me.lblDet3.Name = "lblDet3"
        Me.lblDet3.Size = New System.Drawing.Size(33, 13)
        Me.lblDet3.TabIndex = 13
        Me.lblDet3.Text = "lblDet3"
        '
        'lblDet2
        '
        Me.lblDet2.Location = New System.Drawing.Point(91, 71)
        Me.lblDet2.Name = "lblDet2"
        Me.lblDet2.Size = New System.Drawing.Size(33, 13)
        Me.lblDet2.TabIndex = 12
        Me.lblDet2.Text = "lblDet2"
        '
        'lblDet1
        '
        Me.lblDet1.Location = New System.Drawing.Point(91, 51)
        Me.lblDet1.Name = "lblDet1"
        Me.lblDet1.Size = New System.Drawing.Size(33, 13)
        Me.lblDet1.TabIndex = 11
        Me.lblDet1.Text = "lblDet1"
        '
        'lblInfo1
        '
        Me.lblInfo1.Location = New System.Drawing.Point(28, 16)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(196, 13)
        Me.lblInfo1.TabIndex = 9
        Me.lblInfo1.Text = "Would you like to replace the existing file"
        '
        'pn
        '
        Me.pn.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pn.Appearance.Options.UseBackColor = True
        Me.pn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pn.Controls.Add(Me.txtVersionNote)
        Me.pn.Controls.Add(Me.lblVersion)
        Me.pn.Controls.Add(Me.rbtnVersion)
        Me.pn.Dock = System.Windows.Forms.DockStyle.Top
        Me.pn.Location = New System.Drawing.Point(0, 192)
        Me.pn.Name = "pn"
        Me.pn.Size = New System.Drawing.Size(473, 68)
        Me.pn.TabIndex = 19
        '
        'txtVersionNote
        '
        Me.txtVersionNote.EditValue = ""
        Me.txtVersionNote.Location = New System.Drawing.Point(132, 36)
        Me.txtVersionNote.Name = "txtVersionNote"
        Me.txtVersionNote.Properties.MaxLength = 200
        Me.txtVersionNote.Size = New System.Drawing.Size(288, 20)
        Me.txtVersionNote.TabIndex = 12
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(52, 38)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(70, 13)
        Me.lblVersion.TabIndex = 11
        Me.lblVersion.Text = "Version Notes:"
        '
        'rbtnVersion
        '
        Me.rbtnVersion.Location = New System.Drawing.Point(52, 6)
        Me.rbtnVersion.Name = "rbtnVersion"
        Me.rbtnVersion.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnVersion.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnVersion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnVersion.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Create new version"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Overwrite existing version")})
        Me.rbtnVersion.Size = New System.Drawing.Size(368, 25)
        Me.rbtnVersion.TabIndex = 0
        '
        'pbxCopy
        '
        Me.pbxCopy.Location = New System.Drawing.Point(35, 10)
        Me.pbxCopy.Name = "pbxCopy"
        Me.pbxCopy.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbxCopy.Properties.Appearance.Options.UseBackColor = True
        Me.pbxCopy.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxCopy.Properties.ShowMenu = False
        Me.pbxCopy.Size = New System.Drawing.Size(28, 28)
        Me.pbxCopy.TabIndex = 4
        '
        'cmdYes
        '
        Me.cmdYes.Location = New System.Drawing.Point(79, 7)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(73, 21)
        Me.cmdYes.TabIndex = 5
        Me.cmdYes.Text = "&Yes"
        '
        'cmdYesAll
        '
        Me.cmdYesAll.Location = New System.Drawing.Point(159, 7)
        Me.cmdYesAll.Name = "cmdYesAll"
        Me.cmdYesAll.Size = New System.Drawing.Size(73, 21)
        Me.cmdYesAll.TabIndex = 6
        Me.cmdYesAll.Text = "Yes to &All"
        '
        'cmdNo
        '
        Me.cmdNo.Location = New System.Drawing.Point(239, 7)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(73, 21)
        Me.cmdNo.TabIndex = 7
        Me.cmdNo.Text = "&No"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(319, 7)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        '
        'pnlFolder
        '
        Me.pnlFolder.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlFolder.Appearance.Options.UseBackColor = True
        Me.pnlFolder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlFolder.Controls.Add(Me.Label1)
        Me.pnlFolder.Location = New System.Drawing.Point(55, 15)
        Me.pnlFolder.Name = "pnlFolder"
        Me.pnlFolder.Size = New System.Drawing.Size(408, 73)
        Me.pnlFolder.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Appearance.Options.UseTextOptions = True
        Me.Label1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.Label1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(397, 39)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "If the files in the existing folder have the same name as files in the folder you" & _
                         " are moving or copying, they will be replaced. Do you still want to move or cop" & _
                         "y the folder?"
        '
        'imlImage
        '
        Me.imlImage.ImageStream = CType(resources.GetObject("imlImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImage.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImage.Images.SetKeyName(0, "")
        Me.imlImage.Images.SetKeyName(1, "")
        Me.imlImage.Images.SetKeyName(2, "FolderClosed_7_2_05.png")
        '
        'pnlButtons
        '
        Me.pnlButtons.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlButtons.Controls.Add(Me.cmdCancel)
        Me.pnlButtons.Controls.Add(Me.cmdNo)
        Me.pnlButtons.Controls.Add(Me.cmdYesAll)
        Me.pnlButtons.Controls.Add(Me.cmdYes)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlButtons.Location = New System.Drawing.Point(0, 260)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(473, 37)
        Me.pnlButtons.TabIndex = 20
        '
        'PanelControl3
        '
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl3.Controls.Add(Me.lblTitle)
        Me.PanelControl3.Controls.Add(Me.pbxCopy)
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl3.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(473, 40)
        Me.PanelControl3.TabIndex = 21
        '
        'PanelControl4
        '
        Me.PanelControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl4.Controls.Add(Me.pnlFolder)
        Me.PanelControl4.Controls.Add(Me.pnlFile)
        Me.PanelControl4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl4.Location = New System.Drawing.Point(0, 40)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(473, 152)
        Me.PanelControl4.TabIndex = 22
        '
        'frmOverwrite
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(473, 297)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.pn)
        Me.Controls.Add(Me.PanelControl4)
        Me.Controls.Add(Me.PanelControl3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOverwrite"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.pnlFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFile.ResumeLayout(False)
        Me.pnlFile.PerformLayout()
        CType(Me.pbxImageDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxImgSource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pn.ResumeLayout(False)
        Me.pn.PerformLayout()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxCopy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFolder.ResumeLayout(False)
        CType(Me.pnlButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
