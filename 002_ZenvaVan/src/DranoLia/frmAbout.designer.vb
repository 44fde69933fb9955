Namespace DranoLia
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblAbout = New System.Windows.Forms.Label
        Me.lbllicenseTo = New System.Windows.Forms.Label
        Me.lblKey = New System.Windows.Forms.Label
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.lblOCRkEy = New System.Windows.Forms.Label
        Me.lblLicense = New System.Windows.Forms.Label
        Me.Lblkeytext = New System.Windows.Forms.Label
        Me.lblOCR = New System.Windows.Forms.Label
        Me.hleWeblink = New DevExpress.XtraEditors.HyperLinkEdit
        CType(Me.hleWeblink.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblAbout
        '
        Me.lblAbout.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAbout.Location = New System.Drawing.Point(5, 56)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(464, 192)
        Me.lblAbout.TabIndex = 1
        Me.lblAbout.Text = "text"
        '
        'lbllicenseTo
        '
        Me.lbllicenseTo.BackColor = System.Drawing.Color.Transparent
        Me.lbllicenseTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbllicenseTo.ForeColor = System.Drawing.Color.White
        Me.lbllicenseTo.Location = New System.Drawing.Point(110, 255)
        Me.lbllicenseTo.Name = "lbllicenseTo"
        Me.lbllicenseTo.Size = New System.Drawing.Size(251, 16)
        Me.lbllicenseTo.TabIndex = 2
        '
        'lblKey
        '
        Me.lblKey.BackColor = System.Drawing.Color.Transparent
        Me.lblKey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblKey.ForeColor = System.Drawing.Color.White
        Me.lblKey.Location = New System.Drawing.Point(110, 274)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(251, 17)
        Me.lblKey.TabIndex = 3
        '
        'cmdClose
        '
        Me.cmdClose.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Appearance.Options.UseBackColor = True
        Me.cmdClose.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(450, 2)
        Me.cmdClose.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(20, 15)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.TabStop = False
        '
        'lblOCRkEy
        '
        Me.lblOCRkEy.BackColor = System.Drawing.Color.Transparent
        Me.lblOCRkEy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOCRkEy.ForeColor = System.Drawing.Color.White
        Me.lblOCRkEy.Location = New System.Drawing.Point(110, 293)
        Me.lblOCRkEy.Name = "lblOCRkEy"
        Me.lblOCRkEy.Size = New System.Drawing.Size(251, 17)
        Me.lblOCRkEy.TabIndex = 4
        '
        'lblLicense
        '
        Me.lblLicense.BackColor = System.Drawing.Color.Transparent
        Me.lblLicense.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLicense.ForeColor = System.Drawing.Color.White
        Me.lblLicense.Location = New System.Drawing.Point(8, 254)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(91, 17)
        Me.lblLicense.TabIndex = 8
        Me.lblLicense.Text = "Licensed To:"
        '
        'Lblkeytext
        '
        Me.Lblkeytext.BackColor = System.Drawing.Color.Transparent
        Me.Lblkeytext.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lblkeytext.ForeColor = System.Drawing.Color.White
        Me.Lblkeytext.Location = New System.Drawing.Point(8, 274)
        Me.Lblkeytext.Name = "Lblkeytext"
        Me.Lblkeytext.Size = New System.Drawing.Size(91, 17)
        Me.Lblkeytext.TabIndex = 9
        Me.Lblkeytext.Text = "Licensed Key:"
        '
        'lblOCR
        '
        Me.lblOCR.BackColor = System.Drawing.Color.Transparent
        Me.lblOCR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOCR.ForeColor = System.Drawing.Color.White
        Me.lblOCR.Location = New System.Drawing.Point(8, 293)
        Me.lblOCR.Name = "lblOCR"
        Me.lblOCR.Size = New System.Drawing.Size(91, 17)
        Me.lblOCR.TabIndex = 10
        Me.lblOCR.Text = "OCR Key:"
        '
        'hleWeblink
        '
        Me.hleWeblink.EditValue = "www.melranex.example"
        Me.hleWeblink.Location = New System.Drawing.Point(367, 32)
        Me.hleWeblink.Name = "hleWeblink"
        Me.hleWeblink.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hleWeblink.Properties.Appearance.Options.UseBackColor = True
        Me.hleWeblink.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hleWeblink.Size = New System.Drawing.Size(103, 18)
        Me.hleWeblink.TabIndex = 5
        '
        'frmAbout
        '
        Me.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(472, 314)
        Me.Controls.Add(Me.hleWeblink)
        Me.Controls.Add(Me.lblOCR)
        Me.Controls.Add(Me.Lblkeytext)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.lblOCRkEy)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblKey)
        Me.Controls.Add(Me.lbllicenseTo)
        Me.Controls.Add(Me.lblAbout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.hleWeblink.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAbout As System.Windows.Forms.Label
    Friend WithEvents lbllicenseTo As System.Windows.Forms.Label
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents lblOCRkEy As System.Windows.Forms.Label
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents Lblkeytext As System.Windows.Forms.Label
    Friend WithEvents lblOCR As System.Windows.Forms.Label
    Friend WithEvents hleWeblink As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
