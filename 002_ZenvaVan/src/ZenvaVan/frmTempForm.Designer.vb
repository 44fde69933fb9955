Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTempForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdImport As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTempForm))
        Me.defLookFeelLogin = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.cmdImport = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton
        Me.HyperLinkEdit1 = New DevExpress.XtraEditors.HyperLinkEdit
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.chkAlertOCR = New DevExpress.XtraEditors.CheckEdit
        Me.txtTO = New DevExpress.XtraEditors.MemoEdit
        Me.chkAlertResetPwd = New DevExpress.XtraEditors.CheckEdit
        Me.chkAlertServiceDown = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.txtExpDocCount = New DevExpress.XtraEditors.TextEdit
        Me.chkAlertExport = New DevExpress.XtraEditors.CheckEdit
        Me.chkAlertOptimize = New DevExpress.XtraEditors.CheckEdit
        Me.chkAlertSchdBkpFailure = New DevExpress.XtraEditors.CheckEdit
        Me.chkAlertSchdBkp = New DevExpress.XtraEditors.CheckEdit
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.LayoutView1 = New DevExpress.XtraGrid.Views.Layout.LayoutView
        Me.LayoutViewCard1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton
        Me.CheckEdit5 = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.chkEnabledSSL = New DevExpress.XtraEditors.CheckEdit
        Me.btnUseDefault = New DevExpress.XtraEditors.SimpleButton
        Me.btnTest = New DevExpress.XtraEditors.SimpleButton
        Me.txtSenderEmailAddress = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.txtPwd = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.txtPortNo = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.txtSMTPName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.SimpleButton11 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton10 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton7 = New DevExpress.XtraEditors.SimpleButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit
        Me.lstIcon = New DevExpress.XtraEditors.ImageListBoxControl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.SimpleButton8 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton9 = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl
        Me.SimpleButton14 = New DevExpress.XtraEditors.SimpleButton
        Me.btnRedSize = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl6 = New DevExpress.XtraEditors.PanelControl
        Me.SimpleButton13 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton12 = New DevExpress.XtraEditors.SimpleButton
        Me.btnProfprop = New DevExpress.XtraEditors.SimpleButton
        Me.imglstMain = New DevExpress.Utils.ImageCollection(Me.components)
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.HyperLinkEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertResetPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertServiceDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExpDocCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertOptimize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertSchdBkpFailure.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertSchdBkp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.chkEnabledSSL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSenderEmailAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPortNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSMTPName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(3, 5)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(106, 32)
        Me.cmdImport.TabIndex = 0
        Me.cmdImport.Text = "Import [Alex]"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(3, 43)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(148, 32)
        Me.SimpleButton1.TabIndex = 1
        Me.SimpleButton1.Text = "Email Alert View [Jordan]"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Location = New System.Drawing.Point(3, 81)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(177, 32)
        Me.SimpleButton2.TabIndex = 2
        Me.SimpleButton2.Text = "Start EmailAlert Service [Jordan]"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(188, 83)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(55, 21)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "600"
        '
        'SimpleButton3
        '
        Me.SimpleButton3.Location = New System.Drawing.Point(3, 119)
        Me.SimpleButton3.Name = "SimpleButton3"
        Me.SimpleButton3.Size = New System.Drawing.Size(177, 32)
        Me.SimpleButton3.TabIndex = 4
        Me.SimpleButton3.Text = "Start EmailAlert Send [Jordan]"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.SimpleButton6)
        Me.PanelControl1.Controls.Add(Me.HyperLinkEdit1)
        Me.PanelControl1.Controls.Add(Me.LabelControl8)
        Me.PanelControl1.Controls.Add(Me.chkAlertOCR)
        Me.PanelControl1.Controls.Add(Me.txtTO)
        Me.PanelControl1.Controls.Add(Me.chkAlertResetPwd)
        Me.PanelControl1.Controls.Add(Me.chkAlertServiceDown)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.txtExpDocCount)
        Me.PanelControl1.Controls.Add(Me.chkAlertExport)
        Me.PanelControl1.Controls.Add(Me.chkAlertOptimize)
        Me.PanelControl1.Controls.Add(Me.chkAlertSchdBkpFailure)
        Me.PanelControl1.Controls.Add(Me.chkAlertSchdBkp)
        Me.PanelControl1.Location = New System.Drawing.Point(280, 1)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(467, 268)
        Me.PanelControl1.TabIndex = 5
        '
        'SimpleButton6
        '
        Me.SimpleButton6.Location = New System.Drawing.Point(275, 156)
        Me.SimpleButton6.Name = "SimpleButton6"
        Me.SimpleButton6.Size = New System.Drawing.Size(133, 49)
        Me.SimpleButton6.TabIndex = 8
        Me.SimpleButton6.Text = "Save Email option Settings"
        '
        'HyperLinkEdit1
        '
        Me.HyperLinkEdit1.EditValue = "Send messsage to all Melranex users"
        Me.HyperLinkEdit1.Location = New System.Drawing.Point(28, 175)
        Me.HyperLinkEdit1.Name = "HyperLinkEdit1"
        Me.HyperLinkEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HyperLinkEdit1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HyperLinkEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.HyperLinkEdit1.Properties.Appearance.Options.UseFont = True
        Me.HyperLinkEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HyperLinkEdit1.Size = New System.Drawing.Size(241, 18)
        Me.HyperLinkEdit1.TabIndex = 11
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(44, 199)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(187, 13)
        Me.LabelControl8.TabIndex = 7
        Me.LabelControl8.Text = "Send Email alerts to following receipent"
        '
        'chkAlertOCR
        '
        Me.chkAlertOCR.Location = New System.Drawing.Point(25, 150)
        Me.chkAlertOCR.Name = "chkAlertOCR"
        Me.chkAlertOCR.Properties.Caption = "File not OCRed"
        Me.chkAlertOCR.Size = New System.Drawing.Size(98, 19)
        Me.chkAlertOCR.TabIndex = 10
        '
        'txtTO
        '
        Me.txtTO.Location = New System.Drawing.Point(28, 218)
        Me.txtTO.Name = "txtTO"
        Me.txtTO.Size = New System.Drawing.Size(307, 37)
        Me.txtTO.TabIndex = 0
        '
        'chkAlertResetPwd
        '
        Me.chkAlertResetPwd.Location = New System.Drawing.Point(22, 125)
        Me.chkAlertResetPwd.Name = "chkAlertResetPwd"
        Me.chkAlertResetPwd.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertResetPwd.Properties.Appearance.Options.UseFont = True
        Me.chkAlertResetPwd.Properties.Caption = "Send new password to user on his/her email at the time of password reset by admin"
        Me.chkAlertResetPwd.Size = New System.Drawing.Size(445, 19)
        Me.chkAlertResetPwd.TabIndex = 9
        '
        'chkAlertServiceDown
        '
        Me.chkAlertServiceDown.Location = New System.Drawing.Point(22, 100)
        Me.chkAlertServiceDown.Name = "chkAlertServiceDown"
        Me.chkAlertServiceDown.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertServiceDown.Properties.Appearance.Options.UseFont = True
        Me.chkAlertServiceDown.Properties.Caption = "When Server or Indexing service down"
        Me.chkAlertServiceDown.Size = New System.Drawing.Size(247, 19)
        Me.chkAlertServiceDown.TabIndex = 8
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(237, 77)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(148, 13)
        Me.LabelControl2.TabIndex = 7
        Me.LabelControl2.Text = "documents exported at a time."
        '
        'txtExpDocCount
        '
        Me.txtExpDocCount.Location = New System.Drawing.Point(193, 74)
        Me.txtExpDocCount.Name = "txtExpDocCount"
        Me.txtExpDocCount.Size = New System.Drawing.Size(38, 20)
        Me.txtExpDocCount.TabIndex = 5
        '
        'chkAlertExport
        '
        Me.chkAlertExport.Location = New System.Drawing.Point(22, 75)
        Me.chkAlertExport.Name = "chkAlertExport"
        Me.chkAlertExport.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertExport.Properties.Appearance.Options.UseFont = True
        Me.chkAlertExport.Properties.Caption = "Alert me when more than"
        Me.chkAlertExport.Size = New System.Drawing.Size(165, 19)
        Me.chkAlertExport.TabIndex = 3
        '
        'chkAlertOptimize
        '
        Me.chkAlertOptimize.Location = New System.Drawing.Point(22, 53)
        Me.chkAlertOptimize.Name = "chkAlertOptimize"
        Me.chkAlertOptimize.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertOptimize.Properties.Appearance.Options.UseFont = True
        Me.chkAlertOptimize.Properties.Caption = "Optimization"
        Me.chkAlertOptimize.Size = New System.Drawing.Size(98, 19)
        Me.chkAlertOptimize.TabIndex = 2
        '
        'chkAlertSchdBkpFailure
        '
        Me.chkAlertSchdBkpFailure.Location = New System.Drawing.Point(65, 32)
        Me.chkAlertSchdBkpFailure.Name = "chkAlertSchdBkpFailure"
        Me.chkAlertSchdBkpFailure.Properties.Caption = "On failure only"
        Me.chkAlertSchdBkpFailure.Size = New System.Drawing.Size(145, 19)
        Me.chkAlertSchdBkpFailure.TabIndex = 1
        '
        'chkAlertSchdBkp
        '
        Me.chkAlertSchdBkp.Location = New System.Drawing.Point(22, 14)
        Me.chkAlertSchdBkp.Name = "chkAlertSchdBkp"
        Me.chkAlertSchdBkp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAlertSchdBkp.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertSchdBkp.Properties.Appearance.Options.UseBackColor = True
        Me.chkAlertSchdBkp.Properties.Appearance.Options.UseFont = True
        Me.chkAlertSchdBkp.Properties.Caption = "Schedule  Bakcup status"
        Me.chkAlertSchdBkp.Size = New System.Drawing.Size(165, 19)
        Me.chkAlertSchdBkp.TabIndex = 0
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Controls.Add(Me.GridControl1)
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(3, 3)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(275, 165)
        Me.XtraScrollableControl1.TabIndex = 32
        '
        'GridControl1
        '
        Me.GridControl1.Location = New System.Drawing.Point(3, 3)
        Me.GridControl1.MainView = Me.LayoutView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(253, 39)
        Me.GridControl1.TabIndex = 30
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.LayoutView1})
        '
        'LayoutView1
        '
        Me.LayoutView1.ActiveFilterEnabled = False
        Me.LayoutView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LayoutView1.CardMinSize = New System.Drawing.Size(20, 20)
        Me.LayoutView1.DetailHeight = 50
        Me.LayoutView1.GridControl = Me.GridControl1
        Me.LayoutView1.Name = "LayoutView1"
        Me.LayoutView1.OptionsBehavior.Editable = False
        Me.LayoutView1.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.LayoutView1.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.LayoutView1.OptionsHeaderPanel.ShowPanButton = False
        Me.LayoutView1.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
        Me.LayoutView1.OptionsView.AllowHotTrackFields = False
        Me.LayoutView1.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.LayoutView1.OptionsView.ShowCardCaption = False
        Me.LayoutView1.OptionsView.ShowCardExpandButton = False
        Me.LayoutView1.OptionsView.ShowCardLines = False
        Me.LayoutView1.OptionsView.ShowFieldHints = False
        Me.LayoutView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.LayoutView1.OptionsView.ShowHeaderPanel = False
        Me.LayoutView1.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.LayoutView1.TemplateCard = Me.LayoutViewCard1
        '
        'LayoutViewCard1
        '
        Me.LayoutViewCard1.ExpandButtonLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.LayoutViewCard1.GroupBordersVisible = False
        Me.LayoutViewCard1.Name = "layoutViewTemplateCard"
        Me.LayoutViewCard1.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Location = New System.Drawing.Point(212, 172)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(75, 25)
        Me.SimpleButton4.TabIndex = 12
        Me.SimpleButton4.Text = "Save SMTP"
        '
        'CheckEdit5
        '
        Me.CheckEdit5.Location = New System.Drawing.Point(101, 219)
        Me.CheckEdit5.Name = "CheckEdit5"
        Me.CheckEdit5.Properties.Caption = "Optimization"
        Me.CheckEdit5.Size = New System.Drawing.Size(98, 19)
        Me.CheckEdit5.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(115, 182)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl1.TabIndex = 6
        Me.LabelControl1.Text = "LabelControl1"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.Location = New System.Drawing.Point(157, 43)
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(106, 32)
        Me.SimpleButton5.TabIndex = 7
        Me.SimpleButton5.Text = "Load SMTP settings"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.CheckEdit1)
        Me.PanelControl2.Controls.Add(Me.SimpleButton4)
        Me.PanelControl2.Controls.Add(Me.chkEnabledSSL)
        Me.PanelControl2.Controls.Add(Me.btnUseDefault)
        Me.PanelControl2.Controls.Add(Me.btnTest)
        Me.PanelControl2.Controls.Add(Me.txtSenderEmailAddress)
        Me.PanelControl2.Controls.Add(Me.LabelControl5)
        Me.PanelControl2.Controls.Add(Me.txtPwd)
        Me.PanelControl2.Controls.Add(Me.LabelControl4)
        Me.PanelControl2.Controls.Add(Me.txtUserName)
        Me.PanelControl2.Controls.Add(Me.LabelControl3)
        Me.PanelControl2.Controls.Add(Me.txtPortNo)
        Me.PanelControl2.Controls.Add(Me.LabelControl6)
        Me.PanelControl2.Controls.Add(Me.txtSMTPName)
        Me.PanelControl2.Controls.Add(Me.LabelControl7)
        Me.PanelControl2.Location = New System.Drawing.Point(283, 288)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(464, 194)
        Me.PanelControl2.TabIndex = 8
        '
        'chkEnabledSSL
        '
        Me.chkEnabledSSL.Location = New System.Drawing.Point(110, 123)
        Me.chkEnabledSSL.Name = "chkEnabledSSL"
        Me.chkEnabledSSL.Properties.Caption = "Enable SSL/TLS"
        Me.chkEnabledSSL.Size = New System.Drawing.Size(98, 19)
        Me.chkEnabledSSL.TabIndex = 26
        '
        'btnUseDefault
        '
        Me.btnUseDefault.Location = New System.Drawing.Point(296, 41)
        Me.btnUseDefault.Name = "btnUseDefault"
        Me.btnUseDefault.Size = New System.Drawing.Size(75, 25)
        Me.btnUseDefault.TabIndex = 25
        Me.btnUseDefault.Text = "Use Default"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(296, 172)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(85, 25)
        Me.btnTest.TabIndex = 24
        Me.btnTest.Text = "&Test Account"
        '
        'txtSenderEmailAddress
        '
        Me.txtSenderEmailAddress.Location = New System.Drawing.Point(122, 146)
        Me.txtSenderEmailAddress.Name = "txtSenderEmailAddress"
        Me.txtSenderEmailAddress.Size = New System.Drawing.Size(259, 20)
        Me.txtSenderEmailAddress.TabIndex = 23
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(13, 49)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl5.TabIndex = 22
        Me.LabelControl5.Text = "Port No.:"
        '
        'txtPwd
        '
        Me.txtPwd.Location = New System.Drawing.Point(123, 97)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(259, 20)
        Me.txtPwd.TabIndex = 21
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(12, 149)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(107, 13)
        Me.LabelControl4.TabIndex = 20
        Me.LabelControl4.Text = "Sender Email Address:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(123, 71)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(259, 20)
        Me.txtUserName.TabIndex = 19
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(13, 100)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl3.TabIndex = 18
        Me.LabelControl3.Text = "Password:"
        '
        'txtPortNo
        '
        Me.txtPortNo.EditValue = "25"
        Me.txtPortNo.Location = New System.Drawing.Point(123, 42)
        Me.txtPortNo.Name = "txtPortNo"
        Me.txtPortNo.Size = New System.Drawing.Size(170, 20)
        Me.txtPortNo.TabIndex = 17
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(13, 74)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(56, 13)
        Me.LabelControl6.TabIndex = 16
        Me.LabelControl6.Text = "User Name:"
        '
        'txtSMTPName
        '
        Me.txtSMTPName.Location = New System.Drawing.Point(123, 16)
        Me.txtSMTPName.Name = "txtSMTPName"
        Me.txtSMTPName.Size = New System.Drawing.Size(259, 20)
        Me.txtSMTPName.TabIndex = 15
        '
        'LabelControl7
        '
        Me.LabelControl7.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl7.Location = New System.Drawing.Point(5, 19)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(112, 26)
        Me.LabelControl7.TabIndex = 14
        Me.LabelControl7.Text = "Outgoing Mail Server (SMTP Server):"
        '
        'SimpleButton11
        '
        Me.SimpleButton11.Location = New System.Drawing.Point(218, 179)
        Me.SimpleButton11.Name = "SimpleButton11"
        Me.SimpleButton11.Size = New System.Drawing.Size(55, 23)
        Me.SimpleButton11.TabIndex = 35
        Me.SimpleButton11.Text = "Remove"
        '
        'SimpleButton10
        '
        Me.SimpleButton10.Location = New System.Drawing.Point(155, 179)
        Me.SimpleButton10.Name = "SimpleButton10"
        Me.SimpleButton10.Size = New System.Drawing.Size(54, 23)
        Me.SimpleButton10.TabIndex = 34
        Me.SimpleButton10.Text = "Add"
        '
        'SimpleButton7
        '
        Me.SimpleButton7.Location = New System.Drawing.Point(3, 157)
        Me.SimpleButton7.Name = "SimpleButton7"
        Me.SimpleButton7.Size = New System.Drawing.Size(85, 25)
        Me.SimpleButton7.TabIndex = 25
        Me.SimpleButton7.Text = "&Test Account"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(124, 178)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(153, 90)
        Me.PictureBox1.TabIndex = 26
        Me.PictureBox1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Location = New System.Drawing.Point(188, 152)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
        Me.PictureEdit1.Size = New System.Drawing.Size(100, 94)
        Me.PictureEdit1.TabIndex = 27
        '
        'lstIcon
        '
        Me.lstIcon.Location = New System.Drawing.Point(4, 221)
        Me.lstIcon.Name = "lstIcon"
        Me.lstIcon.Size = New System.Drawing.Size(97, 31)
        Me.lstIcon.TabIndex = 28
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'SimpleButton8
        '
        Me.SimpleButton8.Location = New System.Drawing.Point(3, 188)
        Me.SimpleButton8.Name = "SimpleButton8"
        Me.SimpleButton8.Size = New System.Drawing.Size(85, 25)
        Me.SimpleButton8.TabIndex = 29
        Me.SimpleButton8.Text = "Watch Folder"
        '
        'SimpleButton9
        '
        Me.SimpleButton9.Location = New System.Drawing.Point(202, 252)
        Me.SimpleButton9.Name = "SimpleButton9"
        Me.SimpleButton9.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButton9.TabIndex = 31
        Me.SimpleButton9.Text = "SimpleButton9"
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.SimpleButton11)
        Me.PanelControl4.Controls.Add(Me.SimpleButton10)
        Me.PanelControl4.Controls.Add(Me.XtraScrollableControl1)
        Me.PanelControl4.Location = New System.Drawing.Point(4, 275)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(279, 207)
        Me.PanelControl4.TabIndex = 36
        '
        'PanelControl5
        '
        Me.PanelControl5.Controls.Add(Me.SimpleButton14)
        Me.PanelControl5.Controls.Add(Me.btnRedSize)
        Me.PanelControl5.Controls.Add(Me.PanelControl6)
        Me.PanelControl5.Controls.Add(Me.SimpleButton13)
        Me.PanelControl5.Controls.Add(Me.SimpleButton12)
        Me.PanelControl5.Controls.Add(Me.btnProfprop)
        Me.PanelControl5.Location = New System.Drawing.Point(753, 4)
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Size = New System.Drawing.Size(367, 478)
        Me.PanelControl5.TabIndex = 37
        '
        'SimpleButton14
        '
        Me.SimpleButton14.Location = New System.Drawing.Point(5, 297)
        Me.SimpleButton14.Name = "SimpleButton14"
        Me.SimpleButton14.Size = New System.Drawing.Size(53, 22)
        Me.SimpleButton14.TabIndex = 14
        Me.SimpleButton14.Text = "Taylor"
        '
        'btnRedSize
        '
        Me.btnRedSize.Location = New System.Drawing.Point(64, 8)
        Me.btnRedSize.Name = "btnRedSize"
        Me.btnRedSize.Size = New System.Drawing.Size(25, 25)
        Me.btnRedSize.TabIndex = 13
        Me.btnRedSize.Text = "-"
        '
        'PanelControl6
        '
        Me.PanelControl6.Location = New System.Drawing.Point(5, 74)
        Me.PanelControl6.Name = "PanelControl6"
        Me.PanelControl6.Size = New System.Drawing.Size(360, 210)
        Me.PanelControl6.TabIndex = 12
        '
        'SimpleButton13
        '
        Me.SimpleButton13.Location = New System.Drawing.Point(242, 8)
        Me.SimpleButton13.Name = "SimpleButton13"
        Me.SimpleButton13.Size = New System.Drawing.Size(53, 22)
        Me.SimpleButton13.TabIndex = 11
        Me.SimpleButton13.Text = "Cancel"
        '
        'SimpleButton12
        '
        Me.SimpleButton12.Location = New System.Drawing.Point(111, 5)
        Me.SimpleButton12.Name = "SimpleButton12"
        Me.SimpleButton12.Size = New System.Drawing.Size(53, 22)
        Me.SimpleButton12.TabIndex = 10
        Me.SimpleButton12.Text = "Save"
        '
        'btnProfprop
        '
        Me.btnProfprop.Location = New System.Drawing.Point(5, 8)
        Me.btnProfprop.Name = "btnProfprop"
        Me.btnProfprop.Size = New System.Drawing.Size(53, 22)
        Me.btnProfprop.TabIndex = 9
        Me.btnProfprop.Text = "Taylor"
        '
        'imglstMain
        '
        Me.imglstMain.ImageSize = New System.Drawing.Size(18, 18)
        Me.imglstMain.ImageStream = CType(resources.GetObject("imglstMain.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstMain.Images.SetKeyName(0, "FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(1, "FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(2, "doc_repositery2_16.png")
        Me.imglstMain.Images.SetKeyName(3, "desktop_16.png")
        Me.imglstMain.Images.SetKeyName(4, "drive_floppy_16.png")
        Me.imglstMain.Images.SetKeyName(5, "computer_18.png")
        Me.imglstMain.Images.SetKeyName(6, "mynetwork_16.png")
        Me.imglstMain.Images.SetKeyName(7, "upfolder_16.png")
        Me.imglstMain.Images.SetKeyName(8, "entirenetwork_16.png")
        Me.imglstMain.Images.SetKeyName(9, "microsoft_windows_network_16.png")
        Me.imglstMain.Images.SetKeyName(10, "entirenetwork_28.png")
        Me.imglstMain.Images.SetKeyName(11, "workgroup_16.png")
        Me.imglstMain.Images.SetKeyName(12, "mydocuments_16.png")
        Me.imglstMain.Images.SetKeyName(13, "drive_local_16.png")
        Me.imglstMain.Images.SetKeyName(14, "redlock_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(15, "redlock_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(16, "shared_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(17, "shared_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(18, "drive_network_16.png")
        Me.imglstMain.Images.SetKeyName(19, "greenlock_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(20, "greenock_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(21, "watch_folder.png")
        Me.imglstMain.Images.SetKeyName(22, "myComputer_18.png")
        '
        'CheckEdit1
        '
        Me.CheckEdit1.Location = New System.Drawing.Point(52, -2)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = "Enable Email Alert"
        Me.CheckEdit1.Size = New System.Drawing.Size(132, 19)
        Me.CheckEdit1.TabIndex = 27
        '
        'frmTempForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(1028, 489)
        Me.Controls.Add(Me.PanelControl5)
        Me.Controls.Add(Me.PanelControl4)
        Me.Controls.Add(Me.SimpleButton9)
        Me.Controls.Add(Me.SimpleButton8)
        Me.Controls.Add(Me.lstIcon)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.SimpleButton7)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.SimpleButton5)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.CheckEdit5)
        Me.Controls.Add(Me.SimpleButton3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.SimpleButton2)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.cmdImport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTempForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.HyperLinkEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertResetPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertServiceDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExpDocCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertOptimize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertSchdBkpFailure.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertSchdBkp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraScrollableControl1.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.chkEnabledSSL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSenderEmailAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPortNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSMTPName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkAlertSchdBkp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertOptimize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertSchdBkpFailure As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertServiceDown As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtExpDocCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkAlertExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckEdit5 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkAlertOCR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertResetPwd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents HyperLinkEdit1 As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkEnabledSSL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnUseDefault As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTest As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtSenderEmailAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPortNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSMTPName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTO As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents SimpleButton6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lstIcon As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents SimpleButton8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents LayoutView1 As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents LayoutViewCard1 As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents SimpleButton9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents SimpleButton11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnProfprop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton13 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton12 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl6 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnRedSize As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton14 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imglstMain As DevExpress.Utils.ImageCollection
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents defLookFeelLogin As DevExpress.LookAndFeel.DefaultLookAndFeel
End Class
End Namespace
