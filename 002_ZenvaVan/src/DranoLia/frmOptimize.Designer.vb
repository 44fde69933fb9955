Imports System.Windows.Forms

Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptimize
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
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.lblOptimization = New System.Windows.Forms.Label
        Me.btnRemind = New DevExpress.XtraEditors.SimpleButton
        Me.btnSkip = New DevExpress.XtraEditors.SimpleButton
        Me.btnStart = New DevExpress.XtraEditors.SimpleButton
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lblOptimization)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 3)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(444, 139)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Optimization"
        '
        'lblOptimization
        '
        Me.lblOptimization.Location = New System.Drawing.Point(5, 26)
        Me.lblOptimization.Name = "lblOptimization"
        Me.lblOptimization.Size = New System.Drawing.Size(434, 99)
        Me.lblOptimization.TabIndex = 6
        '
        'btnRemind
        '
        Me.btnRemind.Location = New System.Drawing.Point(5, 148)
        Me.btnRemind.Name = "btnRemind"
        Me.btnRemind.Size = New System.Drawing.Size(153, 30)
        Me.btnRemind.TabIndex = 1
        Me.btnRemind.Text = "&Remind Me On Next Startup"
        '
        'btnSkip
        '
        Me.btnSkip.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSkip.Location = New System.Drawing.Point(294, 148)
        Me.btnSkip.Name = "btnSkip"
        Me.btnSkip.Size = New System.Drawing.Size(75, 30)
        Me.btnSkip.TabIndex = 2
        Me.btnSkip.Text = "S&kip"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(373, 148)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 30)
        Me.btnStart.TabIndex = 0
        Me.btnStart.Text = "&Start"
        '
        'frmOptimize
        '
        Me.AcceptButton = Me.btnStart
        Me.CancelButton = Me.btnSkip
        Me.ClientSize = New System.Drawing.Size(453, 181)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnSkip)
        Me.Controls.Add(Me.btnRemind)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptimize"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnRemind As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSkip As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblOptimization As System.Windows.Forms.Label
End Class
End Namespace
