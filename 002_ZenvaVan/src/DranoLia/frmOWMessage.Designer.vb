Namespace DranoLia
    Partial Class frmOWMessage
        Inherits DevExpress.XtraEditors.XtraForm

        'Form overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub
        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer
        Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents cmdNo As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents cmdYesAll As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents cmdYes As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents lblMessage As System.Windows.Forms.Label
        Friend WithEvents pbxImageDest As DevExpress.XtraEditors.PictureEdit
        Friend WithEvents lblMessage2 As System.Windows.Forms.Label
        Friend WithEvents lblObjName As System.Windows.Forms.Label
        Friend WithEvents imlImage As System.Windows.Forms.ImageList
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOWMessage))
            Me.lblMessage = New System.Windows.Forms.Label
            Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
            Me.cmdNo = New DevExpress.XtraEditors.SimpleButton
            Me.cmdYesAll = New DevExpress.XtraEditors.SimpleButton
            Me.cmdYes = New DevExpress.XtraEditors.SimpleButton
            Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
            Me.lblMessage2 = New System.Windows.Forms.Label
            Me.pbxImageDest = New DevExpress.XtraEditors.PictureEdit
            Me.lblObjName = New System.Windows.Forms.Label
            Me.imlImage = New System.Windows.Forms.ImageList(Me.components)
            CType(Me.pbxImageDest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'lblMessage
            '
            Me.lblMessage.Location = New System.Drawing.Point(8, 8)
            Me.lblMessage.Name = "lblMessage"
            Me.lblMessage.Size = New System.Drawing.Size(496, 24)
            Me.lblMessage.TabIndex = 9
            Me.lblMessage.Text = "The destination folder does not permit some of the profiles assigned to the follo" & _
                "wing file or folder."
            '
            'cmdCancel
            '
            Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.cmdCancel.Location = New System.Drawing.Point(380, 96)
            Me.cmdCancel.Name = "cmdCancel"
            Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
            Me.cmdCancel.TabIndex = 13
            Me.cmdCancel.Text = "&Cancel"
            '
            'cmdNo
            '
            Me.cmdNo.Location = New System.Drawing.Point(220, 96)
            Me.cmdNo.Name = "cmdNo"
            Me.cmdNo.Size = New System.Drawing.Size(75, 25)
            Me.cmdNo.TabIndex = 12
            Me.cmdNo.Text = "&No"
            '
            'cmdYesAll
            '
            Me.cmdYesAll.Location = New System.Drawing.Point(140, 96)
            Me.cmdYesAll.Name = "cmdYesAll"
            Me.cmdYesAll.Size = New System.Drawing.Size(75, 25)
            Me.cmdYesAll.TabIndex = 11
            Me.cmdYesAll.Text = "Yes to &All"
            '
            'cmdYes
            '
            Me.cmdYes.Location = New System.Drawing.Point(60, 96)
            Me.cmdYes.Name = "cmdYes"
            Me.cmdYes.Size = New System.Drawing.Size(75, 25)
            Me.cmdYes.TabIndex = 10
            Me.cmdYes.Text = "&Yes"
            '
            'SimpleButton1
            '
            Me.SimpleButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.SimpleButton1.Location = New System.Drawing.Point(300, 96)
            Me.SimpleButton1.Name = "SimpleButton1"
            Me.SimpleButton1.Size = New System.Drawing.Size(75, 25)
            Me.SimpleButton1.TabIndex = 14
            Me.SimpleButton1.Text = "N&o to All"
            '
            'lblMessage2
            '
            Me.lblMessage2.Location = New System.Drawing.Point(8, 72)
            Me.lblMessage2.Name = "lblMessage2"
            Me.lblMessage2.Size = New System.Drawing.Size(496, 16)
            Me.lblMessage2.TabIndex = 15
            Me.lblMessage2.Text = "If you proceed, the profiles will be lost. Do you want to continue?"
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
            Me.lblObjName.AutoSize = True
            Me.lblObjName.Location = New System.Drawing.Point(48, 40)
            Me.lblObjName.Name = "lblObjName"
            Me.lblObjName.Size = New System.Drawing.Size(39, 16)
            Me.lblObjName.TabIndex = 17
            Me.lblObjName.Text = "lblDet2"
            '
            'imlImage
            '
            Me.imlImage.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
            Me.imlImage.ImageSize = New System.Drawing.Size(32, 32)
            Me.imlImage.ImageStream = CType(resources.GetObject("imlImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.imlImage.TransparentColor = System.Drawing.Color.Transparent
            '
            'frmOWMessage
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
            Me.CancelButton = Me.cmdCancel
            Me.ClientSize = New System.Drawing.Size(514, 130)
            Me.Controls.Add(Me.lblObjName)
            Me.Controls.Add(Me.pbxImageDest)
            Me.Controls.Add(Me.lblMessage2)
            Me.Controls.Add(Me.SimpleButton1)
            Me.Controls.Add(Me.cmdCancel)
            Me.Controls.Add(Me.cmdNo)
            Me.Controls.Add(Me.cmdYesAll)
            Me.Controls.Add(Me.cmdYes)
            Me.Controls.Add(Me.lblMessage)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmOWMessage"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            CType(Me.pbxImageDest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
    End Class
End Namespace
