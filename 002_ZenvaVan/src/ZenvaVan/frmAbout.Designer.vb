Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblAbout As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbllicenseTo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblKey As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblOCRKey As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblAbout = New DevExpress.XtraEditors.LabelControl
        Me.lbllicenseTo = New DevExpress.XtraEditors.LabelControl
        Me.lblKey = New DevExpress.XtraEditors.LabelControl
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.lblOCRKey = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.SuspendLayout()
        '
        'lblAbout
        '
        Me.lblAbout.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAbout.Appearance.Options.UseBackColor = True
        Me.lblAbout.Appearance.Options.UseTextOptions = True
        Me.lblAbout.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblAbout.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblAbout.Location = New System.Drawing.Point(4, 53)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(464, 193)
        Me.lblAbout.TabIndex = 1
        Me.lblAbout.Text = "text"
        '
        'lbllicenseTo
        '
        Me.lbllicenseTo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lbllicenseTo.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbllicenseTo.Appearance.ForeColor = System.Drawing.Color.White
        Me.lbllicenseTo.Appearance.Options.UseBackColor = True
        Me.lbllicenseTo.Appearance.Options.UseFont = True
        Me.lbllicenseTo.Appearance.Options.UseForeColor = True
        Me.lbllicenseTo.Location = New System.Drawing.Point(95, 257)
        Me.lbllicenseTo.Name = "lbllicenseTo"
        Me.lbllicenseTo.Size = New System.Drawing.Size(0, 13)
        Me.lbllicenseTo.TabIndex = 0
        '
        'lblKey
        '
        Me.lblKey.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblKey.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblKey.Appearance.ForeColor = System.Drawing.Color.White
        Me.lblKey.Appearance.Options.UseBackColor = True
        Me.lblKey.Appearance.Options.UseFont = True
        Me.lblKey.Appearance.Options.UseForeColor = True
        Me.lblKey.Location = New System.Drawing.Point(95, 276)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(0, 13)
        Me.lblKey.TabIndex = 5
        '
        'cmdClose
        '
        Me.cmdClose.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Appearance.Options.UseBackColor = True
        Me.cmdClose.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdClose.Location = New System.Drawing.Point(450, 2)
        Me.cmdClose.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(20, 15)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.TabStop = False
        Me.cmdClose.ToolTip = "Close"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(180, 15)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(191, 24)
        Me.SimpleButton1.TabIndex = 7
        Me.SimpleButton1.Text = "my visibility is false at run time"
        Me.SimpleButton1.Visible = False
        '
        'lblOCRKey
        '
        Me.lblOCRKey.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblOCRKey.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOCRKey.Appearance.ForeColor = System.Drawing.Color.White
        Me.lblOCRKey.Appearance.Options.UseBackColor = True
        Me.lblOCRKey.Appearance.Options.UseFont = True
        Me.lblOCRKey.Appearance.Options.UseForeColor = True
        Me.lblOCRKey.Location = New System.Drawing.Point(95, 295)
        Me.lblOCRKey.Name = "lblOCRKey"
        Me.lblOCRKey.Size = New System.Drawing.Size(0, 13)
        Me.lblOCRKey.TabIndex = 8
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.White
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(12, 295)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl1.TabIndex = 11
        Me.LabelControl1.Text = "OCR Key:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.White
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.Location = New System.Drawing.Point(12, 276)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(76, 13)
        Me.LabelControl2.TabIndex = 10
        Me.LabelControl2.Text = "Licensed Key:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.White
        Me.LabelControl3.Appearance.Options.UseBackColor = True
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(12, 257)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(69, 13)
        Me.LabelControl3.TabIndex = 9
        Me.LabelControl3.Text = "Licensed To:"
        '
        'frmAbout
        '
        Me.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Tile
        Me.BackgroundImageStore = CType(resources.GetObject("$this.BackgroundImageStore"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(472, 314)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.lblOCRKey)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblKey)
        Me.Controls.Add(Me.lbllicenseTo)
        Me.Controls.Add(Me.lblAbout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
