Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSaveSearch
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblMesg As System.Windows.Forms.Label
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbxSavesearch As DevExpress.XtraEditors.TextEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMesg = New System.Windows.Forms.Label
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.tbxSavesearch = New DevExpress.XtraEditors.TextEdit
        CType(Me.tbxSavesearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMesg
        '
        Me.lblMesg.Location = New System.Drawing.Point(8, 8)
        Me.lblMesg.Name = "lblMesg"
        Me.lblMesg.Size = New System.Drawing.Size(272, 16)
        Me.lblMesg.TabIndex = 6
        Me.lblMesg.Text = "Enter a name for this search criteria:"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.SimpleButton2.Location = New System.Drawing.Point(208, 64)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(75, 24)
        Me.SimpleButton2.TabIndex = 7
        Me.SimpleButton2.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(128, 64)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
        '
        'tbxSavesearch
        '
        Me.tbxSavesearch.EditValue = ""
        Me.tbxSavesearch.Location = New System.Drawing.Point(8, 32)
        Me.tbxSavesearch.Name = "tbxSavesearch"
        Me.tbxSavesearch.Properties.MaxLength = 50
        Me.tbxSavesearch.Size = New System.Drawing.Size(272, 20)
        Me.tbxSavesearch.TabIndex = 4
        '
        'frmSaveSearch
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.SimpleButton2
        Me.ClientSize = New System.Drawing.Size(290, 96)
        Me.Controls.Add(Me.lblMesg)
        Me.Controls.Add(Me.SimpleButton2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tbxSavesearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSaveSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Save Search"
        CType(Me.tbxSavesearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
