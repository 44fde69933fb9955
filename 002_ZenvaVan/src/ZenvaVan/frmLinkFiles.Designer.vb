Namespace ZenvaVan
Partial Class frmLinkFiles
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdLinkTo As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvLinkTo As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblFilename As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFileName As DevExpress.XtraEditors.TextEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gdLinkTo = New DevExpress.XtraGrid.GridControl()
        Me.gvLinkTo = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblFilename = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFileName = New DevExpress.XtraEditors.TextEdit()
        CType(Me.gdLinkTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvLinkTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gdLinkTo
        '
        Me.gdLinkTo.Location = New System.Drawing.Point(8, 40)
        Me.gdLinkTo.MainView = Me.gvLinkTo
        Me.gdLinkTo.Name = "gdLinkTo"
        Me.gdLinkTo.Size = New System.Drawing.Size(392, 152)
        Me.gdLinkTo.TabIndex = 0
        Me.gdLinkTo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvLinkTo})
        '
        'gvLinkTo
        '
        Me.gvLinkTo.GridControl = Me.gdLinkTo
        Me.gvLinkTo.Name = "gvLinkTo"
        Me.gvLinkTo.OptionsBehavior.Editable = False
        Me.gvLinkTo.OptionsCustomization.AllowColumnMoving = False
        Me.gvLinkTo.OptionsCustomization.AllowFilter = False
        Me.gvLinkTo.OptionsCustomization.AllowGroup = False
        Me.gvLinkTo.OptionsMenu.EnableColumnMenu = False
        Me.gvLinkTo.OptionsMenu.EnableFooterMenu = False
        Me.gvLinkTo.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvLinkTo.OptionsView.ShowGroupPanel = False
        Me.gvLinkTo.OptionsView.ShowIndicator = False
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(328, 199)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Close"
        '
        'lblFilename
        '
        Me.lblFilename.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblFilename.Appearance.Options.UseFont = True
        Me.lblFilename.Location = New System.Drawing.Point(76, 8)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(68, 16)
        Me.lblFilename.TabIndex = 98
        Me.lblFilename.Text = "Description:"
        '
        'Label1
        '
        Me.Label1.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label1.Appearance.Options.UseFont = True
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "File Name:"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(76, 11)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Properties.ReadOnly = True
        Me.txtFileName.Size = New System.Drawing.Size(324, 20)
        Me.txtFileName.TabIndex = 100
        '
        'frmLinkFiles
        '
        Me.AcceptButton = Me.cmdCancel
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(409, 228)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.gdLinkTo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLinkFiles"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmLinkFiles"
        CType(Me.gdLinkTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvLinkTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
