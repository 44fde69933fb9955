Partial Class frmSelectAttachement
    Inherits DevExpress.XtraEditors.XtraForm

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

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdSelectOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSelectCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSelectAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSelectNone As DevExpress.XtraEditors.SimpleButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdSelectOK = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSelectCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSelectAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSelectNone = New DevExpress.XtraEditors.SimpleButton
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Top
        '
        '
        '
        Me.GridControl1.EmbeddedNavigator.Name = ""
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(362, 272)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowSort = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsView.ShowFilterPanel = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'cmdSelectOK
        '
        Me.cmdSelectOK.Location = New System.Drawing.Point(200, 288)
        Me.cmdSelectOK.Name = "cmdSelectOK"
        Me.cmdSelectOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdSelectOK.TabIndex = 1
        Me.cmdSelectOK.Text = "&OK"
        '
        'cmdSelectCancel
        '
        Me.cmdSelectCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdSelectCancel.Location = New System.Drawing.Point(280, 288)
        Me.cmdSelectCancel.Name = "cmdSelectCancel"
        Me.cmdSelectCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdSelectCancel.TabIndex = 2
        Me.cmdSelectCancel.Text = "&Cancel"
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(8, 288)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(75, 25)
        Me.cmdSelectAll.TabIndex = 3
        Me.cmdSelectAll.Text = "Select &All"
        '
        'cmdSelectNone
        '
        Me.cmdSelectNone.Location = New System.Drawing.Point(88, 288)
        Me.cmdSelectNone.Name = "cmdSelectNone"
        Me.cmdSelectNone.Size = New System.Drawing.Size(75, 25)
        Me.cmdSelectNone.TabIndex = 4
        Me.cmdSelectNone.Text = "Select &None"
        '
        'frmSelectAttachement
        '
        Me.AcceptButton = Me.cmdSelectOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdSelectCancel
        Me.ClientSize = New System.Drawing.Size(362, 320)
        Me.Controls.Add(Me.cmdSelectNone)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.cmdSelectCancel)
        Me.Controls.Add(Me.cmdSelectOK)
        Me.Controls.Add(Me.GridControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectAttachement"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Attachment(s)"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
