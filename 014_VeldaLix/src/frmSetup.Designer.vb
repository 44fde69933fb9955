<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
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
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.pnlDocs_Location = New DevExpress.XtraEditors.PanelControl()
        Me.pnl_docs_ws_se = New DevExpress.XtraEditors.PanelControl()
        Me.lbl_docs_ws_se = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.lblRepLocation = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.btnDocs_LocationBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlDocs_Path = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDocs_Location = New DevExpress.XtraEditors.TextEdit()
        Me.lbl_docs_ws = New DevExpress.XtraEditors.LabelControl()
        Me.pnl_docs_ws = New DevExpress.XtraEditors.PanelControl()
        Me.rg_docs_wc = New DevExpress.XtraEditors.RadioGroup()
        Me.lbl_docs_ws_wc = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_docs_wc_dwn = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlLeft = New DevExpress.XtraEditors.PanelControl()
        Me.peLeft = New DevExpress.XtraEditors.PictureEdit()
        CType(Me.pnlDocs_Location, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocs_Location.SuspendLayout()
        CType(Me.pnl_docs_ws_se, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_docs_ws_se.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.pnlDocs_Path, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocs_Path.SuspendLayout()
        CType(Me.txtDocs_Location.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnl_docs_ws, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_docs_ws.SuspendLayout()
        CType(Me.rg_docs_wc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLeft.SuspendLayout()
        CType(Me.peLeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlDocs_Location
        '
        Me.pnlDocs_Location.Controls.Add(Me.pnl_docs_ws_se)
        Me.pnlDocs_Location.Controls.Add(Me.LabelControl13)
        Me.pnlDocs_Location.Controls.Add(Me.lblRepLocation)
        Me.pnlDocs_Location.Controls.Add(Me.PanelControl1)
        Me.pnlDocs_Location.Controls.Add(Me.lbl_docs_ws)
        Me.pnlDocs_Location.Controls.Add(Me.pnl_docs_ws)
        Me.pnlDocs_Location.Location = New System.Drawing.Point(168, 36)
        Me.pnlDocs_Location.Name = "pnlDocs_Location"
        Me.pnlDocs_Location.Size = New System.Drawing.Size(425, 312)
        Me.pnlDocs_Location.TabIndex = 1
        '
        'pnl_docs_ws_se
        '
        Me.pnl_docs_ws_se.Controls.Add(Me.lbl_docs_ws_se)
        Me.pnl_docs_ws_se.Location = New System.Drawing.Point(10, 175)
        Me.pnl_docs_ws_se.Name = "pnl_docs_ws_se"
        Me.pnl_docs_ws_se.Size = New System.Drawing.Size(407, 33)
        Me.pnl_docs_ws_se.TabIndex = 27
        '
        'lbl_docs_ws_se
        '
        Me.lbl_docs_ws_se.Location = New System.Drawing.Point(7, 9)
        Me.lbl_docs_ws_se.Name = "lbl_docs_ws_se"
        Me.lbl_docs_ws_se.Size = New System.Drawing.Size(394, 13)
        Me.lbl_docs_ws_se.TabIndex = 26
        Me.lbl_docs_ws_se.Text = "Search engine component already installed and active. No further action required."
        '
        'LabelControl13
        '
        Me.LabelControl13.AllowHtmlString = True
        Me.LabelControl13.Location = New System.Drawing.Point(9, 3)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(385, 14)
        Me.LabelControl13.TabIndex = 12
        Me.LabelControl13.Text = "Select following options and click on proceed to start this one time configuratio" & _
            "n."
        '
        'lblRepLocation
        '
        Me.lblRepLocation.AllowHtmlString = True
        Me.lblRepLocation.Location = New System.Drawing.Point(9, 29)
        Me.lblRepLocation.Name = "lblRepLocation"
        Me.lblRepLocation.Size = New System.Drawing.Size(116, 14)
        Me.lblRepLocation.TabIndex = 24
        Me.lblRepLocation.Text = "<b>Repository Location:</b>"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LabelControl9)
        Me.PanelControl1.Controls.Add(Me.LabelControl11)
        Me.PanelControl1.Controls.Add(Me.btnDocs_LocationBrowse)
        Me.PanelControl1.Controls.Add(Me.pnlDocs_Path)
        Me.PanelControl1.Location = New System.Drawing.Point(7, 49)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(410, 99)
        Me.PanelControl1.TabIndex = 20
        '
        'LabelControl9
        '
        Me.LabelControl9.AllowHtmlString = True
        Me.LabelControl9.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl9.Location = New System.Drawing.Point(16, 54)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(381, 34)
        Me.LabelControl9.TabIndex = 11
        Me.LabelControl9.Text = "<I>Note: It is possible to place the repository on network (for domain based netw" & _
            "orks) from Tools > Advanced Settings > Repository Settings node later.</I>"
        '
        'LabelControl11
        '
        Me.LabelControl11.AllowHtmlString = True
        Me.LabelControl11.Location = New System.Drawing.Point(8, 5)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(361, 14)
        Me.LabelControl11.TabIndex = 10
        Me.LabelControl11.Text = "Select repository folder location for storing files to be imported in Melranex"
        '
        'btnDocs_LocationBrowse
        '
        Me.btnDocs_LocationBrowse.Location = New System.Drawing.Point(368, 23)
        Me.btnDocs_LocationBrowse.Name = "btnDocs_LocationBrowse"
        Me.btnDocs_LocationBrowse.Size = New System.Drawing.Size(25, 20)
        Me.btnDocs_LocationBrowse.TabIndex = 8
        Me.btnDocs_LocationBrowse.Text = "..."
        '
        'pnlDocs_Path
        '
        Me.pnlDocs_Path.Controls.Add(Me.LabelControl10)
        Me.pnlDocs_Path.Controls.Add(Me.txtDocs_Location)
        Me.pnlDocs_Path.Location = New System.Drawing.Point(8, 22)
        Me.pnlDocs_Path.Name = "pnlDocs_Path"
        Me.pnlDocs_Path.Size = New System.Drawing.Size(355, 22)
        Me.pnlDocs_Path.TabIndex = 9
        Me.pnlDocs_Path.TabStop = True
        '
        'LabelControl10
        '
        Me.LabelControl10.AllowHtmlString = True
        Me.LabelControl10.Location = New System.Drawing.Point(279, 4)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(68, 14)
        Me.LabelControl10.TabIndex = 5
        Me.LabelControl10.Text = "\<b>DVPro Data</b>"
        '
        'txtDocs_Location
        '
        Me.txtDocs_Location.EditValue = "C:\"
        Me.txtDocs_Location.Location = New System.Drawing.Point(2, 2)
        Me.txtDocs_Location.Name = "txtDocs_Location"
        Me.txtDocs_Location.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDocs_Location.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDocs_Location.Size = New System.Drawing.Size(350, 18)
        Me.txtDocs_Location.TabIndex = 0
        '
        'lbl_docs_ws
        '
        Me.lbl_docs_ws.AllowHtmlString = True
        Me.lbl_docs_ws.Location = New System.Drawing.Point(9, 157)
        Me.lbl_docs_ws.Name = "lbl_docs_ws"
        Me.lbl_docs_ws.Size = New System.Drawing.Size(130, 14)
        Me.lbl_docs_ws.TabIndex = 17
        Me.lbl_docs_ws.Text = "<b>Full Text Search Engine</b>"
        '
        'pnl_docs_ws
        '
        Me.pnl_docs_ws.Controls.Add(Me.rg_docs_wc)
        Me.pnl_docs_ws.Controls.Add(Me.lbl_docs_ws_wc)
        Me.pnl_docs_ws.Controls.Add(Me.lbl_docs_wc_dwn)
        Me.pnl_docs_ws.Location = New System.Drawing.Point(10, 175)
        Me.pnl_docs_ws.Name = "pnl_docs_ws"
        Me.pnl_docs_ws.Size = New System.Drawing.Size(407, 129)
        Me.pnl_docs_ws.TabIndex = 23
        '
        'rg_docs_wc
        '
        Me.rg_docs_wc.EditValue = True
        Me.rg_docs_wc.Location = New System.Drawing.Point(8, 55)
        Me.rg_docs_wc.Name = "rg_docs_wc"
        Me.rg_docs_wc.Properties.AllowFocused = False
        Me.rg_docs_wc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rg_docs_wc.Properties.Appearance.Options.UseBackColor = True
        Me.rg_docs_wc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rg_docs_wc.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Yes"), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "No, not now"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Never", "Do not remind me again.")})
        Me.rg_docs_wc.Size = New System.Drawing.Size(151, 65)
        Me.rg_docs_wc.TabIndex = 22
        '
        'lbl_docs_ws_wc
        '
        Me.lbl_docs_ws_wc.Appearance.Options.UseTextOptions = True
        Me.lbl_docs_ws_wc.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lbl_docs_ws_wc.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lbl_docs_ws_wc.Location = New System.Drawing.Point(8, 5)
        Me.lbl_docs_ws_wc.Name = "lbl_docs_ws_wc"
        Me.lbl_docs_ws_wc.Padding = New System.Windows.Forms.Padding(2)
        Me.lbl_docs_ws_wc.Size = New System.Drawing.Size(348, 30)
        Me.lbl_docs_ws_wc.TabIndex = 20
        Me.lbl_docs_ws_wc.Text = "Melranex did not find the OS search engine component required to perform content" & _
            " based full text search."
        '
        'lbl_docs_wc_dwn
        '
        Me.lbl_docs_wc_dwn.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lbl_docs_wc_dwn.Location = New System.Drawing.Point(7, 39)
        Me.lbl_docs_wc_dwn.Name = "lbl_docs_wc_dwn"
        Me.lbl_docs_wc_dwn.Size = New System.Drawing.Size(265, 13)
        Me.lbl_docs_wc_dwn.TabIndex = 21
        Me.lbl_docs_wc_dwn.Text = " Would you like to automatically download and install it?"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.LabelControl12.Appearance.Options.UseBackColor = True
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Appearance.Options.UseTextOptions = True
        Me.LabelControl12.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl12.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl12.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.LabelControl12.Location = New System.Drawing.Point(166, 0)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Padding = New System.Windows.Forms.Padding(2)
        Me.LabelControl12.Size = New System.Drawing.Size(430, 31)
        Me.LabelControl12.TabIndex = 25
        Me.LabelControl12.Text = " Welcome to Melranex Configuration"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(438, 355)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "&Proceed"
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.Location = New System.Drawing.Point(517, 355)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(73, 21)
        Me.btncancel.TabIndex = 4
        Me.btncancel.Text = "&Cancel"
        '
        'pnlLeft
        '
        Me.pnlLeft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlLeft.Controls.Add(Me.peLeft)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(166, 382)
        Me.pnlLeft.TabIndex = 6
        '
        'peLeft
        '
        Me.peLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.peLeft.EditValue = My.Resources.Resources.Banner
        Me.peLeft.Location = New System.Drawing.Point(2, 2)
        Me.peLeft.Name = "peLeft"
        Me.peLeft.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peLeft.Size = New System.Drawing.Size(162, 378)
        Me.peLeft.TabIndex = 0
        '
        'frmSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 382)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.LabelControl12)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.pnlDocs_Location)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.LookAndFeel.SkinName = "iMaginary"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melranex - Initial Configuration"
        CType(Me.pnlDocs_Location, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocs_Location.ResumeLayout(False)
        Me.pnlDocs_Location.PerformLayout()
        CType(Me.pnl_docs_ws_se, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_docs_ws_se.ResumeLayout(False)
        Me.pnl_docs_ws_se.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.pnlDocs_Path, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocs_Path.ResumeLayout(False)
        Me.pnlDocs_Path.PerformLayout()
        CType(Me.txtDocs_Location.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnl_docs_ws, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_docs_ws.ResumeLayout(False)
        Me.pnl_docs_ws.PerformLayout()
        CType(Me.rg_docs_wc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLeft.ResumeLayout(False)
        CType(Me.peLeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents pnlDocs_Location As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnDocs_LocationBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlDocs_Path As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtDocs_Location As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbl_docs_ws As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnl_docs_ws As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rg_docs_wc As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lbl_docs_ws_wc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbl_docs_wc_dwn As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRepLocation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbl_docs_ws_se As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlLeft As DevExpress.XtraEditors.PanelControl
    Friend WithEvents peLeft As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pnl_docs_ws_se As DevExpress.XtraEditors.PanelControl
End Class
