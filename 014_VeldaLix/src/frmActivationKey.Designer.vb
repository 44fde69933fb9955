<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivation
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents txtLast As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLast As System.Windows.Forms.Label
    Friend WithEvents txtFirst As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblFirst As System.Windows.Forms.Label
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents grpKey As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtkey As DevExpress.XtraEditors.TextEdit

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents CmdActivate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpRegistration As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblSpecify As System.Windows.Forms.Label
    Friend WithEvents txtHere As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblHere As System.Windows.Forms.Label
    Friend WithEvents cmbHere As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbCountry As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblContactName As System.Windows.Forms.Label
    Friend WithEvents txtContactName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLicenceTo As System.Windows.Forms.Label
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents cmbBussiType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblTypeBusniss As System.Windows.Forms.Label
    Friend WithEvents txtLicenceto As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblArrow As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivation))
        Me.CmdActivate = New DevExpress.XtraEditors.SimpleButton
        Me.grpRegistration = New DevExpress.XtraEditors.GroupControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblArrow = New System.Windows.Forms.Label
        Me.lblNote = New System.Windows.Forms.Label
        Me.txtLicenceto = New DevExpress.XtraEditors.TextEdit
        Me.lblLicenceTo = New System.Windows.Forms.Label
        Me.lblSpecify = New System.Windows.Forms.Label
        Me.txtHere = New DevExpress.XtraEditors.TextEdit
        Me.lblHere = New System.Windows.Forms.Label
        Me.cmbHere = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbBussiType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbCountry = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblTypeBusniss = New System.Windows.Forms.Label
        Me.lblCountry = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.Label
        Me.lblContactName = New System.Windows.Forms.Label
        Me.txtContactName = New DevExpress.XtraEditors.TextEdit
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit
        Me.txtLast = New DevExpress.XtraEditors.TextEdit
        Me.lblLast = New System.Windows.Forms.Label
        Me.txtFirst = New DevExpress.XtraEditors.TextEdit
        Me.lblFirst = New System.Windows.Forms.Label
        Me.lblKey = New System.Windows.Forms.Label
        Me.grpKey = New DevExpress.XtraEditors.GroupControl
        Me.txtkey = New DevExpress.XtraEditors.TextEdit
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.grpRegistration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRegistration.SuspendLayout()
        CType(Me.txtLicenceto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHere.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHere.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBussiType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLast.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKey.SuspendLayout()
        CType(Me.txtkey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdActivate
        '
        Me.CmdActivate.Location = New System.Drawing.Point(401, 309)
        Me.CmdActivate.Name = "CmdActivate"
        Me.CmdActivate.Size = New System.Drawing.Size(75, 25)
        Me.CmdActivate.TabIndex = 2
        Me.CmdActivate.Text = "&Activate"
        '
        'grpRegistration
        '
        Me.grpRegistration.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpRegistration.AppearanceCaption.Options.UseFont = True
        Me.grpRegistration.Controls.Add(Me.Label1)
        Me.grpRegistration.Controls.Add(Me.lblArrow)
        Me.grpRegistration.Controls.Add(Me.lblNote)
        Me.grpRegistration.Controls.Add(Me.txtLicenceto)
        Me.grpRegistration.Controls.Add(Me.lblLicenceTo)
        Me.grpRegistration.Controls.Add(Me.lblSpecify)
        Me.grpRegistration.Controls.Add(Me.txtHere)
        Me.grpRegistration.Controls.Add(Me.lblHere)
        Me.grpRegistration.Controls.Add(Me.cmbHere)
        Me.grpRegistration.Controls.Add(Me.cmbBussiType)
        Me.grpRegistration.Controls.Add(Me.cmbCountry)
        Me.grpRegistration.Controls.Add(Me.lblTypeBusniss)
        Me.grpRegistration.Controls.Add(Me.lblCountry)
        Me.grpRegistration.Controls.Add(Me.lblEmail)
        Me.grpRegistration.Controls.Add(Me.lblContactName)
        Me.grpRegistration.Controls.Add(Me.txtContactName)
        Me.grpRegistration.Controls.Add(Me.txtEmail)
        Me.grpRegistration.Location = New System.Drawing.Point(8, 85)
        Me.grpRegistration.Name = "grpRegistration"
        Me.grpRegistration.Size = New System.Drawing.Size(467, 216)
        Me.grpRegistration.TabIndex = 1
        Me.grpRegistration.Text = "Registration Information"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(328, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Fields with * are required"
        '
        'lblArrow
        '
        Me.lblArrow.BackColor = System.Drawing.Color.Transparent
        Me.lblArrow.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblArrow.ForeColor = System.Drawing.Color.Black
        Me.lblArrow.Image = CType(resources.GetObject("lblArrow.Image"), System.Drawing.Image)
        Me.lblArrow.Location = New System.Drawing.Point(224, 189)
        Me.lblArrow.Name = "lblArrow"
        Me.lblArrow.Size = New System.Drawing.Size(24, 17)
        Me.lblArrow.TabIndex = 40
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.BackColor = System.Drawing.Color.Transparent
        Me.lblNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblNote.ForeColor = System.Drawing.Color.Black
        Me.lblNote.Location = New System.Drawing.Point(83, 48)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(199, 13)
        Me.lblNote.TabIndex = 39
        Me.lblNote.Text = "This string will be displayed in status bar"
        '
        'txtLicenceto
        '
        Me.txtLicenceto.EditValue = ""
        Me.txtLicenceto.Location = New System.Drawing.Point(88, 27)
        Me.txtLicenceto.Name = "txtLicenceto"
        Me.txtLicenceto.Properties.MaxLength = 100
        Me.txtLicenceto.Size = New System.Drawing.Size(368, 20)
        Me.txtLicenceto.TabIndex = 0
        '
        'lblLicenceTo
        '
        Me.lblLicenceTo.AutoSize = True
        Me.lblLicenceTo.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenceTo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblLicenceTo.ForeColor = System.Drawing.Color.Black
        Me.lblLicenceTo.Location = New System.Drawing.Point(16, 29)
        Me.lblLicenceTo.Name = "lblLicenceTo"
        Me.lblLicenceTo.Size = New System.Drawing.Size(70, 13)
        Me.lblLicenceTo.TabIndex = 37
        Me.lblLicenceTo.Text = "Licence To: *"
        '
        'lblSpecify
        '
        Me.lblSpecify.AutoSize = True
        Me.lblSpecify.BackColor = System.Drawing.Color.Transparent
        Me.lblSpecify.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblSpecify.ForeColor = System.Drawing.Color.Black
        Me.lblSpecify.Location = New System.Drawing.Point(248, 169)
        Me.lblSpecify.Name = "lblSpecify"
        Me.lblSpecify.Size = New System.Drawing.Size(46, 13)
        Me.lblSpecify.TabIndex = 36
        Me.lblSpecify.Text = "Specify:"
        '
        'txtHere
        '
        Me.txtHere.EditValue = ""
        Me.txtHere.Location = New System.Drawing.Point(248, 187)
        Me.txtHere.Name = "txtHere"
        Me.txtHere.Properties.MaxLength = 100
        Me.txtHere.Size = New System.Drawing.Size(208, 20)
        Me.txtHere.TabIndex = 6
        '
        'lblHere
        '
        Me.lblHere.AutoSize = True
        Me.lblHere.BackColor = System.Drawing.Color.Transparent
        Me.lblHere.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblHere.ForeColor = System.Drawing.Color.Black
        Me.lblHere.Location = New System.Drawing.Point(13, 169)
        Me.lblHere.Name = "lblHere"
        Me.lblHere.Size = New System.Drawing.Size(156, 13)
        Me.lblHere.TabIndex = 34
        Me.lblHere.Text = "Where did you hear about us?:"
        '
        'cmbHere
        '
        Me.cmbHere.EditValue = ""
        Me.cmbHere.Location = New System.Drawing.Point(13, 187)
        Me.cmbHere.Name = "cmbHere"
        Me.cmbHere.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbHere.Properties.ImmediatePopup = True
        Me.cmbHere.Properties.Items.AddRange(New Object() {"Search Engine", "Store / Retails  Website", "Download Website", "Reseller / Partner", "Magazine Review / Ad", "Other"})
        Me.cmbHere.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbHere.Size = New System.Drawing.Size(208, 20)
        Me.cmbHere.TabIndex = 5
        '
        'cmbBussiType
        '
        Me.cmbBussiType.EditValue = ""
        Me.cmbBussiType.Location = New System.Drawing.Point(248, 140)
        Me.cmbBussiType.Name = "cmbBussiType"
        Me.cmbBussiType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBussiType.Properties.ImmediatePopup = True
        Me.cmbBussiType.Properties.Items.AddRange(New Object() {"Accounting/Finance", "Construction", "Consulting", "Doctor/Dentist", "Educational Institution", "Employment Agent", "General administrative/supervisory", "Hospitality/Recreation", "Insurance", "IT/Computer related", "Legal", "Marketing/Advertising/PR", "Media/Publishing/Entertainment", "Medical/Health Services", "Others", "Professor/Teacher", "Real Estate", "Retail", "Sales Rep.", "Tradesman/craftsman"})
        Me.cmbBussiType.Properties.Sorted = True
        Me.cmbBussiType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbBussiType.Size = New System.Drawing.Size(208, 20)
        Me.cmbBussiType.TabIndex = 4
        '
        'cmbCountry
        '
        Me.cmbCountry.EditValue = "United States"
        Me.cmbCountry.Location = New System.Drawing.Point(13, 140)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCountry.Properties.ImmediatePopup = True
        Me.cmbCountry.Properties.Items.AddRange(New Object() {"Afghanistan", "Albania", "American Samoa", "Andorra", "Anguilla", "Antigua and Barbuda", "Argentina", "Armenia", "Aruba", "Australia", "Austria", "Azerbaijan", "Bahamas", "Bahrain", "Bangladesh", "Barbados", "Belarus", "Belgium", "Belize", "Bermuda", "Bhutan", "Bolivia", "Bosnia", "Brazil", "British Virgin Islands", "Brunei", "Bulgaria", "Burkina", "Burundi", "Cambodia", "Cameroon", "Canada", "Cape", "Cayman Islands", "Central African Republic", "Chad", "Chile", "China", "Colombia", "Comoros", "Costa Rica", "Cote", "Croatia", "Cuba", "Cyprus", "Czech Republic", "Democratic Republic of th", "Denmark", "Djibouti", "Dominica", "Dominican Republic", "East Timor", "Ecuador", "Egypt", "ElSalvador", "Equatorial Guinea", "Eritrea", "Estonia", "Ethiopia", "Falkland Islands", "Fiji", "Finland", "France", "French Guiana", "French Polynesia", "Gabon", "Gambia", "Georgia", "Germany", "Ghana", "Gibraltar", "Greece", "Greenland", "Grenada", "Guadeloupe", "Guam", "Guatemala", "Guinea", "Guinea-Bissau", "Guyana", "Haiti", "Honduras", "Hungary", "Iceland", "India", "Indonesia", "Iran", "Iraq", "Ireland", "Israel", "Italy", "Jamaica", "Japan", "Jordan", "Kazakhstan", "Kenya", "Kiribati", "Kuwait", "Kyrgyzstan", "Laos", "Latvia", "Lebanon", "Lesotho", "Liberia", "Libya", "Liechtenstein", "Lithuania", "Luxembourg", "Macau", "Macedonia", "Madagascar", "Malawi", "Malaysia", "Maldives", "Mali", "Malta", "Marshall Islands", "Martinique", "Mauritania", "Mauritius", "Mexico", "Micronesia", "Moldova", "Monaco", "Mongolia", "Montserrat", "Morocco", "Mozambique", "Myanmar", "Namibia", "Nauru", "Nepal", "Netherlands", "Netherlands Antilles", "New Caledonia", "New Zealand", "Nicaragua", "Niger", "Nigeria", "North Korea", "Northern Mariana Islands", "Norway", "Oman", "Pakistan", "Palau", "Palestine", "Panama", "Papua New Guinea", "Paraguay", "Peru", "Philippines", "Pitcairn Islands", "Poland", "Portugal", "Puerto Rico", "Qatar", "Republic of the Congo", "Romania", "Russia", "Rwanda", "San Marino", "Sao Tome and Principe", "Saudi Arabia", "Senegal", "Serbia and Montenegro", "Seychelles", "Sierra Leone", "Singapore", "Slovakia", "Slovenia", "Solomon Islands", "Somalia", "South Africa", "South Korea", "Spain", "Sri Lanka", "St.Kitts and Nevis", "St.Lucia", "St.Vincent and the Grenad", "Sudan", "Suriname", "Swaziland", "Sweden", "Switzerland", "Syria", "Taiwan", "Tajikistan", "Tanzania", "Thailand", "Tibet", "Togo", "Tonga", "Trinidad and Tobago", "Tunisia", "Turkey", "Turkmenistan", "Turks and Caicos Islands", "Tuvalu", "U.S. Virgin Islands", "Uganda", "Ukraine", "United Arab Emirates", "United Kingdom", "United States", "Uruguay", "Uzbekistan", "Vanuatu", "Venezuela", "Vietnam", "Western Samoa", "Yemen"})
        Me.cmbCountry.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCountry.Size = New System.Drawing.Size(208, 20)
        Me.cmbCountry.TabIndex = 3
        '
        'lblTypeBusniss
        '
        Me.lblTypeBusniss.AutoSize = True
        Me.lblTypeBusniss.BackColor = System.Drawing.Color.Transparent
        Me.lblTypeBusniss.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTypeBusniss.ForeColor = System.Drawing.Color.Black
        Me.lblTypeBusniss.Location = New System.Drawing.Point(248, 123)
        Me.lblTypeBusniss.Name = "lblTypeBusniss"
        Me.lblTypeBusniss.Size = New System.Drawing.Size(101, 13)
        Me.lblTypeBusniss.TabIndex = 27
        Me.lblTypeBusniss.Text = "Type of Business: *"
        '
        'lblCountry
        '
        Me.lblCountry.AutoSize = True
        Me.lblCountry.BackColor = System.Drawing.Color.Transparent
        Me.lblCountry.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCountry.ForeColor = System.Drawing.Color.Black
        Me.lblCountry.Location = New System.Drawing.Point(13, 123)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(59, 13)
        Me.lblCountry.TabIndex = 26
        Me.lblCountry.Text = "Country: *"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblEmail.ForeColor = System.Drawing.Color.Black
        Me.lblEmail.Location = New System.Drawing.Point(248, 79)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(44, 13)
        Me.lblEmail.TabIndex = 23
        Me.lblEmail.Text = "Email: *"
        '
        'lblContactName
        '
        Me.lblContactName.AutoSize = True
        Me.lblContactName.BackColor = System.Drawing.Color.Transparent
        Me.lblContactName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblContactName.ForeColor = System.Drawing.Color.Black
        Me.lblContactName.Location = New System.Drawing.Point(13, 79)
        Me.lblContactName.Name = "lblContactName"
        Me.lblContactName.Size = New System.Drawing.Size(87, 13)
        Me.lblContactName.TabIndex = 22
        Me.lblContactName.Text = "Contact name: *"
        '
        'txtContactName
        '
        Me.txtContactName.EditValue = ""
        Me.txtContactName.Location = New System.Drawing.Point(13, 97)
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Properties.MaxLength = 100
        Me.txtContactName.Size = New System.Drawing.Size(208, 20)
        Me.txtContactName.TabIndex = 1
        '
        'txtEmail
        '
        Me.txtEmail.EditValue = ""
        Me.txtEmail.Location = New System.Drawing.Point(248, 97)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Properties.MaxLength = 100
        Me.txtEmail.Size = New System.Drawing.Size(208, 20)
        Me.txtEmail.TabIndex = 2
        '
        'txtLast
        '
        Me.txtLast.EditValue = ""
        Me.txtLast.Location = New System.Drawing.Point(248, 89)
        Me.txtLast.Name = "txtLast"
        Me.txtLast.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtLast.Properties.MaxLength = 100
        Me.txtLast.Size = New System.Drawing.Size(164, 20)
        Me.txtLast.TabIndex = 15
        Me.txtLast.Visible = False
        '
        'lblLast
        '
        Me.lblLast.AutoSize = True
        Me.lblLast.BackColor = System.Drawing.Color.Transparent
        Me.lblLast.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblLast.ForeColor = System.Drawing.Color.Black
        Me.lblLast.Location = New System.Drawing.Point(248, 72)
        Me.lblLast.Name = "lblLast"
        Me.lblLast.Size = New System.Drawing.Size(61, 13)
        Me.lblLast.TabIndex = 25
        Me.lblLast.Text = "Last Name:"
        Me.lblLast.Visible = False
        '
        'txtFirst
        '
        Me.txtFirst.EditValue = ""
        Me.txtFirst.Location = New System.Drawing.Point(12, 89)
        Me.txtFirst.Name = "txtFirst"
        Me.txtFirst.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtFirst.Properties.MaxLength = 100
        Me.txtFirst.Size = New System.Drawing.Size(164, 20)
        Me.txtFirst.TabIndex = 14
        Me.txtFirst.Visible = False
        '
        'lblFirst
        '
        Me.lblFirst.AutoSize = True
        Me.lblFirst.BackColor = System.Drawing.Color.Transparent
        Me.lblFirst.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFirst.ForeColor = System.Drawing.Color.Black
        Me.lblFirst.Location = New System.Drawing.Point(12, 72)
        Me.lblFirst.Name = "lblFirst"
        Me.lblFirst.Size = New System.Drawing.Size(62, 13)
        Me.lblFirst.TabIndex = 41
        Me.lblFirst.Text = "First Name:"
        Me.lblFirst.Visible = False
        '
        'lblKey
        '
        Me.lblKey.AutoSize = True
        Me.lblKey.BackColor = System.Drawing.Color.Transparent
        Me.lblKey.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblKey.ForeColor = System.Drawing.Color.Black
        Me.lblKey.Location = New System.Drawing.Point(12, 25)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(79, 13)
        Me.lblKey.TabIndex = 42
        Me.lblKey.Text = "Docsvault Key:"
        '
        'grpKey
        '
        Me.grpKey.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Appearance.Options.UseBackColor = True
        Me.grpKey.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpKey.AppearanceCaption.Options.UseFont = True
        Me.grpKey.Controls.Add(Me.txtkey)
        Me.grpKey.Controls.Add(Me.lblKey)
        Me.grpKey.Controls.Add(Me.lblFirst)
        Me.grpKey.Controls.Add(Me.txtFirst)
        Me.grpKey.Controls.Add(Me.lblLast)
        Me.grpKey.Controls.Add(Me.txtLast)
        Me.grpKey.Location = New System.Drawing.Point(8, 6)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(467, 74)
        Me.grpKey.TabIndex = 0
        Me.grpKey.TabStop = True
        Me.grpKey.Text = "Docsvault Activation"
        '
        'txtkey
        '
        Me.txtkey.EditValue = ""
        Me.txtkey.Location = New System.Drawing.Point(13, 41)
        Me.txtkey.Name = "txtkey"
        Me.txtkey.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtkey.Properties.MaxLength = 25
        Me.txtkey.Size = New System.Drawing.Size(437, 20)
        Me.txtkey.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(320, 309)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmActivation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 340)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CmdActivate)
        Me.Controls.Add(Me.grpKey)
        Me.Controls.Add(Me.grpRegistration)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmActivation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Activation"
        CType(Me.grpRegistration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRegistration.ResumeLayout(False)
        Me.grpRegistration.PerformLayout()
        CType(Me.txtLicenceto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHere.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHere.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBussiType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLast.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKey.ResumeLayout(False)
        Me.grpKey.PerformLayout()
        CType(Me.txtkey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
