Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmpdfPrinter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmpdfPrinter))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.rgpPrint = New DevExpress.XtraEditors.RadioGroup
        Me.btnok = New DevExpress.XtraEditors.SimpleButton
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        CType(Me.rgpPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'rgpPrint
        '
        Me.rgpPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rgpPrint.Location = New System.Drawing.Point(2, 22)
        Me.rgpPrint.Name = "rgpPrint"
        Me.rgpPrint.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgpPrint.Properties.Appearance.Options.UseBackColor = True
        Me.rgpPrint.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgpPrint.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Print document contents "), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Print the document contents and stamps but no other annotation")})
        Me.rgpPrint.Size = New System.Drawing.Size(375, 51)
        Me.rgpPrint.TabIndex = 0
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(260, 94)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(60, 21)
        Me.btnok.TabIndex = 2
        Me.btnok.Text = "&OK"
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(326, 94)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(60, 21)
        Me.btncancel.TabIndex = 3
        Me.btncancel.Text = "&Cancel"
        '
        'chkPrint
        '
        Me.chkPrint.Location = New System.Drawing.Point(7, 90)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.chkPrint.Properties.Caption = "Do not show these options while printing"
        Me.chkPrint.Size = New System.Drawing.Size(225, 19)
        Me.chkPrint.TabIndex = 1
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.rgpPrint)
        Me.GroupControl1.Location = New System.Drawing.Point(7, 9)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(379, 75)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Print What?"
        '
        'frmpdfPrinter
        '
        Me.ClientSize = New System.Drawing.Size(393, 124)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.chkPrint)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmpdfPrinter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Options..."
        CType(Me.rgpPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents rgpPrint As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
End Class
End Namespace
