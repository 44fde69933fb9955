Namespace ZenvaVan
Partial Public Class frmMakeCurrent
   Inherits DevExpress.XtraEditors.XtraForm

   Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl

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
    Friend WithEvents lblMesg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbxSavesearch As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMesg = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.tbxSavesearch = New DevExpress.XtraEditors.MemoEdit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.tbxSavesearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMesg
        '
        Me.lblMesg.Location = New System.Drawing.Point(8, 11)
        Me.lblMesg.Name = "lblMesg"
        Me.lblMesg.Size = New System.Drawing.Size(169, 13)
        Me.lblMesg.TabIndex = 6
        Me.lblMesg.Text = "Please enter notes for this version:"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.SimpleButton2.Location = New System.Drawing.Point(195, 106)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(75, 20)
        Me.SimpleButton2.TabIndex = 2
        Me.SimpleButton2.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(114, 106)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.tbxSavesearch)
        Me.PanelControl1.Controls.Add(Me.lblMesg)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(5, 5)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(265, 85)
        Me.PanelControl1.TabIndex = 0
        '
        'tbxSavesearch
        '
        Me.tbxSavesearch.Location = New System.Drawing.Point(7, 31)
        Me.tbxSavesearch.Name = "tbxSavesearch"
        Me.tbxSavesearch.Properties.MaxLength = 250
        Me.tbxSavesearch.Size = New System.Drawing.Size(248, 43)
        Me.tbxSavesearch.TabIndex = 0
        '
        'frmMakeCurrent
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.SimpleButton2
        Me.ClientSize = New System.Drawing.Size(275, 132)
        Me.Controls.Add(Me.SimpleButton2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMakeCurrent"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Make Current"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.tbxSavesearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

   End Sub

End Class

End Namespace
