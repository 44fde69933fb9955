Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Public WithEvents pbcFile As DevExpress.XtraEditors.ProgressBarControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProgress))
        Me.pbcFile = New DevExpress.XtraEditors.ProgressBarControl()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pbcFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbcFile
        '
        Me.pbcFile.Anchor = CType(resources.GetObject("pbcFile.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pbcFile.BackgroundImage = CType(resources.GetObject("pbcFile.BackgroundImage"), System.Drawing.Image)
        Me.pbcFile.Dock = CType(resources.GetObject("pbcFile.Dock"), System.Windows.Forms.DockStyle)
        Me.pbcFile.EditValue = resources.GetObject("pbcFile.EditValue")
        Me.pbcFile.Enabled = CType(resources.GetObject("pbcFile.Enabled"), Boolean)
        Me.pbcFile.ImeMode = CType(resources.GetObject("pbcFile.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pbcFile.Location = CType(resources.GetObject("pbcFile.Location"), System.Drawing.Point)
        Me.pbcFile.Name = "pbcFile"
        Me.pbcFile.Properties.AccessibleDescription = resources.GetString("pbcFile.Properties.AccessibleDescription")
        Me.pbcFile.Properties.AccessibleName = resources.GetString("pbcFile.Properties.AccessibleName")
        Me.pbcFile.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.pbcFile.Properties.Appearance.Options.UseForeColor = True
        Me.pbcFile.Properties.AutoHeight = CType(resources.GetObject("pbcFile.Properties.AutoHeight"), Boolean)
        Me.pbcFile.Properties.EndColor = System.Drawing.Color.Blue
        Me.pbcFile.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pbcFile.Properties.NullText = resources.GetString("pbcFile.Properties.NullText")
        Me.pbcFile.Properties.ShowTitle = True
        Me.pbcFile.Properties.StartColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pbcFile.RightToLeft = CType(resources.GetObject("pbcFile.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pbcFile.Size = CType(resources.GetObject("pbcFile.Size"), System.Drawing.Size)
        Me.pbcFile.TabIndex = CType(resources.GetObject("pbcFile.TabIndex"), Integer)
        Me.pbcFile.TabStop = False
        Me.pbcFile.ToolTip = resources.GetString("pbcFile.ToolTip")
        Me.pbcFile.ToolTipIconType = CType(resources.GetObject("pbcFile.ToolTipIconType"), DevExpress.Utils.ToolTipIconType)
        Me.pbcFile.ToolTipTitle = resources.GetString("pbcFile.ToolTipTitle")
        Me.pbcFile.Visible = CType(resources.GetObject("pbcFile.Visible"), Boolean)
        '
        'lblMsg
        '
        Me.lblMsg.AccessibleDescription = resources.GetString("lblMsg.AccessibleDescription")
        Me.lblMsg.AccessibleName = resources.GetString("lblMsg.AccessibleName")
        Me.lblMsg.Anchor = CType(resources.GetObject("lblMsg.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblMsg.AutoSize = CType(resources.GetObject("lblMsg.AutoSize"), Boolean)
        Me.lblMsg.Dock = CType(resources.GetObject("lblMsg.Dock"), System.Windows.Forms.DockStyle)
        Me.lblMsg.Enabled = CType(resources.GetObject("lblMsg.Enabled"), Boolean)
        Me.lblMsg.Font = CType(resources.GetObject("lblMsg.Font"), System.Drawing.Font)
        Me.lblMsg.Image = CType(resources.GetObject("lblMsg.Image"), System.Drawing.Image)
        Me.lblMsg.ImageAlign = CType(resources.GetObject("lblMsg.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblMsg.ImageIndex = CType(resources.GetObject("lblMsg.ImageIndex"), Integer)
        Me.lblMsg.ImeMode = CType(resources.GetObject("lblMsg.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblMsg.Location = CType(resources.GetObject("lblMsg.Location"), System.Drawing.Point)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = CType(resources.GetObject("lblMsg.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblMsg.Size = CType(resources.GetObject("lblMsg.Size"), System.Drawing.Size)
        Me.lblMsg.TabIndex = CType(resources.GetObject("lblMsg.TabIndex"), Integer)
        Me.lblMsg.Text = resources.GetString("lblMsg.Text")
        Me.lblMsg.TextAlign = CType(resources.GetObject("lblMsg.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblMsg.Visible = CType(resources.GetObject("lblMsg.Visible"), Boolean)
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = resources.GetString("btnCancel.AccessibleDescription")
        Me.btnCancel.AccessibleName = resources.GetString("btnCancel.AccessibleName")
        Me.btnCancel.Anchor = CType(resources.GetObject("btnCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackgroundImage = CType(resources.GetObject("btnCancel.BackgroundImage"), System.Drawing.Image)
        Me.btnCancel.Dock = CType(resources.GetObject("btnCancel.Dock"), System.Windows.Forms.DockStyle)
        Me.btnCancel.Enabled = CType(resources.GetObject("btnCancel.Enabled"), Boolean)
        Me.btnCancel.ImeMode = CType(resources.GetObject("btnCancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnCancel.Location = CType(resources.GetObject("btnCancel.Location"), System.Drawing.Point)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = CType(resources.GetObject("btnCancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnCancel.Size = CType(resources.GetObject("btnCancel.Size"), System.Drawing.Size)
        Me.btnCancel.TabIndex = CType(resources.GetObject("btnCancel.TabIndex"), Integer)
        Me.btnCancel.Text = resources.GetString("btnCancel.Text")
        Me.btnCancel.ToolTip = resources.GetString("btnCancel.ToolTip")
        Me.btnCancel.ToolTipIconType = CType(resources.GetObject("btnCancel.ToolTipIconType"), DevExpress.Utils.ToolTipIconType)
        Me.btnCancel.ToolTipTitle = resources.GetString("btnCancel.ToolTipTitle")
        Me.btnCancel.Visible = CType(resources.GetObject("btnCancel.Visible"), Boolean)
        '
        'frmProgress
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.pbcFile)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.KeyPreview = True
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmProgress"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        CType(Me.pbcFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
