Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewADR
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewADR))
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.btnImport = New DevExpress.XtraEditors.SimpleButton
        Me.btnScan = New DevExpress.XtraEditors.SimpleButton
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton
        Me.OFD1 = New System.Windows.Forms.OpenFileDialog
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.lblScan = New DevExpress.XtraEditors.LabelControl
        Me.lblImport = New DevExpress.XtraEditors.LabelControl
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(67, 6)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 50
        Me.txtName.Size = New System.Drawing.Size(227, 20)
        Me.txtName.TabIndex = 1
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Location = New System.Drawing.Point(67, 40)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.ReadOnly = True
        Me.PictureEdit1.Properties.ShowMenu = False
        Me.PictureEdit1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.PictureEdit1.Size = New System.Drawing.Size(227, 272)
        Me.PictureEdit1.TabIndex = 2
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PanelControl1.Controls.Add(Me.lblImport)
        Me.PanelControl1.Controls.Add(Me.lblScan)
        Me.PanelControl1.Controls.Add(Me.btnImport)
        Me.PanelControl1.Controls.Add(Me.btnScan)
        Me.PanelControl1.Controls.Add(Me.PictureEdit1)
        Me.PanelControl1.Controls.Add(Me.Label1)
        Me.PanelControl1.Controls.Add(Me.txtName)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(302, 318)
        Me.PanelControl1.TabIndex = 3
        '
        'btnImport
        '
        Me.btnImport.Image = CType(resources.GetObject("btnImport.Image"), System.Drawing.Image)
        Me.btnImport.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImport.Location = New System.Drawing.Point(8, 188)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(48, 44)
        Me.btnImport.TabIndex = 6
        Me.btnImport.ToolTip = "Import"
        '
        'btnScan
        '
        Me.btnScan.Image = CType(resources.GetObject("btnScan.Image"), System.Drawing.Image)
        Me.btnScan.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnScan.Location = New System.Drawing.Point(8, 97)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(48, 44)
        Me.btnScan.TabIndex = 5
        Me.btnScan.Tag = "Scan"
        Me.btnScan.Text = "Scan"
        Me.btnScan.ToolTip = "Scan"
        '
        'btnSave
        '
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(202, 328)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 21)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "&Save"
        '
        'OFD1
        '
        Me.OFD1.Filter = "All Files (*.*)|*.*|BMP file (*.bmp)|*.bmp|JPG file (*.jpg)|*.jpg|PDF file (*.pdf" & _
            ")|*.pdf|PNG file (*.png)|*.png|TIF file (*.tif,*.tiff)|*.tif;*.tiff"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(258, 328)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(48, 21)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Close"
        '
        'lblScan
        '
        Me.lblScan.Location = New System.Drawing.Point(18, 80)
        Me.lblScan.Name = "lblScan"
        Me.lblScan.Size = New System.Drawing.Size(23, 13)
        Me.lblScan.TabIndex = 7
        Me.lblScan.Text = "Scan"
        '
        'lblImport
        '
        Me.lblImport.Location = New System.Drawing.Point(14, 171)
        Me.lblImport.Name = "lblImport"
        Me.lblImport.Size = New System.Drawing.Size(32, 13)
        Me.lblImport.TabIndex = 8
        Me.lblImport.Text = "Import"
        '
        'frmNewADR
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(310, 355)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewADR"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Document Template"
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnScan As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OFD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblScan As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblImport As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
