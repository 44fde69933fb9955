<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class setupStatus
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
        Me.components = New System.ComponentModel.Container
        Me.lblDatabase = New DevExpress.XtraEditors.LabelControl
        Me.lblDocService = New DevExpress.XtraEditors.LabelControl
        Me.lblWsearch = New DevExpress.XtraEditors.LabelControl
        Me.lblSuccess = New DevExpress.XtraEditors.LabelControl
        Me.lblpercentage = New DevExpress.XtraEditors.LabelControl
        Me.lblDatabase_dot = New DevExpress.XtraEditors.LabelControl
        Me.lblDocService_dot = New DevExpress.XtraEditors.LabelControl
        Me.lblWsearch_dot = New DevExpress.XtraEditors.LabelControl
        Me.lblDatabase_Done = New DevExpress.XtraEditors.LabelControl
        Me.lblDocService_done = New DevExpress.XtraEditors.LabelControl
        Me.lblWsearch_done = New DevExpress.XtraEditors.LabelControl
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.lblDatabase_msg = New DevExpress.XtraEditors.LabelControl
        Me.peDocsService_Process = New DevExpress.XtraEditors.PictureEdit
        Me.PEWSearch_Process = New DevExpress.XtraEditors.PictureEdit
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.lblSQLDownload_Per = New DevExpress.XtraEditors.LabelControl
        Me.lblSQLDownload_msg = New DevExpress.XtraEditors.LabelControl
        Me.lblSQLDownload = New DevExpress.XtraEditors.LabelControl
        Me.peSQLDownload_Process = New DevExpress.XtraEditors.PictureEdit
        Me.peSQLDownload_Image = New DevExpress.XtraEditors.PictureEdit
        Me.lblSQLDownload_dot = New DevExpress.XtraEditors.LabelControl
        Me.lblSQLDownload_Done = New DevExpress.XtraEditors.LabelControl
        Me.lblFail = New DevExpress.XtraEditors.LabelControl
        Me.peDatabase_Process = New DevExpress.XtraEditors.PictureEdit
        Me.PEWSearch_Image1 = New DevExpress.XtraEditors.PictureEdit
        Me.peDatabase_Image = New DevExpress.XtraEditors.PictureEdit
        Me.PEWsearch_Image = New DevExpress.XtraEditors.PictureEdit
        Me.peDocsService_Image = New DevExpress.XtraEditors.PictureEdit
        Me.pnlLeft = New DevExpress.XtraEditors.PanelControl
        Me.peLeft = New DevExpress.XtraEditors.PictureEdit
        CType(Me.peDocsService_Process.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PEWSearch_Process.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.peSQLDownload_Process.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.peSQLDownload_Image.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.peDatabase_Process.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PEWSearch_Image1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.peDatabase_Image.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PEWsearch_Image.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.peDocsService_Image.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLeft.SuspendLayout()
        CType(Me.peLeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDatabase
        '
        Me.lblDatabase.Location = New System.Drawing.Point(111, 39)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(214, 13)
        Me.lblDatabase.TabIndex = 0
        Me.lblDatabase.Text = "Configuring and connecting to SQL database"
        Me.lblDatabase.Visible = False
        '
        'lblDocService
        '
        Me.lblDocService.Location = New System.Drawing.Point(115, 105)
        Me.lblDocService.Name = "lblDocService"
        Me.lblDocService.Size = New System.Drawing.Size(135, 13)
        Me.lblDocService.TabIndex = 1
        Me.lblDocService.Text = "Installing Melranex services"
        Me.lblDocService.Visible = False
        '
        'lblWsearch
        '
        Me.lblWsearch.Location = New System.Drawing.Point(115, 164)
        Me.lblWsearch.Name = "lblWsearch"
        Me.lblWsearch.Size = New System.Drawing.Size(130, 13)
        Me.lblWsearch.TabIndex = 2
        Me.lblWsearch.Text = "Configuring full text search"
        Me.lblWsearch.Visible = False
        '
        'lblSuccess
        '
        Me.lblSuccess.AllowHtmlString = True
        Me.lblSuccess.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblSuccess.Appearance.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblSuccess.Appearance.Options.UseFont = True
        Me.lblSuccess.Appearance.Options.UseForeColor = True
        Me.lblSuccess.Location = New System.Drawing.Point(102, 217)
        Me.lblSuccess.Name = "lblSuccess"
        Me.lblSuccess.Size = New System.Drawing.Size(226, 17)
        Me.lblSuccess.TabIndex = 6
        Me.lblSuccess.Text = "Melranex Configured Successfully!"
        Me.lblSuccess.Visible = False
        '
        'lblpercentage
        '
        Me.lblpercentage.Location = New System.Drawing.Point(64, 217)
        Me.lblpercentage.Name = "lblpercentage"
        Me.lblpercentage.Size = New System.Drawing.Size(6, 13)
        Me.lblpercentage.TabIndex = 8
        Me.lblpercentage.Text = "0"
        Me.lblpercentage.Visible = False
        '
        'lblDatabase_dot
        '
        Me.lblDatabase_dot.Location = New System.Drawing.Point(326, 39)
        Me.lblDatabase_dot.Name = "lblDatabase_dot"
        Me.lblDatabase_dot.Size = New System.Drawing.Size(12, 13)
        Me.lblDatabase_dot.TabIndex = 10
        Me.lblDatabase_dot.Text = "..."
        Me.lblDatabase_dot.Visible = False
        '
        'lblDocService_dot
        '
        Me.lblDocService_dot.Location = New System.Drawing.Point(252, 105)
        Me.lblDocService_dot.Name = "lblDocService_dot"
        Me.lblDocService_dot.Size = New System.Drawing.Size(12, 13)
        Me.lblDocService_dot.TabIndex = 11
        Me.lblDocService_dot.Text = "..."
        Me.lblDocService_dot.Visible = False
        '
        'lblWsearch_dot
        '
        Me.lblWsearch_dot.Location = New System.Drawing.Point(246, 164)
        Me.lblWsearch_dot.Name = "lblWsearch_dot"
        Me.lblWsearch_dot.Size = New System.Drawing.Size(12, 13)
        Me.lblWsearch_dot.TabIndex = 12
        Me.lblWsearch_dot.Text = "..."
        Me.lblWsearch_dot.Visible = False
        '
        'lblDatabase_Done
        '
        Me.lblDatabase_Done.Appearance.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblDatabase_Done.Appearance.Options.UseForeColor = True
        Me.lblDatabase_Done.Location = New System.Drawing.Point(340, 39)
        Me.lblDatabase_Done.Name = "lblDatabase_Done"
        Me.lblDatabase_Done.Size = New System.Drawing.Size(25, 13)
        Me.lblDatabase_Done.TabIndex = 14
        Me.lblDatabase_Done.Text = "Done"
        Me.lblDatabase_Done.Visible = False
        '
        'lblDocService_done
        '
        Me.lblDocService_done.Appearance.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblDocService_done.Appearance.Options.UseForeColor = True
        Me.lblDocService_done.Location = New System.Drawing.Point(267, 105)
        Me.lblDocService_done.Name = "lblDocService_done"
        Me.lblDocService_done.Size = New System.Drawing.Size(25, 13)
        Me.lblDocService_done.TabIndex = 15
        Me.lblDocService_done.Text = "Done"
        Me.lblDocService_done.Visible = False
        '
        'lblWsearch_done
        '
        Me.lblWsearch_done.Appearance.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblWsearch_done.Appearance.Options.UseForeColor = True
        Me.lblWsearch_done.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblWsearch_done.Location = New System.Drawing.Point(259, 165)
        Me.lblWsearch_done.Name = "lblWsearch_done"
        Me.lblWsearch_done.Size = New System.Drawing.Size(25, 13)
        Me.lblWsearch_done.TabIndex = 16
        Me.lblWsearch_done.Text = "Done"
        Me.lblWsearch_done.ToolTipController = Me.ToolTipController1
        Me.lblWsearch_done.Visible = False
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(356, 351)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 21
        Me.btnOk.Text = "OK"
        Me.btnOk.Visible = False
        '
        'lblDatabase_msg
        '
        Me.lblDatabase_msg.Location = New System.Drawing.Point(111, 56)
        Me.lblDatabase_msg.Name = "lblDatabase_msg"
        Me.lblDatabase_msg.Size = New System.Drawing.Size(242, 13)
        Me.lblDatabase_msg.TabIndex = 23
        Me.lblDatabase_msg.Text = "Please wait... this process usually takes some time"
        Me.lblDatabase_msg.Visible = False
        '
        'peDocsService_Process
        '
        Me.peDocsService_Process.EditValue = My.Resources.Resources.rotate
        Me.peDocsService_Process.Location = New System.Drawing.Point(49, 98)
        Me.peDocsService_Process.Name = "peDocsService_Process"
        Me.peDocsService_Process.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peDocsService_Process.Properties.Appearance.Options.UseBackColor = True
        Me.peDocsService_Process.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peDocsService_Process.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.peDocsService_Process.Size = New System.Drawing.Size(25, 28)
        Me.peDocsService_Process.TabIndex = 25
        Me.peDocsService_Process.Visible = False
        '
        'PEWSearch_Process
        '
        Me.PEWSearch_Process.EditValue = My.Resources.Resources.rotate
        Me.PEWSearch_Process.Location = New System.Drawing.Point(49, 156)
        Me.PEWSearch_Process.Name = "PEWSearch_Process"
        Me.PEWSearch_Process.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PEWSearch_Process.Properties.Appearance.Options.UseBackColor = True
        Me.PEWSearch_Process.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PEWSearch_Process.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.PEWSearch_Process.Size = New System.Drawing.Size(25, 28)
        Me.PEWSearch_Process.TabIndex = 26
        Me.PEWSearch_Process.Visible = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.Controls.Add(Me.lblSQLDownload_Per)
        Me.PanelControl1.Controls.Add(Me.lblSQLDownload_msg)
        Me.PanelControl1.Controls.Add(Me.lblSQLDownload)
        Me.PanelControl1.Controls.Add(Me.peSQLDownload_Process)
        Me.PanelControl1.Controls.Add(Me.peSQLDownload_Image)
        Me.PanelControl1.Controls.Add(Me.lblSQLDownload_dot)
        Me.PanelControl1.Controls.Add(Me.lblSQLDownload_Done)
        Me.PanelControl1.Controls.Add(Me.lblDocService)
        Me.PanelControl1.Controls.Add(Me.lblFail)
        Me.PanelControl1.Controls.Add(Me.lblDatabase_msg)
        Me.PanelControl1.Controls.Add(Me.PEWSearch_Process)
        Me.PanelControl1.Controls.Add(Me.lblDatabase)
        Me.PanelControl1.Controls.Add(Me.peDocsService_Process)
        Me.PanelControl1.Controls.Add(Me.peDatabase_Process)
        Me.PanelControl1.Controls.Add(Me.lblWsearch)
        Me.PanelControl1.Controls.Add(Me.lblSuccess)
        Me.PanelControl1.Controls.Add(Me.btnOk)
        Me.PanelControl1.Controls.Add(Me.lblpercentage)
        Me.PanelControl1.Controls.Add(Me.PEWSearch_Image1)
        Me.PanelControl1.Controls.Add(Me.peDatabase_Image)
        Me.PanelControl1.Controls.Add(Me.PEWsearch_Image)
        Me.PanelControl1.Controls.Add(Me.lblDatabase_dot)
        Me.PanelControl1.Controls.Add(Me.peDocsService_Image)
        Me.PanelControl1.Controls.Add(Me.lblDocService_dot)
        Me.PanelControl1.Controls.Add(Me.lblWsearch_done)
        Me.PanelControl1.Controls.Add(Me.lblWsearch_dot)
        Me.PanelControl1.Controls.Add(Me.lblDocService_done)
        Me.PanelControl1.Controls.Add(Me.lblDatabase_Done)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelControl1.Location = New System.Drawing.Point(177, 5)
        Me.PanelControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelControl1.Size = New System.Drawing.Size(435, 378)
        Me.PanelControl1.TabIndex = 27
        '
        'lblSQLDownload_Per
        '
        Me.lblSQLDownload_Per.Location = New System.Drawing.Point(325, 6)
        Me.lblSQLDownload_Per.Name = "lblSQLDownload_Per"
        Me.lblSQLDownload_Per.Size = New System.Drawing.Size(27, 13)
        Me.lblSQLDownload_Per.TabIndex = 34
        Me.lblSQLDownload_Per.Text = "         "
        Me.lblSQLDownload_Per.Visible = False
        '
        'lblSQLDownload_msg
        '
        Me.lblSQLDownload_msg.Location = New System.Drawing.Point(111, 21)
        Me.lblSQLDownload_msg.Name = "lblSQLDownload_msg"
        Me.lblSQLDownload_msg.Size = New System.Drawing.Size(242, 13)
        Me.lblSQLDownload_msg.TabIndex = 33
        Me.lblSQLDownload_msg.Text = "Please wait... this process usually takes some time"
        Me.lblSQLDownload_msg.Visible = False
        '
        'lblSQLDownload
        '
        Me.lblSQLDownload.Location = New System.Drawing.Point(111, 4)
        Me.lblSQLDownload.Name = "lblSQLDownload"
        Me.lblSQLDownload.Size = New System.Drawing.Size(169, 13)
        Me.lblSQLDownload.TabIndex = 28
        Me.lblSQLDownload.Text = "Downloading SQLExpress database"
        Me.lblSQLDownload.Visible = False
        '
        'peSQLDownload_Process
        '
        Me.peSQLDownload_Process.EditValue = My.Resources.Resources.rotate
        Me.peSQLDownload_Process.Location = New System.Drawing.Point(45, 6)
        Me.peSQLDownload_Process.Name = "peSQLDownload_Process"
        Me.peSQLDownload_Process.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peSQLDownload_Process.Properties.Appearance.Options.UseBackColor = True
        Me.peSQLDownload_Process.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peSQLDownload_Process.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.peSQLDownload_Process.Size = New System.Drawing.Size(25, 28)
        Me.peSQLDownload_Process.TabIndex = 32
        Me.peSQLDownload_Process.Visible = False
        '
        'peSQLDownload_Image
        '
        Me.peSQLDownload_Image.EditValue = My.Resources.Resources.tick
        Me.peSQLDownload_Image.Location = New System.Drawing.Point(76, 9)
        Me.peSQLDownload_Image.Name = "peSQLDownload_Image"
        Me.peSQLDownload_Image.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peSQLDownload_Image.Properties.Appearance.Options.UseBackColor = True
        Me.peSQLDownload_Image.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peSQLDownload_Image.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.peSQLDownload_Image.Size = New System.Drawing.Size(22, 13)
        Me.peSQLDownload_Image.TabIndex = 29
        Me.peSQLDownload_Image.Visible = False
        '
        'lblSQLDownload_dot
        '
        Me.lblSQLDownload_dot.Location = New System.Drawing.Point(281, 4)
        Me.lblSQLDownload_dot.Name = "lblSQLDownload_dot"
        Me.lblSQLDownload_dot.Size = New System.Drawing.Size(12, 13)
        Me.lblSQLDownload_dot.TabIndex = 30
        Me.lblSQLDownload_dot.Text = "..."
        Me.lblSQLDownload_dot.Visible = False
        '
        'lblSQLDownload_Done
        '
        Me.lblSQLDownload_Done.Appearance.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblSQLDownload_Done.Appearance.Options.UseForeColor = True
        Me.lblSQLDownload_Done.Location = New System.Drawing.Point(295, 4)
        Me.lblSQLDownload_Done.Name = "lblSQLDownload_Done"
        Me.lblSQLDownload_Done.Size = New System.Drawing.Size(25, 13)
        Me.lblSQLDownload_Done.TabIndex = 31
        Me.lblSQLDownload_Done.Text = "Done"
        Me.lblSQLDownload_Done.Visible = False
        '
        'lblFail
        '
        Me.lblFail.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblFail.Appearance.Options.UseFont = True
        Me.lblFail.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblFail.Location = New System.Drawing.Point(8, 215)
        Me.lblFail.Name = "lblFail"
        Me.lblFail.Size = New System.Drawing.Size(421, 43)
        Me.lblFail.TabIndex = 27
        Me.lblFail.Text = "Melranex configuration failed. Please send the following log file to support."
        Me.lblFail.Visible = False
        '
        'peDatabase_Process
        '
        Me.peDatabase_Process.EditValue = My.Resources.Resources.rotate
        Me.peDatabase_Process.Location = New System.Drawing.Point(45, 39)
        Me.peDatabase_Process.Name = "peDatabase_Process"
        Me.peDatabase_Process.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peDatabase_Process.Properties.Appearance.Options.UseBackColor = True
        Me.peDatabase_Process.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peDatabase_Process.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.peDatabase_Process.Size = New System.Drawing.Size(25, 28)
        Me.peDatabase_Process.TabIndex = 24
        Me.peDatabase_Process.Visible = False
        '
        'PEWSearch_Image1
        '
        Me.PEWSearch_Image1.EditValue = My.Resources.Resources.warning_16x16
        Me.PEWSearch_Image1.Location = New System.Drawing.Point(80, 164)
        Me.PEWSearch_Image1.Name = "PEWSearch_Image1"
        Me.PEWSearch_Image1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PEWSearch_Image1.Properties.Appearance.Options.UseBackColor = True
        Me.PEWSearch_Image1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PEWSearch_Image1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.PEWSearch_Image1.Size = New System.Drawing.Size(22, 13)
        Me.PEWSearch_Image1.TabIndex = 20
        Me.PEWSearch_Image1.Visible = False
        '
        'peDatabase_Image
        '
        Me.peDatabase_Image.EditValue = My.Resources.Resources.tick
        Me.peDatabase_Image.Location = New System.Drawing.Point(76, 42)
        Me.peDatabase_Image.Name = "peDatabase_Image"
        Me.peDatabase_Image.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peDatabase_Image.Properties.Appearance.Options.UseBackColor = True
        Me.peDatabase_Image.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peDatabase_Image.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.peDatabase_Image.Size = New System.Drawing.Size(22, 13)
        Me.peDatabase_Image.TabIndex = 9
        Me.peDatabase_Image.Visible = False
        '
        'PEWsearch_Image
        '
        Me.PEWsearch_Image.EditValue = My.Resources.Resources.tick
        Me.PEWsearch_Image.Location = New System.Drawing.Point(80, 165)
        Me.PEWsearch_Image.Name = "PEWsearch_Image"
        Me.PEWsearch_Image.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PEWsearch_Image.Properties.Appearance.Options.UseBackColor = True
        Me.PEWsearch_Image.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PEWsearch_Image.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.PEWsearch_Image.Size = New System.Drawing.Size(22, 13)
        Me.PEWsearch_Image.TabIndex = 19
        Me.PEWsearch_Image.Visible = False
        '
        'peDocsService_Image
        '
        Me.peDocsService_Image.EditValue = My.Resources.Resources.tick
        Me.peDocsService_Image.Location = New System.Drawing.Point(80, 105)
        Me.peDocsService_Image.Name = "peDocsService_Image"
        Me.peDocsService_Image.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peDocsService_Image.Properties.Appearance.Options.UseBackColor = True
        Me.peDocsService_Image.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peDocsService_Image.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.peDocsService_Image.Size = New System.Drawing.Size(22, 13)
        Me.peDocsService_Image.TabIndex = 18
        Me.peDocsService_Image.Visible = False
        '
        'pnlLeft
        '
        Me.pnlLeft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlLeft.Controls.Add(Me.peLeft)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(5, 5)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(168, 378)
        Me.pnlLeft.TabIndex = 28
        '
        'peLeft
        '
        Me.peLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.peLeft.EditValue = My.Resources.Resources.Banner
        Me.peLeft.Location = New System.Drawing.Point(2, 2)
        Me.peLeft.Name = "peLeft"
        Me.peLeft.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peLeft.Size = New System.Drawing.Size(164, 374)
        Me.peLeft.TabIndex = 0
        '
        'setupStatus
        '
        Me.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(617, 388)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "setupStatus"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melranex - Configuration Progress"
        Me.TopMost = True
        CType(Me.peDocsService_Process.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PEWSearch_Process.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.peSQLDownload_Process.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.peSQLDownload_Image.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.peDatabase_Process.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PEWSearch_Image1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.peDatabase_Image.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PEWsearch_Image.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.peDocsService_Image.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLeft.ResumeLayout(False)
        CType(Me.peLeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDatabase As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocService As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWsearch As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSuccess As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblpercentage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents peDatabase_Image As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblDatabase_dot As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocService_dot As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWsearch_dot As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDatabase_Done As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocService_done As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWsearch_done As DevExpress.XtraEditors.LabelControl
    Friend WithEvents peDocsService_Image As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PEWsearch_Image As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PEWSearch_Image1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents lblDatabase_msg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents peDatabase_Process As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents peDocsService_Process As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PEWSearch_Process As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblFail As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSQLDownload_msg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSQLDownload As DevExpress.XtraEditors.LabelControl
    Friend WithEvents peSQLDownload_Process As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents peSQLDownload_Image As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblSQLDownload_dot As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSQLDownload_Done As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSQLDownload_Per As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlLeft As DevExpress.XtraEditors.PanelControl
    Friend WithEvents peLeft As DevExpress.XtraEditors.PictureEdit
End Class
