Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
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

    Friend WithEvents grpButton As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnPurchaseOnline As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTrail As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSupport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GrpActivation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpKey As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtStrKey As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpRegistration As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkAgree As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents chkAgree As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbOccuption As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbCountry As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblOccupation As System.Windows.Forms.Label
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblLname As System.Windows.Forms.Label
    Friend WithEvents txtLname As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblFName As System.Windows.Forms.Label
    Friend WithEvents txtFName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grpWelcome As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblTrialPeriod As System.Windows.Forms.Label
    Friend WithEvents lblTrialPeriod1 As System.Windows.Forms.Label
    Friend WithEvents cmbHere As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblHere As System.Windows.Forms.Label
    Friend WithEvents txtHere As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegister))
        Me.grpButton = New DevExpress.XtraEditors.GroupControl
        Me.btnSupport = New DevExpress.XtraEditors.SimpleButton
        Me.btnPurchaseOnline = New DevExpress.XtraEditors.SimpleButton
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnTrail = New DevExpress.XtraEditors.SimpleButton
        Me.GrpActivation = New DevExpress.XtraEditors.GroupControl
        Me.lblTrialPeriod1 = New System.Windows.Forms.Label
        Me.grpKey = New DevExpress.XtraEditors.GroupControl
        Me.txtStrKey = New DevExpress.XtraEditors.TextEdit
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.grpRegistration = New DevExpress.XtraEditors.GroupControl
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtHere = New DevExpress.XtraEditors.TextEdit
        Me.lblHere = New System.Windows.Forms.Label
        Me.cmbHere = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkAgree = New DevExpress.XtraEditors.HyperLinkEdit
        Me.chkAgree = New DevExpress.XtraEditors.CheckEdit
        Me.cmbOccuption = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbCountry = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblOccupation = New System.Windows.Forms.Label
        Me.lblCountry = New System.Windows.Forms.Label
        Me.lblLname = New System.Windows.Forms.Label
        Me.txtLname = New DevExpress.XtraEditors.TextEdit
        Me.lblEmail = New System.Windows.Forms.Label
        Me.lblFName = New System.Windows.Forms.Label
        Me.txtFName = New DevExpress.XtraEditors.TextEdit
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit
        Me.grpWelcome = New DevExpress.XtraEditors.GroupControl
        Me.lblTrialPeriod = New System.Windows.Forms.Label
        CType(Me.grpButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpButton.SuspendLayout()
        CType(Me.GrpActivation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpActivation.SuspendLayout()
        CType(Me.grpKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKey.SuspendLayout()
        CType(Me.txtStrKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRegistration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRegistration.SuspendLayout()
        CType(Me.txtHere.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHere.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkAgree.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAgree.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOccuption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWelcome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWelcome.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpButton
        '
        Me.grpButton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpButton.Controls.Add(Me.btnSupport)
        Me.grpButton.Controls.Add(Me.btnPurchaseOnline)
        Me.grpButton.Controls.Add(Me.btnOk)
        Me.grpButton.Controls.Add(Me.btnTrail)
        Me.grpButton.Location = New System.Drawing.Point(8, 353)
        Me.grpButton.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpButton.Name = "grpButton"
        Me.grpButton.ShowCaption = False
        Me.grpButton.Size = New System.Drawing.Size(475, 40)
        Me.grpButton.TabIndex = 21
        '
        'btnSupport
        '
        Me.btnSupport.Location = New System.Drawing.Point(216, 7)
        Me.btnSupport.Name = "btnSupport"
        Me.btnSupport.Size = New System.Drawing.Size(75, 25)
        Me.btnSupport.TabIndex = 2
        Me.btnSupport.Text = "&Support"
        Me.btnSupport.Visible = False
        '
        'btnPurchaseOnline
        '
        Me.btnPurchaseOnline.Location = New System.Drawing.Point(0, 7)
        Me.btnPurchaseOnline.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPurchaseOnline.Name = "btnPurchaseOnline"
        Me.btnPurchaseOnline.Size = New System.Drawing.Size(75, 25)
        Me.btnPurchaseOnline.TabIndex = 3
        Me.btnPurchaseOnline.Text = "&Get Key Now"
        Me.btnPurchaseOnline.Visible = False
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(302, 7)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&Next"
        '
        'btnTrail
        '
        Me.btnTrail.Location = New System.Drawing.Point(386, 7)
        Me.btnTrail.Name = "btnTrail"
        Me.btnTrail.Size = New System.Drawing.Size(80, 25)
        Me.btnTrail.TabIndex = 1
        Me.btnTrail.Text = "&Continue Trial"
        '
        'GrpActivation
        '
        Me.GrpActivation.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GrpActivation.Appearance.Options.UseBackColor = True
        Me.GrpActivation.BackgroundImage = CType(resources.GetObject("GrpActivation.BackgroundImage"), System.Drawing.Image)
        Me.GrpActivation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GrpActivation.Controls.Add(Me.lblTrialPeriod1)
        Me.GrpActivation.Controls.Add(Me.grpKey)
        Me.GrpActivation.Controls.Add(Me.btnClose)
        Me.GrpActivation.Controls.Add(Me.grpRegistration)
        Me.GrpActivation.Location = New System.Drawing.Point(0, 0)
        Me.GrpActivation.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GrpActivation.Name = "GrpActivation"
        Me.GrpActivation.ShowCaption = False
        Me.GrpActivation.Size = New System.Drawing.Size(483, 352)
        Me.GrpActivation.TabIndex = 0
        Me.GrpActivation.TabStop = True
        Me.GrpActivation.Visible = False
        '
        'lblTrialPeriod1
        '
        Me.lblTrialPeriod1.BackColor = System.Drawing.Color.Transparent
        Me.lblTrialPeriod1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrialPeriod1.ForeColor = System.Drawing.Color.White
        Me.lblTrialPeriod1.Location = New System.Drawing.Point(218, 310)
        Me.lblTrialPeriod1.Name = "lblTrialPeriod1"
        Me.lblTrialPeriod1.Size = New System.Drawing.Size(256, 24)
        Me.lblTrialPeriod1.TabIndex = 43
        Me.lblTrialPeriod1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpKey
        '
        Me.grpKey.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Appearance.Options.UseBackColor = True
        Me.grpKey.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpKey.AppearanceCaption.Options.UseFont = True
        Me.grpKey.Controls.Add(Me.txtStrKey)
        Me.grpKey.Location = New System.Drawing.Point(7, 54)
        Me.grpKey.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(470, 54)
        Me.grpKey.TabIndex = 0
        Me.grpKey.TabStop = True
        Me.grpKey.Text = "Activation Key"
        '
        'txtStrKey
        '
        Me.txtStrKey.EditValue = ""
        Me.txtStrKey.EnterMoveNextControl = True
        Me.txtStrKey.Location = New System.Drawing.Point(13, 25)
        Me.txtStrKey.Name = "txtStrKey"
        Me.txtStrKey.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStrKey.Properties.Appearance.Options.UseFont = True
        Me.txtStrKey.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStrKey.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtStrKey.Properties.MaxLength = 25
        Me.txtStrKey.Size = New System.Drawing.Size(444, 20)
        Me.txtStrKey.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Appearance.Options.UseFont = True
        Me.btnClose.Appearance.Options.UseForeColor = True
        Me.btnClose.Location = New System.Drawing.Point(423, -40)
        Me.btnClose.LookAndFeel.SkinName = "The Asphalt World"
        Me.btnClose.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(32, 40)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "X"
        '
        'grpRegistration
        '
        Me.grpRegistration.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpRegistration.AppearanceCaption.Options.UseFont = True
        Me.grpRegistration.Controls.Add(Me.Label2)
        Me.grpRegistration.Controls.Add(Me.txtHere)
        Me.grpRegistration.Controls.Add(Me.lblHere)
        Me.grpRegistration.Controls.Add(Me.cmbHere)
        Me.grpRegistration.Controls.Add(Me.Label1)
        Me.grpRegistration.Controls.Add(Me.lnkAgree)
        Me.grpRegistration.Controls.Add(Me.chkAgree)
        Me.grpRegistration.Controls.Add(Me.cmbOccuption)
        Me.grpRegistration.Controls.Add(Me.cmbCountry)
        Me.grpRegistration.Controls.Add(Me.lblOccupation)
        Me.grpRegistration.Controls.Add(Me.lblCountry)
        Me.grpRegistration.Controls.Add(Me.lblLname)
        Me.grpRegistration.Controls.Add(Me.txtLname)
        Me.grpRegistration.Controls.Add(Me.lblEmail)
        Me.grpRegistration.Controls.Add(Me.lblFName)
        Me.grpRegistration.Controls.Add(Me.txtFName)
        Me.grpRegistration.Controls.Add(Me.txtEmail)
        Me.grpRegistration.Location = New System.Drawing.Point(7, 112)
        Me.grpRegistration.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpRegistration.Name = "grpRegistration"
        Me.grpRegistration.Size = New System.Drawing.Size(470, 172)
        Me.grpRegistration.TabIndex = 1
        Me.grpRegistration.Text = "Registration"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(246, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Specify: *"
        '
        'txtHere
        '
        Me.txtHere.EditValue = ""
        Me.txtHere.Location = New System.Drawing.Point(303, 146)
        Me.txtHere.Name = "txtHere"
        Me.txtHere.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtHere.Properties.MaxLength = 100
        Me.txtHere.Size = New System.Drawing.Size(152, 20)
        Me.txtHere.TabIndex = 6
        '
        'lblHere
        '
        Me.lblHere.AutoSize = True
        Me.lblHere.BackColor = System.Drawing.Color.Transparent
        Me.lblHere.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblHere.ForeColor = System.Drawing.Color.Black
        Me.lblHere.Location = New System.Drawing.Point(248, 102)
        Me.lblHere.Name = "lblHere"
        Me.lblHere.Size = New System.Drawing.Size(165, 13)
        Me.lblHere.TabIndex = 34
        Me.lblHere.Text = "Where did you hear about us?: *"
        '
        'cmbHere
        '
        Me.cmbHere.EditValue = ""
        Me.cmbHere.Location = New System.Drawing.Point(247, 120)
        Me.cmbHere.Name = "cmbHere"
        Me.cmbHere.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbHere.Properties.ImmediatePopup = True
        Me.cmbHere.Properties.Items.AddRange(New Object() {"Search Engine", "Store / Retail Website  ", "Download Website", "Reseller / Partner", "Magazine Review / Ad", "Other"})
        Me.cmbHere.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmbHere.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbHere.Size = New System.Drawing.Size(208, 20)
        Me.cmbHere.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(342, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Fields with * are required"
        '
        'lnkAgree
        '
        Me.lnkAgree.EditValue = "I have read and agree to the licence terms"
        Me.lnkAgree.Location = New System.Drawing.Point(32, 148)
        Me.lnkAgree.Name = "lnkAgree"
        Me.lnkAgree.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkAgree.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lnkAgree.Properties.Appearance.Options.UseBackColor = True
        Me.lnkAgree.Properties.Appearance.Options.UseFont = True
        Me.lnkAgree.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkAgree.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lnkAgree.Size = New System.Drawing.Size(212, 17)
        Me.lnkAgree.TabIndex = 7
        Me.lnkAgree.Visible = False
        '
        'chkAgree
        '
        Me.chkAgree.Location = New System.Drawing.Point(10, 147)
        Me.chkAgree.Name = "chkAgree"
        Me.chkAgree.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkAgree.Properties.Appearance.Options.UseForeColor = True
        Me.chkAgree.Properties.Caption = ""
        Me.chkAgree.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chkAgree.Size = New System.Drawing.Size(18, 19)
        Me.chkAgree.TabIndex = 12
        Me.chkAgree.Visible = False
        '
        'cmbOccuption
        '
        Me.cmbOccuption.EditValue = ""
        Me.cmbOccuption.Location = New System.Drawing.Point(249, 78)
        Me.cmbOccuption.Name = "cmbOccuption"
        Me.cmbOccuption.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOccuption.Properties.ImmediatePopup = True
        Me.cmbOccuption.Properties.Items.AddRange(New Object() {"Accounting/Finance", "IT/Computer related", "Construction", "Consulting", "Doctor/Dentist", "General administrative/supervisory", "Hospitality/Recreation", "Employment Agent", "Insurance", "Media/Publishing/Entertainment", "Medical/Health Services", "Real Estate", "Retail", "Sales Rep.", "Marketing/Advertising/PR", "Professor/Teacher", "Student", "Tradesman/craftsman", "Others"})
        Me.cmbOccuption.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmbOccuption.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbOccuption.Size = New System.Drawing.Size(208, 20)
        Me.cmbOccuption.TabIndex = 3
        '
        'cmbCountry
        '
        Me.cmbCountry.EditValue = "United States"
        Me.cmbCountry.Location = New System.Drawing.Point(13, 78)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCountry.Properties.ImmediatePopup = True
        Me.cmbCountry.Properties.Items.AddRange(New Object() {"Afghanistan", "Albania", "American Samoa", "Andorra", "Anguilla", "Antigua and Barbuda", "Argentina", "Armenia", "Aruba", "Australia", "Austria", "Azerbaijan", "Bahamas", "Bahrain", "Bangladesh", "Barbados", "Belarus", "Belgium", "Belize", "Bermuda", "Bhutan", "Bolivia", "Bosnia", "Brazil", "British Virgin Islands", "Brunei", "Bulgaria", "Burkina", "Burundi", "Cambodia", "Cameroon", "Canada", "Cape", "Cayman Islands", "Central African Republic", "Chad", "Chile", "China", "Colombia", "Comoros", "Costa Rica", "Cote", "Croatia", "Cuba", "Cyprus", "Czech Republic", "Democratic Republic of th", "Denmark", "Djibouti", "Dominica", "Dominican Republic", "East Timor", "Ecuador", "Egypt", "ElSalvador", "Equatorial Guinea", "Eritrea", "Estonia", "Ethiopia", "Falkland Islands", "Fiji", "Finland", "France", "French Guiana", "French Polynesia", "Gabon", "Gambia", "Georgia", "Germany", "Ghana", "Gibraltar", "Greece", "Greenland", "Grenada", "Guadeloupe", "Guam", "Guatemala", "Guinea", "Guinea-Bissau", "Guyana", "Haiti", "Honduras", "Hungary", "Iceland", "India", "Indonesia", "Iran", "Iraq", "Ireland", "Israel", "Italy", "Jamaica", "Japan", "Jordan", "Kazakhstan", "Kenya", "Kiribati", "Kuwait", "Kyrgyzstan", "Laos", "Latvia", "Lebanon", "Lesotho", "Liberia", "Libya", "Liechtenstein", "Lithuania", "Luxembourg", "Macau", "Macedonia", "Madagascar", "Malawi", "Malaysia", "Maldives", "Mali", "Malta", "Marshall Islands", "Martinique", "Mauritania", "Mauritius", "Mexico", "Micronesia", "Moldova", "Monaco", "Mongolia", "Montserrat", "Morocco", "Mozambique", "Myanmar", "Namibia", "Nauru", "Nepal", "Netherlands", "Netherlands Antilles", "New Caledonia", "New Zealand", "Nicaragua", "Niger", "Nigeria", "North Korea", "Northern Mariana Islands", "Norway", "Oman", "Pakistan", "Palau", "Palestine", "Panama", "Papua New Guinea", "Paraguay", "Peru", "Philippines", "Pitcairn Islands", "Poland", "Portugal", "Puerto Rico", "Qatar", "Republic of the Congo", "Romania", "Russia", "Rwanda", "San Marino", "Sao Tome and Principe", "Saudi Arabia", "Senegal", "Serbia and Montenegro", "Seychelles", "Sierra Leone", "Singapore", "Slovakia", "Slovenia", "Solomon Islands", "Somalia", "South Africa", "South Korea", "Spain", "Sri Lanka", "St.Kitts and Nevis", "St.Lucia", "St.Vincent and the Grenad", "Sudan", "Suriname", "Swaziland", "Sweden", "Switzerland", "Syria", "Taiwan", "Tajikistan", "Tanzania", "Thailand", "Tibet", "Togo", "Tonga", "Trinidad and Tobago", "Tunisia", "Turkey", "Turkmenistan", "Turks and Caicos Islands", "Tuvalu", "U.S. Virgin Islands", "Uganda", "Ukraine", "United Arab Emirates", "United Kingdom", "United States", "Uruguay", "Uzbekistan", "Vanuatu", "Venezuela", "Vietnam", "Western Samoa", "Yemen"})
        Me.cmbCountry.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmbCountry.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCountry.Size = New System.Drawing.Size(208, 20)
        Me.cmbCountry.TabIndex = 2
        '
        'lblOccupation
        '
        Me.lblOccupation.AutoSize = True
        Me.lblOccupation.BackColor = System.Drawing.Color.Transparent
        Me.lblOccupation.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblOccupation.ForeColor = System.Drawing.Color.Black
        Me.lblOccupation.Location = New System.Drawing.Point(249, 61)
        Me.lblOccupation.Name = "lblOccupation"
        Me.lblOccupation.Size = New System.Drawing.Size(66, 13)
        Me.lblOccupation.TabIndex = 27
        Me.lblOccupation.Text = "Profession *"
        '
        'lblCountry
        '
        Me.lblCountry.AutoSize = True
        Me.lblCountry.BackColor = System.Drawing.Color.Transparent
        Me.lblCountry.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCountry.ForeColor = System.Drawing.Color.Black
        Me.lblCountry.Location = New System.Drawing.Point(12, 61)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(55, 13)
        Me.lblCountry.TabIndex = 26
        Me.lblCountry.Text = "Country *"
        '
        'lblLname
        '
        Me.lblLname.AutoSize = True
        Me.lblLname.BackColor = System.Drawing.Color.Transparent
        Me.lblLname.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblLname.ForeColor = System.Drawing.Color.Black
        Me.lblLname.Location = New System.Drawing.Point(249, 20)
        Me.lblLname.Name = "lblLname"
        Me.lblLname.Size = New System.Drawing.Size(70, 13)
        Me.lblLname.TabIndex = 25
        Me.lblLname.Text = "Last Name: *"
        '
        'txtLname
        '
        Me.txtLname.EditValue = ""
        Me.txtLname.Location = New System.Drawing.Point(249, 38)
        Me.txtLname.Name = "txtLname"
        Me.txtLname.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtLname.Properties.MaxLength = 100
        Me.txtLname.Size = New System.Drawing.Size(208, 20)
        Me.txtLname.TabIndex = 1
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblEmail.ForeColor = System.Drawing.Color.Black
        Me.lblEmail.Location = New System.Drawing.Point(12, 102)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(44, 13)
        Me.lblEmail.TabIndex = 23
        Me.lblEmail.Text = "Email: *"
        '
        'lblFName
        '
        Me.lblFName.AutoSize = True
        Me.lblFName.BackColor = System.Drawing.Color.Transparent
        Me.lblFName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFName.ForeColor = System.Drawing.Color.Black
        Me.lblFName.Location = New System.Drawing.Point(12, 20)
        Me.lblFName.Name = "lblFName"
        Me.lblFName.Size = New System.Drawing.Size(71, 13)
        Me.lblFName.TabIndex = 22
        Me.lblFName.Text = "First Name: *"
        '
        'txtFName
        '
        Me.txtFName.EditValue = ""
        Me.txtFName.Location = New System.Drawing.Point(13, 38)
        Me.txtFName.Name = "txtFName"
        Me.txtFName.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtFName.Properties.MaxLength = 100
        Me.txtFName.Size = New System.Drawing.Size(208, 20)
        Me.txtFName.TabIndex = 0
        '
        'txtEmail
        '
        Me.txtEmail.EditValue = ""
        Me.txtEmail.Location = New System.Drawing.Point(12, 120)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtEmail.Properties.MaxLength = 100
        Me.txtEmail.Size = New System.Drawing.Size(208, 20)
        Me.txtEmail.TabIndex = 4
        '
        'grpWelcome
        '
        Me.grpWelcome.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpWelcome.Appearance.Options.UseBackColor = True
        Me.grpWelcome.BackgroundImage = CType(resources.GetObject("grpWelcome.BackgroundImage"), System.Drawing.Image)
        Me.grpWelcome.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpWelcome.Controls.Add(Me.lblTrialPeriod)
        Me.grpWelcome.Location = New System.Drawing.Point(0, 0)
        Me.grpWelcome.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpWelcome.Name = "grpWelcome"
        Me.grpWelcome.ShowCaption = False
        Me.grpWelcome.Size = New System.Drawing.Size(483, 352)
        Me.grpWelcome.TabIndex = 39
        '
        'lblTrialPeriod
        '
        Me.lblTrialPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblTrialPeriod.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrialPeriod.ForeColor = System.Drawing.Color.White
        Me.lblTrialPeriod.Location = New System.Drawing.Point(218, 310)
        Me.lblTrialPeriod.Name = "lblTrialPeriod"
        Me.lblTrialPeriod.Size = New System.Drawing.Size(256, 24)
        Me.lblTrialPeriod.TabIndex = 42
        Me.lblTrialPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmRegister
        '
        Me.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Image = CType(resources.GetObject("frmRegister.Appearance.Image"), System.Drawing.Image)
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseForeColor = True
        Me.Appearance.Options.UseImage = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(482, 391)
        Me.Controls.Add(Me.grpButton)
        Me.Controls.Add(Me.GrpActivation)
        Me.Controls.Add(Me.grpWelcome)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melranex Registration"
        CType(Me.grpButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpButton.ResumeLayout(False)
        CType(Me.GrpActivation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpActivation.ResumeLayout(False)
        CType(Me.grpKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKey.ResumeLayout(False)
        CType(Me.txtStrKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRegistration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRegistration.ResumeLayout(False)
        Me.grpRegistration.PerformLayout()
        CType(Me.txtHere.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHere.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkAgree.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAgree.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOccuption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWelcome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWelcome.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
