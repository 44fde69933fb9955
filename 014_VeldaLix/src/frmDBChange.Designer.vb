<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBChange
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBChange))
        Me.pnlExistanceInstance = New DevExpress.XtraEditors.PanelControl
        Me.lnkVerify = New DevExpress.XtraEditors.HyperLinkEdit
        Me.lblDabasetitle = New DevExpress.XtraEditors.LabelControl
        Me.ledatabase = New DevExpress.XtraEditors.GridLookUpEdit
        Me.gvleDatabase = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lblDB = New DevExpress.XtraEditors.LabelControl
        Me.hlGetInstance = New DevExpress.XtraEditors.HyperLinkEdit
        Me.pnlExistInstanceNote = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.lblExistInstance = New DevExpress.XtraEditors.LabelControl
        Me.hlSAValidate = New DevExpress.XtraEditors.HyperLinkEdit
        Me.lblInstanceName = New DevExpress.XtraEditors.LabelControl
        Me.lblPwd = New DevExpress.XtraEditors.LabelControl
        Me.txtpwd = New DevExpress.XtraEditors.TextEdit
        Me.lblsqlName = New DevExpress.XtraEditors.LabelControl
        Me.txtInstanceName = New DevExpress.XtraEditors.TextEdit
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.pnlExistanceInstance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExistanceInstance.SuspendLayout()
        CType(Me.lnkVerify.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ledatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvleDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hlGetInstance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlExistInstanceNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExistInstanceNote.SuspendLayout()
        CType(Me.hlSAValidate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtpwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInstanceName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlExistanceInstance
        '
        Me.pnlExistanceInstance.Controls.Add(Me.lnkVerify)
        Me.pnlExistanceInstance.Controls.Add(Me.lblDabasetitle)
        Me.pnlExistanceInstance.Controls.Add(Me.ledatabase)
        Me.pnlExistanceInstance.Controls.Add(Me.lblDB)
        Me.pnlExistanceInstance.Controls.Add(Me.hlGetInstance)
        Me.pnlExistanceInstance.Controls.Add(Me.pnlExistInstanceNote)
        Me.pnlExistanceInstance.Controls.Add(Me.hlSAValidate)
        Me.pnlExistanceInstance.Controls.Add(Me.lblInstanceName)
        Me.pnlExistanceInstance.Controls.Add(Me.lblPwd)
        Me.pnlExistanceInstance.Controls.Add(Me.txtpwd)
        Me.pnlExistanceInstance.Controls.Add(Me.lblsqlName)
        Me.pnlExistanceInstance.Controls.Add(Me.txtInstanceName)
        Me.pnlExistanceInstance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExistanceInstance.Location = New System.Drawing.Point(10, 10)
        Me.pnlExistanceInstance.Name = "pnlExistanceInstance"
        Me.pnlExistanceInstance.Size = New System.Drawing.Size(554, 222)
        Me.pnlExistanceInstance.TabIndex = 0
        '
        'lnkVerify
        '
        Me.lnkVerify.EditValue = "Verify"
        Me.lnkVerify.Location = New System.Drawing.Point(258, 82)
        Me.lnkVerify.Name = "lnkVerify"
        Me.lnkVerify.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkVerify.Properties.Appearance.Options.UseBackColor = True
        Me.lnkVerify.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkVerify.Size = New System.Drawing.Size(54, 18)
        Me.lnkVerify.TabIndex = 25
        '
        'lblDabasetitle
        '
        Me.lblDabasetitle.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDabasetitle.Appearance.Options.UseFont = True
        Me.lblDabasetitle.Location = New System.Drawing.Point(12, 10)
        Me.lblDabasetitle.Name = "lblDabasetitle"
        Me.lblDabasetitle.Size = New System.Drawing.Size(300, 13)
        Me.lblDabasetitle.TabIndex = 24
        Me.lblDabasetitle.Text = "Specify credentials for the new database to attach to"
        '
        'ledatabase
        '
        Me.ledatabase.Location = New System.Drawing.Point(116, 115)
        Me.ledatabase.Name = "ledatabase"
        Me.ledatabase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.ledatabase.Properties.NullText = ""
        Me.ledatabase.Properties.PopupFormSize = New System.Drawing.Size(50, 50)
        Me.ledatabase.Properties.ReadOnly = True
        Me.ledatabase.Properties.View = Me.gvleDatabase
        Me.ledatabase.Size = New System.Drawing.Size(136, 20)
        Me.ledatabase.TabIndex = 3
        '
        'gvleDatabase
        '
        Me.gvleDatabase.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvleDatabase.Name = "gvleDatabase"
        Me.gvleDatabase.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvleDatabase.OptionsView.ShowGroupPanel = False
        Me.gvleDatabase.OptionsView.ShowHorzLines = False
        Me.gvleDatabase.OptionsView.ShowIndicator = False
        '
        'lblDB
        '
        Me.lblDB.Enabled = False
        Me.lblDB.Location = New System.Drawing.Point(12, 119)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(82, 13)
        Me.lblDB.TabIndex = 23
        Me.lblDB.Text = "Select Database:"
        '
        'hlGetInstance
        '
        Me.hlGetInstance.EditValue = "Browse network instances..."
        Me.hlGetInstance.Location = New System.Drawing.Point(325, 38)
        Me.hlGetInstance.Name = "hlGetInstance"
        Me.hlGetInstance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hlGetInstance.Properties.Appearance.Options.UseBackColor = True
        Me.hlGetInstance.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hlGetInstance.Size = New System.Drawing.Size(176, 18)
        Me.hlGetInstance.TabIndex = 1
        '
        'pnlExistInstanceNote
        '
        Me.pnlExistInstanceNote.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlExistInstanceNote.Appearance.Options.UseBackColor = True
        Me.pnlExistInstanceNote.Controls.Add(Me.LabelControl1)
        Me.pnlExistInstanceNote.Controls.Add(Me.lblExistInstance)
        Me.pnlExistInstanceNote.Location = New System.Drawing.Point(12, 145)
        Me.pnlExistInstanceNote.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlExistInstanceNote.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlExistInstanceNote.Name = "pnlExistInstanceNote"
        Me.pnlExistInstanceNote.Size = New System.Drawing.Size(530, 66)
        Me.pnlExistInstanceNote.TabIndex = 20
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Image = CType(resources.GetObject("LabelControl1.Appearance.Image"), System.Drawing.Image)
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseImage = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftTop
        Me.LabelControl1.Location = New System.Drawing.Point(7, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(52, 21)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Note:"
        '
        'lblExistInstance
        '
        Me.lblExistInstance.AllowHtmlString = True
        Me.lblExistInstance.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblExistInstance.Appearance.Options.UseBackColor = True
        Me.lblExistInstance.Appearance.Options.UseTextOptions = True
        Me.lblExistInstance.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblExistInstance.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblExistInstance.Location = New System.Drawing.Point(61, 8)
        Me.lblExistInstance.Name = "lblExistInstance"
        Me.lblExistInstance.Size = New System.Drawing.Size(461, 50)
        Me.lblExistInstance.TabIndex = 0
        Me.lblExistInstance.Text = resources.GetString("lblExistInstance.Text")
        '
        'hlSAValidate
        '
        Me.hlSAValidate.EditValue = "Check Connection..."
        Me.hlSAValidate.Location = New System.Drawing.Point(472, 36)
        Me.hlSAValidate.Name = "hlSAValidate"
        Me.hlSAValidate.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hlSAValidate.Size = New System.Drawing.Size(45, 18)
        Me.hlSAValidate.TabIndex = 2
        Me.hlSAValidate.Visible = False
        '
        'lblInstanceName
        '
        Me.lblInstanceName.Location = New System.Drawing.Point(12, 41)
        Me.lblInstanceName.Name = "lblInstanceName"
        Me.lblInstanceName.Size = New System.Drawing.Size(81, 13)
        Me.lblInstanceName.TabIndex = 18
        Me.lblInstanceName.Text = "Server Instance:"
        '
        'lblPwd
        '
        Me.lblPwd.Location = New System.Drawing.Point(12, 85)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(68, 13)
        Me.lblPwd.TabIndex = 15
        Me.lblPwd.Text = "'sa' password:"
        '
        'txtpwd
        '
        Me.txtpwd.Location = New System.Drawing.Point(116, 81)
        Me.txtpwd.Name = "txtpwd"
        Me.txtpwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpwd.Size = New System.Drawing.Size(136, 20)
        Me.txtpwd.TabIndex = 2
        '
        'lblsqlName
        '
        Me.lblsqlName.Location = New System.Drawing.Point(118, 60)
        Me.lblsqlName.Name = "lblsqlName"
        Me.lblsqlName.Size = New System.Drawing.Size(150, 13)
        Me.lblsqlName.TabIndex = 11
        Me.lblsqlName.Text = "(ex. SQLServer\Instancename)"
        '
        'txtInstanceName
        '
        Me.txtInstanceName.Location = New System.Drawing.Point(116, 37)
        Me.txtInstanceName.Name = "txtInstanceName"
        Me.txtInstanceName.Size = New System.Drawing.Size(203, 20)
        Me.txtInstanceName.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(410, 241)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(491, 241)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'frmDBChange
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(574, 267)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.pnlExistanceInstance)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBChange"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Attach To a New Database"
        CType(Me.pnlExistanceInstance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExistanceInstance.ResumeLayout(False)
        Me.pnlExistanceInstance.PerformLayout()
        CType(Me.lnkVerify.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ledatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvleDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hlGetInstance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlExistInstanceNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExistInstanceNote.ResumeLayout(False)
        CType(Me.hlSAValidate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtpwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInstanceName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlExistanceInstance As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ledatabase As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gvleDatabase As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblDB As DevExpress.XtraEditors.LabelControl
    Friend WithEvents hlGetInstance As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents pnlExistInstanceNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblExistInstance As DevExpress.XtraEditors.LabelControl
    Friend WithEvents hlSAValidate As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblInstanceName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPwd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtpwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblsqlName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtInstanceName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDabasetitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lnkVerify As DevExpress.XtraEditors.HyperLinkEdit
End Class
