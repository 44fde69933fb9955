Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCth
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents pnlBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pnlButton As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdPrev As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlMiddle As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pctMain As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblPageNo As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCth))
        Me.pnlBottom = New DevExpress.XtraEditors.PanelControl
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.lblName = New System.Windows.Forms.Label
        Me.pnlButton = New DevExpress.XtraEditors.PanelControl
        Me.lblSize = New System.Windows.Forms.Label
        Me.lblPageNo = New System.Windows.Forms.Label
        Me.cmdNext = New DevExpress.XtraEditors.SimpleButton
        Me.CmdPrev = New DevExpress.XtraEditors.SimpleButton
        Me.pnlMiddle = New DevExpress.XtraEditors.PanelControl
        Me.pictCheckInOut = New DevExpress.XtraEditors.PictureEdit
        Me.pictFlag = New DevExpress.XtraEditors.PictureEdit
        Me.pctMain = New DevExpress.XtraEditors.PictureEdit
        Me.Tooltip = New DevExpress.Utils.ToolTipController(Me.components)
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButton.SuspendLayout()
        CType(Me.pnlMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMiddle.SuspendLayout()
        CType(Me.pictCheckInOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctMain.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.Appearance.Options.UseBackColor = True
        Me.pnlBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlBottom.Controls.Add(Me.txtName)
        Me.pnlBottom.Controls.Add(Me.lblName)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(2, 110)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(86, 18)
        Me.pnlBottom.TabIndex = 2
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(0, 0)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtName.Properties.Appearance.Options.UseBackColor = True
        Me.txtName.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtName.Size = New System.Drawing.Size(86, 18)
        Me.txtName.TabIndex = 1
        Me.txtName.Visible = False
        '
        'lblName
        '
        Me.lblName.AllowDrop = True
        Me.lblName.AutoEllipsis = True
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Location = New System.Drawing.Point(0, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(86, 18)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlButton
        '
        Me.pnlButton.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlButton.Appearance.Options.UseBackColor = True
        Me.pnlButton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlButton.Controls.Add(Me.lblSize)
        Me.pnlButton.Controls.Add(Me.lblPageNo)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(2, 91)
        Me.pnlButton.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnlButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(86, 19)
        Me.pnlButton.TabIndex = 9
        Me.pnlButton.Text = "pnlPrevNext"
        '
        'lblSize
        '
        Me.lblSize.AllowDrop = True
        Me.lblSize.AutoEllipsis = True
        Me.lblSize.BackColor = System.Drawing.Color.Transparent
        Me.lblSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSize.Location = New System.Drawing.Point(0, 0)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(63, 19)
        Me.lblSize.TabIndex = 8
        Me.lblSize.Text = "Size"
        Me.lblSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPageNo
        '
        Me.lblPageNo.AllowDrop = True
        Me.lblPageNo.AutoEllipsis = True
        Me.lblPageNo.AutoSize = True
        Me.lblPageNo.BackColor = System.Drawing.Color.Transparent
        Me.lblPageNo.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPageNo.Location = New System.Drawing.Point(63, 0)
        Me.lblPageNo.Name = "lblPageNo"
        Me.lblPageNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPageNo.Size = New System.Drawing.Size(23, 13)
        Me.lblPageNo.TabIndex = 7
        Me.lblPageNo.Text = "Pg:"
        Me.lblPageNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNext.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdNext.Appearance.Options.UseBackColor = True
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNext.Location = New System.Drawing.Point(73, 73)
        Me.cmdNext.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.cmdNext.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(12, 12)
        Me.cmdNext.TabIndex = 1
        Me.cmdNext.Text = "21"
        Me.cmdNext.Visible = False
        '
        'CmdPrev
        '
        Me.CmdPrev.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CmdPrev.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.CmdPrev.Appearance.Options.UseBackColor = True
        Me.CmdPrev.Image = CType(resources.GetObject("CmdPrev.Image"), System.Drawing.Image)
        Me.CmdPrev.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.CmdPrev.Location = New System.Drawing.Point(0, 73)
        Me.CmdPrev.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.CmdPrev.LookAndFeel.UseDefaultLookAndFeel = False
        Me.CmdPrev.Name = "CmdPrev"
        Me.CmdPrev.Size = New System.Drawing.Size(12, 12)
        Me.CmdPrev.TabIndex = 2
        Me.CmdPrev.Visible = False
        '
        'pnlMiddle
        '
        Me.pnlMiddle.AllowDrop = True
        Me.pnlMiddle.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlMiddle.Appearance.Options.UseBackColor = True
        Me.pnlMiddle.Controls.Add(Me.pictCheckInOut)
        Me.pnlMiddle.Controls.Add(Me.pictFlag)
        Me.pnlMiddle.Controls.Add(Me.CmdPrev)
        Me.pnlMiddle.Controls.Add(Me.cmdNext)
        Me.pnlMiddle.Controls.Add(Me.pctMain)
        Me.pnlMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMiddle.Location = New System.Drawing.Point(2, 2)
        Me.pnlMiddle.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnlMiddle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMiddle.Size = New System.Drawing.Size(86, 89)
        Me.pnlMiddle.TabIndex = 10
        Me.pnlMiddle.Text = "pnlMiddle"
        '
        'pictCheckInOut
        '
        Me.pictCheckInOut.Location = New System.Drawing.Point(1, 1)
        Me.pictCheckInOut.Name = "pictCheckInOut"
        Me.pictCheckInOut.Properties.AllowFocused = False
        Me.pictCheckInOut.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pictCheckInOut.Properties.Appearance.Options.UseBackColor = True
        Me.pictCheckInOut.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pictCheckInOut.Properties.ShowMenu = False
        Me.pictCheckInOut.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.pictCheckInOut.Size = New System.Drawing.Size(14, 14)
        Me.pictCheckInOut.TabIndex = 9
        Me.pictCheckInOut.Visible = False
        '
        'pictFlag
        '
        Me.pictFlag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pictFlag.Location = New System.Drawing.Point(67, 1)
        Me.pictFlag.Name = "pictFlag"
        Me.pictFlag.Properties.AllowFocused = False
        Me.pictFlag.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pictFlag.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.pictFlag.Properties.Appearance.Options.UseBackColor = True
        Me.pictFlag.Properties.Appearance.Options.UseForeColor = True
        Me.pictFlag.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pictFlag.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
        Me.pictFlag.Properties.ShowMenu = False
        Me.pictFlag.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.pictFlag.Size = New System.Drawing.Size(16, 16)
        Me.pictFlag.TabIndex = 8
        Me.pictFlag.Visible = False
        '
        'pctMain
        '
        Me.pctMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctMain.Location = New System.Drawing.Point(5, 5)
        Me.pctMain.Margin = New System.Windows.Forms.Padding(0)
        Me.pctMain.Name = "pctMain"
        Me.pctMain.Properties.AllowFocused = False
        Me.pctMain.Properties.Appearance.BackColor = System.Drawing.Color.Gainsboro
        Me.pctMain.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.pctMain.Properties.Appearance.Options.UseBackColor = True
        Me.pctMain.Properties.Appearance.Options.UseForeColor = True
        Me.pctMain.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pctMain.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
        Me.pctMain.Properties.ShowMenu = False
        Me.pctMain.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.pctMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pctMain.Size = New System.Drawing.Size(76, 79)
        Me.pctMain.TabIndex = 6
        '
        'UCth
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlMiddle)
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.pnlBottom)
        Me.Name = "UCth"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(90, 130)
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButton.ResumeLayout(False)
        Me.pnlButton.PerformLayout()
        CType(Me.pnlMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMiddle.ResumeLayout(False)
        CType(Me.pictCheckInOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctMain.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pictFlag As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pictCheckInOut As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Tooltip As DevExpress.Utils.ToolTipController

End Class
End Namespace
