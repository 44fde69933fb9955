Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocsLocation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components Is Nothing = False Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblbanner As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lblDocMessage As System.Windows.Forms.Label
    Friend WithEvents lblPasswordMessage As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblConPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtConPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblNote As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocsLocation))
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.lblDoc = New System.Windows.Forms.Label
        Me.btnNext = New System.Windows.Forms.Button
        Me.lblbanner = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.lblDocMessage = New System.Windows.Forms.Label
        Me.lblPasswordMessage = New System.Windows.Forms.Label
        Me.lblUser = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblConPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtConPassword = New System.Windows.Forms.TextBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(16, 136)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(376, 20)
        Me.txtPath.TabIndex = 0
        Me.txtPath.TabStop = False
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(406, 136)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 22)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "&Browse"
        '
        'lblDoc
        '
        Me.lblDoc.Location = New System.Drawing.Point(16, 120)
        Me.lblDoc.Name = "lblDoc"
        Me.lblDoc.Size = New System.Drawing.Size(48, 16)
        Me.lblDoc.TabIndex = 2
        Me.lblDoc.Text = "Folder:"
        '
        'btnNext
        '
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext.Location = New System.Drawing.Point(400, 356)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(80, 22)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "&Next >"
        '
        'lblbanner
        '
        Me.lblbanner.BackColor = System.Drawing.Color.Transparent
        Me.lblbanner.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblbanner.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbanner.Image = CType(resources.GetObject("lblbanner.Image"), System.Drawing.Image)
        Me.lblbanner.Location = New System.Drawing.Point(0, 0)
        Me.lblbanner.Name = "lblbanner"
        Me.lblbanner.Size = New System.Drawing.Size(497, 72)
        Me.lblbanner.TabIndex = 4
        Me.lblbanner.Text = "Select Data Folder"
        Me.lblbanner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 340)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(493, 2)
        Me.Button2.TabIndex = 5
        '
        'lblDocMessage
        '
        Me.lblDocMessage.Location = New System.Drawing.Point(16, 96)
        Me.lblDocMessage.Name = "lblDocMessage"
        Me.lblDocMessage.Size = New System.Drawing.Size(280, 24)
        Me.lblDocMessage.TabIndex = 6
        Me.lblDocMessage.Text = "The installer will install data files to the following folder"
        '
        'lblPasswordMessage
        '
        Me.lblPasswordMessage.Location = New System.Drawing.Point(16, 224)
        Me.lblPasswordMessage.Name = "lblPasswordMessage"
        Me.lblPasswordMessage.Size = New System.Drawing.Size(240, 24)
        Me.lblPasswordMessage.TabIndex = 7
        Me.lblPasswordMessage.Text = "Enter the password for Melranex administrator"
        Me.lblPasswordMessage.Visible = False
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(80, 248)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(40, 16)
        Me.lblUser.TabIndex = 8
        Me.lblUser.Text = "User:"
        Me.lblUser.Visible = False
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(120, 248)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.txtUserName.Size = New System.Drawing.Size(160, 20)
        Me.txtUserName.TabIndex = 9
        Me.txtUserName.Text = "DVADMIN"
        Me.txtUserName.Visible = False
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(56, 272)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(64, 16)
        Me.lblPassword.TabIndex = 10
        Me.lblPassword.Text = "Password:"
        Me.lblPassword.Visible = False
        '
        'lblConPassword
        '
        Me.lblConPassword.Location = New System.Drawing.Point(16, 296)
        Me.lblConPassword.Name = "lblConPassword"
        Me.lblConPassword.Size = New System.Drawing.Size(104, 16)
        Me.lblConPassword.TabIndex = 11
        Me.lblConPassword.Text = "Confirm Password:"
        Me.lblConPassword.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(120, 272)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Visible = False
        '
        'txtConPassword
        '
        Me.txtConPassword.Location = New System.Drawing.Point(120, 296)
        Me.txtConPassword.Name = "txtConPassword"
        Me.txtConPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtConPassword.TabIndex = 3
        Me.txtConPassword.Visible = False
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(12, 178)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(472, 32)
        Me.lblNote.TabIndex = 12
        Me.lblNote.Text = "Note: Do not select any shared folder or drive that is on your network as the rep" & _
            "ository must reside on a hard drive that is local to your computer."
        '
        'frmDocsLocation
        '
        Me.AcceptButton = Me.btnNext
        Me.CancelButton = Me.btnNext
        Me.ClientSize = New System.Drawing.Size(497, 389)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.txtConPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.lblConPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblPasswordMessage)
        Me.Controls.Add(Me.lblDocMessage)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lblbanner)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblDoc)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDocsLocation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melranex Professional"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
