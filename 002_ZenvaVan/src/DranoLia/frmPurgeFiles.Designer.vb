Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPurgeFiles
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
        Me.btnPurge = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.lblFilePurge = New System.Windows.Forms.Label
        Me.cmbPurgeBy = New DevExpress.XtraEditors.ComboBoxEdit
        Me.dtEditFile = New DevExpress.XtraEditors.DateEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.gcOCR = New DevExpress.XtraEditors.GroupControl
        CType(Me.cmbPurgeBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEditFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcOCR.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPurge
        '
        Me.btnPurge.Location = New System.Drawing.Point(226, 68)
        Me.btnPurge.Name = "btnPurge"
        Me.btnPurge.Size = New System.Drawing.Size(52, 28)
        Me.btnPurge.TabIndex = 2
        Me.btnPurge.Text = "&Purge"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(284, 68)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(52, 28)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'lblFilePurge
        '
        Me.lblFilePurge.Location = New System.Drawing.Point(3, 30)
        Me.lblFilePurge.Name = "lblFilePurge"
        Me.lblFilePurge.Size = New System.Drawing.Size(59, 22)
        Me.lblFilePurge.TabIndex = 4
        Me.lblFilePurge.Text = "Purge files "
        '
        'cmbPurgeBy
        '
        Me.cmbPurgeBy.Location = New System.Drawing.Point(62, 27)
        Me.cmbPurgeBy.Name = "cmbPurgeBy"
        Me.cmbPurgeBy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPurgeBy.Properties.Items.AddRange(New Object() {"Created", "Modified"})
        Me.cmbPurgeBy.Properties.Sorted = True
        Me.cmbPurgeBy.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbPurgeBy.Size = New System.Drawing.Size(109, 20)
        Me.cmbPurgeBy.TabIndex = 0
        '
        'dtEditFile
        '
        Me.dtEditFile.EditValue = Nothing
        Me.dtEditFile.Location = New System.Drawing.Point(227, 27)
        Me.dtEditFile.Name = "dtEditFile"
        Me.dtEditFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtEditFile.Size = New System.Drawing.Size(109, 20)
        Me.dtEditFile.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(180, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 19)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "before"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(336, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(10, 18)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "."
        '
        'gcOCR
        '
        Me.gcOCR.Controls.Add(Me.lblFilePurge)
        Me.gcOCR.Controls.Add(Me.Label1)
        Me.gcOCR.Controls.Add(Me.btnPurge)
        Me.gcOCR.Controls.Add(Me.Label3)
        Me.gcOCR.Controls.Add(Me.cmbPurgeBy)
        Me.gcOCR.Controls.Add(Me.dtEditFile)
        Me.gcOCR.Controls.Add(Me.btnCancel)
        Me.gcOCR.Location = New System.Drawing.Point(4, 2)
        Me.gcOCR.Name = "gcOCR"
        Me.gcOCR.Size = New System.Drawing.Size(345, 105)
        Me.gcOCR.TabIndex = 10
        Me.gcOCR.Text = "Purge Documents"
        '
        'frmPurgeFiles
        '
        Me.AcceptButton = Me.btnPurge
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(353, 109)
        Me.Controls.Add(Me.gcOCR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPurgeFiles"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.cmbPurgeBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEditFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcOCR.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPurge As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lkeditPurgeFile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblFilePurge As System.Windows.Forms.Label
    Friend WithEvents cmbPurgeBy As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents dtEditFile As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gcOCR As DevExpress.XtraEditors.GroupControl
End Class
End Namespace
