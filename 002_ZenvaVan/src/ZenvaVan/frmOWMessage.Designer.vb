Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOWMessage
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

    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbxImageDest As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblProfilerights As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblObjName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents imlImage As System.Windows.Forms.ImageList
    Friend WithEvents lbldonotProfilerights As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rgprofilerights As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlrights As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnldonotrights As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rgdonotprofilerights As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    ''NOTE: The following procedure is required by the Windows Form Designer
    ''It can be modified using the Windows Form Designer.  
    ''Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOWMessage))
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.lblProfilerights = New DevExpress.XtraEditors.LabelControl
        Me.pbxImageDest = New DevExpress.XtraEditors.PictureEdit
        Me.lblObjName = New DevExpress.XtraEditors.LabelControl
        Me.imlImage = New System.Windows.Forms.ImageList(Me.components)
        Me.lbldonotProfilerights = New DevExpress.XtraEditors.LabelControl
        Me.rgprofilerights = New DevExpress.XtraEditors.RadioGroup
        Me.pnlrights = New DevExpress.XtraEditors.PanelControl
        Me.Label10 = New DevExpress.XtraEditors.LabelControl
        Me.Label9 = New DevExpress.XtraEditors.LabelControl
        Me.Label8 = New DevExpress.XtraEditors.LabelControl
        Me.Label7 = New DevExpress.XtraEditors.LabelControl
        Me.Label6 = New DevExpress.XtraEditors.LabelControl
        Me.Label5 = New DevExpress.XtraEditors.LabelControl
        Me.pnldonotrights = New DevExpress.XtraEditors.PanelControl
        Me.Label4 = New DevExpress.XtraEditors.LabelControl
        Me.Label3 = New DevExpress.XtraEditors.LabelControl
        Me.Label2 = New DevExpress.XtraEditors.LabelControl
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.rgdonotprofilerights = New DevExpress.XtraEditors.RadioGroup
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton
        CType(Me.pbxImageDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgprofilerights.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlrights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlrights.SuspendLayout()
        CType(Me.pnldonotrights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnldonotrights.SuspendLayout()
        CType(Me.rgdonotprofilerights.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(8, 8)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(356, 13)
        Me.lblMessage.TabIndex = 9
        Me.lblMessage.Text = "The destination folder does not allow profile assigned to the following file. "
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(242, 283)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        '
        'lblProfilerights
        '
        Me.lblProfilerights.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblProfilerights.Location = New System.Drawing.Point(6, 7)
        Me.lblProfilerights.Name = "lblProfilerights"
        Me.lblProfilerights.Size = New System.Drawing.Size(468, 39)
        Me.lblProfilerights.TabIndex = 15
        Me.lblProfilerights.Text = resources.GetString("lblProfilerights.Text")
        '
        'pbxImageDest
        '
        Me.pbxImageDest.Location = New System.Drawing.Point(8, 32)
        Me.pbxImageDest.Name = "pbxImageDest"
        Me.pbxImageDest.Properties.AllowFocused = False
        Me.pbxImageDest.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbxImageDest.Properties.Appearance.Options.UseBackColor = True
        Me.pbxImageDest.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxImageDest.Properties.ShowMenu = False
        Me.pbxImageDest.Size = New System.Drawing.Size(32, 32)
        Me.pbxImageDest.TabIndex = 16
        '
        'lblObjName
        '
        Me.lblObjName.Location = New System.Drawing.Point(48, 40)
        Me.lblObjName.Name = "lblObjName"
        Me.lblObjName.Size = New System.Drawing.Size(33, 13)
        Me.lblObjName.TabIndex = 17
        Me.lblObjName.Text = "lblDet2"
        '
        'imlImage
        '
        Me.imlImage.ImageStream = CType(resources.GetObject("imlImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImage.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImage.Images.SetKeyName(0, "")
        '
        'lbldonotProfilerights
        '
        Me.lbldonotProfilerights.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lbldonotProfilerights.Location = New System.Drawing.Point(5, 9)
        Me.lbldonotProfilerights.Name = "lbldonotProfilerights"
        Me.lbldonotProfilerights.Size = New System.Drawing.Size(471, 26)
        Me.lbldonotProfilerights.TabIndex = 20
        Me.lbldonotProfilerights.Text = "You do not have the rights to add this restricted profile in the allowed list on " & _
            "the destination folder. Would you like to copy/move this file without its profil" & _
            "e values?"
        '
        'rgprofilerights
        '
        Me.rgprofilerights.Location = New System.Drawing.Point(3, 52)
        Me.rgprofilerights.Name = "rgprofilerights"
        Me.rgprofilerights.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgprofilerights.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.rgprofilerights.Properties.Appearance.Options.UseBackColor = True
        Me.rgprofilerights.Properties.Appearance.Options.UseFont = True
        Me.rgprofilerights.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgprofilerights.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Yes", "Yes."), New DevExpress.XtraEditors.Controls.RadioGroupItem("Yes All", "Yes to All."), New DevExpress.XtraEditors.Controls.RadioGroupItem("No Profile", "No."), New DevExpress.XtraEditors.Controls.RadioGroupItem("No Profile All", "No to All."), New DevExpress.XtraEditors.Controls.RadioGroupItem("No", "Skip."), New DevExpress.XtraEditors.Controls.RadioGroupItem("No All", "Skip All.")})
        Me.rgprofilerights.Size = New System.Drawing.Size(469, 152)
        Me.rgprofilerights.TabIndex = 21
        '
        'pnlrights
        '
        Me.pnlrights.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlrights.Controls.Add(Me.Label10)
        Me.pnlrights.Controls.Add(Me.Label9)
        Me.pnlrights.Controls.Add(Me.Label8)
        Me.pnlrights.Controls.Add(Me.Label7)
        Me.pnlrights.Controls.Add(Me.Label6)
        Me.pnlrights.Controls.Add(Me.Label5)
        Me.pnlrights.Controls.Add(Me.rgprofilerights)
        Me.pnlrights.Controls.Add(Me.lblProfilerights)
        Me.pnlrights.Location = New System.Drawing.Point(7, 68)
        Me.pnlrights.Name = "pnlrights"
        Me.pnlrights.Size = New System.Drawing.Size(480, 209)
        Me.pnlrights.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(70, 181)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(294, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Same as the ‘Skip’ option for all such files being copied/moved"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(53, 157)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(190, 13)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Do not copy/move this file and continue"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(75, 133)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(288, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Same as the ‘No’ option for all such files being copied/moved"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(43, 109)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(275, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Just copy the above file without copying its profile values"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(81, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(292, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Same as the ‘Yes’ option for all such files being copied/moved"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(49, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(250, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Change the allowed profiles in the destination folder"
        '
        'pnldonotrights
        '
        Me.pnldonotrights.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnldonotrights.Controls.Add(Me.Label4)
        Me.pnldonotrights.Controls.Add(Me.Label3)
        Me.pnldonotrights.Controls.Add(Me.Label2)
        Me.pnldonotrights.Controls.Add(Me.Label1)
        Me.pnldonotrights.Controls.Add(Me.rgdonotprofilerights)
        Me.pnldonotrights.Controls.Add(Me.lbldonotProfilerights)
        Me.pnldonotrights.Location = New System.Drawing.Point(7, 64)
        Me.pnldonotrights.Name = "pnldonotrights"
        Me.pnldonotrights.Size = New System.Drawing.Size(480, 160)
        Me.pnldonotrights.TabIndex = 23
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(73, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(294, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Same as the ‘Skip’ option for all such files being copied/moved"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(56, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(190, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Do not copy/move this file and continue"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(84, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(292, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Same as the ‘Yes’ option for all such files being copied/moved"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(52, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(275, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Just copy the above file without copying its profile values"
        '
        'rgdonotprofilerights
        '
        Me.rgdonotprofilerights.Location = New System.Drawing.Point(6, 44)
        Me.rgdonotprofilerights.Name = "rgdonotprofilerights"
        Me.rgdonotprofilerights.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgdonotprofilerights.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.rgdonotprofilerights.Properties.Appearance.Options.UseBackColor = True
        Me.rgdonotprofilerights.Properties.Appearance.Options.UseFont = True
        Me.rgdonotprofilerights.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgdonotprofilerights.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Yes", "Yes."), New DevExpress.XtraEditors.Controls.RadioGroupItem("Yes All", "Yes to All."), New DevExpress.XtraEditors.Controls.RadioGroupItem("No", "Skip."), New DevExpress.XtraEditors.Controls.RadioGroupItem("No All", "Skip All.")})
        Me.rgdonotprofilerights.Size = New System.Drawing.Size(466, 107)
        Me.rgdonotprofilerights.TabIndex = 22
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(161, 283)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 21)
        Me.cmdOk.TabIndex = 24
        Me.cmdOk.Text = "OK"
        '
        'frmOWMessage
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(494, 311)
        Me.Controls.Add(Me.pnlrights)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblObjName)
        Me.Controls.Add(Me.pbxImageDest)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.pnldonotrights)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOWMessage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pbxImageDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgprofilerights.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlrights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlrights.ResumeLayout(False)
        Me.pnlrights.PerformLayout()
        CType(Me.pnldonotrights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnldonotrights.ResumeLayout(False)
        Me.pnldonotrights.PerformLayout()
        CType(Me.rgdonotprofilerights.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
