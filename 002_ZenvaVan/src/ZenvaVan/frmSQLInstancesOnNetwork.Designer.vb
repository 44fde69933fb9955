Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLInstancesOnNetwork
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
        Me.gdinstances = New DevExpress.XtraGrid.GridControl
        Me.gvinstances = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        CType(Me.gdinstances, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvinstances, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gdinstances
        '
        Me.gdinstances.Location = New System.Drawing.Point(4, 3)
        Me.gdinstances.MainView = Me.gvinstances
        Me.gdinstances.Name = "gdinstances"
        Me.gdinstances.Padding = New System.Windows.Forms.Padding(2)
        Me.gdinstances.Size = New System.Drawing.Size(193, 104)
        Me.gdinstances.TabIndex = 11
        Me.gdinstances.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvinstances})
        '
        'gvinstances
        '
        Me.gvinstances.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvinstances.GridControl = Me.gdinstances
        Me.gvinstances.Name = "gvinstances"
        Me.gvinstances.OptionsBehavior.Editable = False
        Me.gvinstances.OptionsCustomization.AllowColumnMoving = False
        Me.gvinstances.OptionsCustomization.AllowColumnResizing = False
        Me.gvinstances.OptionsCustomization.AllowFilter = False
        Me.gvinstances.OptionsCustomization.AllowGroup = False
        Me.gvinstances.OptionsFilter.AllowColumnMRUFilterList = False
        Me.gvinstances.OptionsFilter.AllowFilterEditor = False
        Me.gvinstances.OptionsFilter.AllowMRUFilterList = False
        Me.gvinstances.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvinstances.OptionsView.ShowGroupPanel = False
        Me.gvinstances.OptionsView.ShowIndicator = False
        Me.gvinstances.OptionsView.ShowVertLines = False
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(120, 112)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "OK"
        '
        'frmSQLInstancesOnNetwork
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(200, 142)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.gdinstances)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSQLInstancesOnNetwork"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.gdinstances, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvinstances, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gdinstances As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvinstances As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
