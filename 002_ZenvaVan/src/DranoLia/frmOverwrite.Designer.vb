Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOverwrite
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents lblDet1 As System.Windows.Forms.Label
    Friend WithEvents lblDet2 As System.Windows.Forms.Label
    Friend WithEvents lblDet3 As System.Windows.Forms.Label
    Friend WithEvents pbxCopy As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbxImgSource As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbxImageDest As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblDet4 As System.Windows.Forms.Label
    Friend WithEvents pnlFile As DevExpress.XtraEditors.PanelControl
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdYes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdYesAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtVersionNote As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents rbtnVersion As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlFolder As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOverwrite))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlFile = New DevExpress.XtraEditors.PanelControl
        Me.lblInfo2 = New System.Windows.Forms.Label
        Me.lblDet4 = New System.Windows.Forms.Label
        Me.pbxImageDest = New DevExpress.XtraEditors.PictureEdit
        Me.pbxImgSource = New DevExpress.XtraEditors.PictureEdit
        Me.lblDet3 = New System.Windows.Forms.Label
        Me.lblDet2 = New System.Windows.Forms.Label
        Me.lblDet1 = New System.Windows.Forms.Label
        Me.lblInfo1 = New System.Windows.Forms.Label
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.txtVersionNote = New DevExpress.XtraEditors.TextEdit
        Me.lblVersion = New System.Windows.Forms.Label
        Me.rbtnVersion = New DevExpress.XtraEditors.RadioGroup
        Me.pbxCopy = New DevExpress.XtraEditors.PictureEdit
        Me.cmdYes = New DevExpress.XtraEditors.SimpleButton
        Me.cmdYesAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdNo = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.pnlFolder = New DevExpress.XtraEditors.PanelControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.imlImage = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.pnlFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFile.SuspendLayout()
        CType(Me.pbxImageDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxImgSource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxCopy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(120, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(360, 32)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "This matter already contains a file name fasdfsdf asdfasdfas asdfasdfsad sdfasdfas" & _
            " asdfasdfasd asdfasdfasd sadfasdfasdf sadfasdfasd asdfasdfasd aaa"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.pnlFile.Location = New System.Drawing.Point(7, 40)
        Me.pnlFile.Name = "pnlFile"
        Me.pnlFile.Size = New System.Drawing.Size(472, 224)
        Me.pnlFile.TabIndex = 3
        Me.pnlFile.Text = "PanelControl1"
        '
        'lblInfo2
        '
        Me.lblInfo2.AutoSize = True
        Me.lblInfo2.Location = New System.Drawing.Point(51, 80)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(74, 16)
        Me.lblInfo2.TabIndex = 10
        Me.lblInfo2.Text = "with this one?"
        '
        'lblDet4
        '
        Me.lblDet4.AutoSize = True
        Me.lblDet4.Location = New System.Drawing.Point(131, 124)
        Me.lblDet4.Name = "lblDet4"
        Me.lblDet4.Size = New System.Drawing.Size(37, 16)
        Me.lblDet4.TabIndex = 16
        Me.lblDet4.Text = "Label1"
        '
        'pbxImageDest
        '
        Me.pbxImageDest.Location = New System.Drawing.Point(88, 104)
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
        Me.pbxImgSource.Location = New System.Drawing.Point(88, 40)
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
        Me.lblDet3.AutoSize = True
        Me.lblDet3.Location = New System.Drawing.Point(131, 105)
        Me.lblDet3.Name = "lblDet3"
        Me.lblDet3.Size = New System.Drawing.Size(39, 16)
        Me.lblDet3.TabIndex = 13
        Me.lblDet3.Text = "lblDet3"
        '
        'lblDet2
        '
        Me.lblDet2.AutoSize = True
        Me.lblDet2.Location = New System.Drawing.Point(128, 64)
        Me.lblDet2.Name = "lblDet2"
        Me.lblDet2.Size = New System.Drawing.Size(39, 16)
        Me.lblDet2.TabIndex = 12
        Me.lblDet2.Text = "lblDet2"
        '
        'lblDet1
        '
        Me.lblDet1.AutoSize = True
        Me.lblDet1.Location = New System.Drawing.Point(128, 40)
        Me.lblDet1.Name = "lblDet1"
        Me.lblDet1.Size = New System.Drawing.Size(39, 16)
        Me.lblDet1.TabIndex = 11
        Me.lblDet1.Text = "lblDet1"
        '
        'lblInfo1
        '
        Me.lblInfo1.AutoSize = True
        Me.lblInfo1.Location = New System.Drawing.Point(51, 16)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(210, 16)
        Me.lblInfo1.TabIndex = 9
        Me.lblInfo1.Text = "Would you like to replace the existing file"
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.txtVersionNote)
        Me.PanelControl1.Controls.Add(Me.lblVersion)
        Me.PanelControl1.Controls.Add(Me.rbtnVersion)
        Me.PanelControl1.Location = New System.Drawing.Point(80, 186)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(384, 80)
        Me.PanelControl1.TabIndex = 19
        Me.PanelControl1.Text = "PanelControl1"
        '
        'txtVersionNote
        '
        Me.txtVersionNote.EditValue = ""
        Me.txtVersionNote.Location = New System.Drawing.Point(88, 48)
        Me.txtVersionNote.Name = "txtVersionNote"
        Me.txtVersionNote.Properties.MaxLength = 200
        Me.txtVersionNote.Size = New System.Drawing.Size(288, 20)
        Me.txtVersionNote.TabIndex = 12
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(8, 48)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(77, 16)
        Me.lblVersion.TabIndex = 11
        Me.lblVersion.Text = "Version Notes:"
        '
        'rbtnVersion
        '
        Me.rbtnVersion.Location = New System.Drawing.Point(8, 8)
        Me.rbtnVersion.Name = "rbtnVersion"
        Me.rbtnVersion.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnVersion.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnVersion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnVersion.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Create new version"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Overwrite existing version")})
        Me.rbtnVersion.Size = New System.Drawing.Size(368, 32)
        Me.rbtnVersion.TabIndex = 0
        '
        'pbxCopy
        '
        Me.pbxCopy.Location = New System.Drawing.Point(70, 8)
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
        Me.cmdYes.Location = New System.Drawing.Point(96, 272)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(75, 25)
        Me.cmdYes.TabIndex = 5
        Me.cmdYes.Text = "&Yes"
        '
        'cmdYesAll
        '
        Me.cmdYesAll.Location = New System.Drawing.Point(176, 272)
        Me.cmdYesAll.Name = "cmdYesAll"
        Me.cmdYesAll.Size = New System.Drawing.Size(75, 25)
        Me.cmdYesAll.TabIndex = 6
        Me.cmdYesAll.Text = "Yes to &All"
        '
        'cmdNo
        '
        Me.cmdNo.Location = New System.Drawing.Point(256, 272)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(75, 25)
        Me.cmdNo.TabIndex = 7
        Me.cmdNo.Text = "&No"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(336, 272)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        '
        'pnlFolder
        '
        Me.pnlFolder.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlFolder.Appearance.Options.UseBackColor = True
        Me.pnlFolder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlFolder.Controls.Add(Me.Label1)
        Me.pnlFolder.Location = New System.Drawing.Point(80, 40)
        Me.pnlFolder.Name = "pnlFolder"
        Me.pnlFolder.Size = New System.Drawing.Size(392, 64)
        Me.pnlFolder.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(376, 48)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "If the files in the existing folder have the same name as files in the folder you" & _
            " are moving or copying, they will be replaced. Do you still want to move or copy" & _
            " the folder?"
        '
        'imlImage
        '
        Me.imlImage.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlImage.ImageSize = New System.Drawing.Size(28, 28)
        Me.imlImage.ImageStream = CType(resources.GetObject("imlImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImage.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmOverwrite
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(488, 303)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdYesAll)
        Me.Controls.Add(Me.cmdYes)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.pbxCopy)
        Me.Controls.Add(Me.pnlFolder)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.pnlFile)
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
        CType(Me.pbxImageDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxImgSource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxCopy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFolder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imlImage As System.Windows.Forms.ImageList
End Class
End Namespace
