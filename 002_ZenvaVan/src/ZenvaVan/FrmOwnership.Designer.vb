Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOwnership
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
        Me.grpOwner = New DevExpress.XtraEditors.GroupControl
        Me.pnlNote = New DevExpress.XtraEditors.PanelControl
        Me.lblnote = New DevExpress.XtraEditors.LabelControl
        Me.lblNotetext = New DevExpress.XtraEditors.LabelControl
        Me.ChkSubsetting = New DevExpress.XtraEditors.CheckEdit
        Me.LkpOveruser = New DevExpress.XtraEditors.LookUpEdit
        Me.lblOverUser = New DevExpress.XtraEditors.LabelControl
        Me.chkOverride = New DevExpress.XtraEditors.CheckEdit
        Me.pnlMainNote = New DevExpress.XtraEditors.PanelControl
        Me.lblMainNote = New DevExpress.XtraEditors.LabelControl
        Me.lblMainNoteText = New DevExpress.XtraEditors.LabelControl
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOwner.SuspendLayout()
        CType(Me.pnlNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNote.SuspendLayout()
        CType(Me.ChkSubsetting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMainNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMainNote.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOwner
        '
        Me.grpOwner.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpOwner.AppearanceCaption.Options.UseFont = True
        Me.grpOwner.Controls.Add(Me.pnlNote)
        Me.grpOwner.Controls.Add(Me.ChkSubsetting)
        Me.grpOwner.Controls.Add(Me.LkpOveruser)
        Me.grpOwner.Controls.Add(Me.lblOverUser)
        Me.grpOwner.Controls.Add(Me.chkOverride)
        Me.grpOwner.Location = New System.Drawing.Point(8, 10)
        Me.grpOwner.Name = "grpOwner"
        Me.grpOwner.Size = New System.Drawing.Size(429, 187)
        Me.grpOwner.TabIndex = 19
        Me.grpOwner.Text = "Ownership Override Setting"
        '
        'pnlNote
        '
        Me.pnlNote.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlNote.Appearance.Options.UseBackColor = True
        Me.pnlNote.Controls.Add(Me.lblnote)
        Me.pnlNote.Controls.Add(Me.lblNotetext)
        Me.pnlNote.Location = New System.Drawing.Point(71, 116)
        Me.pnlNote.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlNote.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlNote.Name = "pnlNote"
        Me.pnlNote.Size = New System.Drawing.Size(353, 62)
        Me.pnlNote.TabIndex = 30
        '
        'lblnote
        '
        Me.lblnote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblnote.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lblnote.Appearance.Options.UseBackColor = True
        Me.lblnote.Appearance.Options.UseFont = True
        Me.lblnote.Location = New System.Drawing.Point(6, 12)
        Me.lblnote.Name = "lblnote"
        Me.lblnote.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblnote.Size = New System.Drawing.Size(32, 13)
        Me.lblnote.TabIndex = 23
        Me.lblnote.Text = "Note:"
        '
        'lblNotetext
        '
        Me.lblNotetext.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblNotetext.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblNotetext.Appearance.Options.UseBackColor = True
        Me.lblNotetext.Appearance.Options.UseFont = True
        Me.lblNotetext.Appearance.Options.UseTextOptions = True
        Me.lblNotetext.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblNotetext.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblNotetext.Location = New System.Drawing.Point(45, 4)
        Me.lblNotetext.Name = "lblNotetext"
        Me.lblNotetext.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblNotetext.Size = New System.Drawing.Size(301, 56)
        Me.lblNotetext.TabIndex = 27
        Me.lblNotetext.Text = "This will not change the Current ownership of subfolders (which can be done from " & _
            "the ownership change dialog) but only the ownership override setting for subfolde" & _
            "rs."
        '
        'ChkSubsetting
        '
        Me.ChkSubsetting.Location = New System.Drawing.Point(53, 91)
        Me.ChkSubsetting.Name = "ChkSubsetting"
        Me.ChkSubsetting.Properties.Caption = "Apply this to override settings to all current subfolders."
        Me.ChkSubsetting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSubsetting.Size = New System.Drawing.Size(295, 19)
        Me.ChkSubsetting.TabIndex = 29
        '
        'LkpOveruser
        '
        Me.LkpOveruser.Location = New System.Drawing.Point(122, 65)
        Me.LkpOveruser.Name = "LkpOveruser"
        Me.LkpOveruser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LkpOveruser.Properties.NullText = ""
        Me.LkpOveruser.Size = New System.Drawing.Size(148, 20)
        Me.LkpOveruser.TabIndex = 28
        '
        'lblOverUser
        '
        Me.lblOverUser.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblOverUser.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblOverUser.Appearance.Options.UseBackColor = True
        Me.lblOverUser.Appearance.Options.UseForeColor = True
        Me.lblOverUser.Location = New System.Drawing.Point(31, 68)
        Me.lblOverUser.Name = "lblOverUser"
        Me.lblOverUser.Size = New System.Drawing.Size(79, 13)
        Me.lblOverUser.TabIndex = 23
        Me.lblOverUser.Text = "Overriding User:"
        '
        'chkOverride
        '
        Me.chkOverride.Location = New System.Drawing.Point(14, 25)
        Me.chkOverride.Name = "chkOverride"
        Me.chkOverride.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOverride.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkOverride.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOverride.Properties.AutoHeight = False
        Me.chkOverride.Properties.Caption = "Override Ownership of all files and folders created under this folder with the fo" & _
            "llowing user"
        Me.chkOverride.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOverride.Size = New System.Drawing.Size(401, 34)
        Me.chkOverride.TabIndex = 23
        '
        'pnlMainNote
        '
        Me.pnlMainNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlMainNote.Appearance.Options.UseBackColor = True
        Me.pnlMainNote.Controls.Add(Me.lblMainNote)
        Me.pnlMainNote.Controls.Add(Me.lblMainNoteText)
        Me.pnlMainNote.Location = New System.Drawing.Point(8, 204)
        Me.pnlMainNote.Name = "pnlMainNote"
        Me.pnlMainNote.Size = New System.Drawing.Size(429, 50)
        Me.pnlMainNote.TabIndex = 20
        '
        'lblMainNote
        '
        Me.lblMainNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblMainNote.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lblMainNote.Appearance.Options.UseBackColor = True
        Me.lblMainNote.Appearance.Options.UseFont = True
        Me.lblMainNote.Location = New System.Drawing.Point(13, 8)
        Me.lblMainNote.Name = "lblMainNote"
        Me.lblMainNote.Size = New System.Drawing.Size(29, 13)
        Me.lblMainNote.TabIndex = 29
        Me.lblMainNote.Text = "Note:"
        '
        'lblMainNoteText
        '
        Me.lblMainNoteText.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblMainNoteText.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblMainNoteText.Appearance.Options.UseBackColor = True
        Me.lblMainNoteText.Appearance.Options.UseFont = True
        Me.lblMainNoteText.Appearance.Options.UseTextOptions = True
        Me.lblMainNoteText.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblMainNoteText.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblMainNoteText.Location = New System.Drawing.Point(55, 3)
        Me.lblMainNoteText.Name = "lblMainNoteText"
        Me.lblMainNoteText.Size = New System.Drawing.Size(360, 41)
        Me.lblMainNoteText.TabIndex = 28
        Me.lblMainNoteText.Text = "When this option is selected all files and folders created under this folder by a" & _
            "ny user will be owned by the user selected above"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(281, 260)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 21)
        Me.cmdOk.TabIndex = 21
        Me.cmdOk.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(362, 260)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "&Cancel"
        '
        'FrmOwnership
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(445, 288)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.pnlMainNote)
        Me.Controls.Add(Me.grpOwner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOwnership"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Subitems Ownership Override Setting"
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOwner.ResumeLayout(False)
        Me.grpOwner.PerformLayout()
        CType(Me.pnlNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNote.ResumeLayout(False)
        Me.pnlNote.PerformLayout()
        CType(Me.ChkSubsetting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMainNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMainNote.ResumeLayout(False)
        Me.pnlMainNote.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpOwner As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LkpOveruser As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblOverUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkOverride As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkSubsetting As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlMainNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblMainNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMainNoteText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblnote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNotetext As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
