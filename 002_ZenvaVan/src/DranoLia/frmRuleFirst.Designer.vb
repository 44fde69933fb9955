Namespace DranoLia
Partial Class frmRuleFirst
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pcMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents cbFilter As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblFilterFor As System.Windows.Forms.Label
    Friend WithEvents lblFilterShows As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.pcMain = New DevExpress.XtraEditors.PanelControl()
        Me.lblFilterShows = New System.Windows.Forms.Label()
        Me.lblFilterFor = New System.Windows.Forms.Label()
        Me.btnNew = New DevExpress.XtraEditors.SimpleButton()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.cbFilter = New DevExpress.XtraEditors.ComboBoxEdit()
        CType(Me.pcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcMain.SuspendLayout()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(376, 236)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 25)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Close"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(376, 184)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 25)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "&Delete"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(376, 132)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(75, 25)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "&Edit"
        '
        'pcMain
        '
        Me.pcMain.Controls.Add(Me.lblFilterShows)
        Me.pcMain.Controls.Add(Me.lblFilterFor)
        Me.pcMain.Controls.Add(Me.btnNew)
        Me.pcMain.Controls.Add(Me.btnEdit)
        Me.pcMain.Controls.Add(Me.btnDelete)
        Me.pcMain.Controls.Add(Me.btnClose)
        Me.pcMain.Location = New System.Drawing.Point(0, 4)
        Me.pcMain.Name = "pcMain"
        Me.pcMain.Size = New System.Drawing.Size(480, 297)
        Me.pcMain.TabIndex = 17
        Me.pcMain.Text = "PanelControl1"
        '
        'lblFilterShows
        '
        Me.lblFilterShows.Location = New System.Drawing.Point(8, 48)
        Me.lblFilterShows.Name = "lblFilterShows"
        Me.lblFilterShows.Size = New System.Drawing.Size(272, 16)
        Me.lblFilterShows.TabIndex = 18
        Me.lblFilterShows.Text = "Enabled filters are run automatically shown below."
        '
        'lblFilterFor
        '
        Me.lblFilterFor.Location = New System.Drawing.Point(8, 14)
        Me.lblFilterFor.Name = "lblFilterFor"
        Me.lblFilterFor.Size = New System.Drawing.Size(64, 16)
        Me.lblFilterFor.TabIndex = 17
        Me.lblFilterFor.Text = "Filters for:"
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(376, 80)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(75, 25)
        Me.btnNew.TabIndex = 3
        Me.btnNew.Text = "&New"
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsCustomization.AllowColumnMoving = False
        Me.gvMain.OptionsCustomization.AllowFilter = False
        Me.gvMain.OptionsCustomization.AllowSort = False
        Me.gvMain.OptionsMenu.EnableColumnMenu = False
        Me.gvMain.OptionsMenu.EnableFooterMenu = False
        Me.gvMain.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowHorzLines = False
        Me.gvMain.OptionsView.ShowIndicator = False
        Me.gvMain.OptionsView.ShowVertLines = False
        '
        'gcMain
        '
        Me.gcMain.EmbeddedNavigator.Name = ""
        Me.gcMain.Location = New System.Drawing.Point(8, 72)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(360, 203)
        Me.gcMain.TabIndex = 2
        Me.gcMain.TabStop = False
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'cbFilter
        '
        Me.cbFilter.EditValue = ""
        Me.cbFilter.Location = New System.Drawing.Point(68, 16)
        Me.cbFilter.Name = "cbFilter"
        Me.cbFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbFilter.Properties.Items.AddRange(New Object() {"Incoming mails", "Outgoing mails"})
        Me.cbFilter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbFilter.Size = New System.Drawing.Size(168, 20)
        Me.cbFilter.TabIndex = 1
        '
        'frmRuleFirst
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(458, 283)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.cbFilter)
        Me.Controls.Add(Me.pcMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRuleFirst"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rule Wizard"
        CType(Me.pcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcMain.ResumeLayout(False)
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
