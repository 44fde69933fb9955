Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPDFReorderAdv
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPDFReorderAdv))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.ZoomTrackBarControl1 = New DevExpress.XtraEditors.ZoomTrackBarControl
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.lblPageCount = New DevExpress.XtraEditors.LabelControl
        Me.DvReorder = New CustomLayoutControl.DVViewer
        CType(Me.ZoomTrackBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoomTrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(655, 496)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Close"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(576, 496)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 21)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'ZoomTrackBarControl1
        '
        Me.ZoomTrackBarControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomTrackBarControl1.EditValue = 53
        Me.ZoomTrackBarControl1.Location = New System.Drawing.Point(47, 496)
        Me.ZoomTrackBarControl1.Name = "ZoomTrackBarControl1"
        Me.ZoomTrackBarControl1.Properties.Maximum = 100
        Me.ZoomTrackBarControl1.Properties.Minimum = 53
        Me.ZoomTrackBarControl1.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        Me.ZoomTrackBarControl1.Size = New System.Drawing.Size(143, 18)
        Me.ZoomTrackBarControl1.TabIndex = 5
        Me.ZoomTrackBarControl1.Value = 53
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(9, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(73, 21)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "&Delete"
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl1.Location = New System.Drawing.Point(9, 497)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(30, 13)
        Me.LabelControl1.TabIndex = 8
        Me.LabelControl1.Text = "Zoom:"
        '
        'lblPageCount
        '
        Me.lblPageCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPageCount.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lblPageCount.Appearance.Options.UseForeColor = True
        Me.lblPageCount.Location = New System.Drawing.Point(613, 12)
        Me.lblPageCount.Name = "lblPageCount"
        Me.lblPageCount.Size = New System.Drawing.Size(60, 13)
        Me.lblPageCount.TabIndex = 9
        Me.lblPageCount.Text = "Page Count:"
        '
        'DvReorder
        '
        Me.DvReorder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DvReorder.AspectRatio = New System.Drawing.SizeF(1.7!, 2.2!)
        Me.DvReorder.ChildTableName = Nothing
        Me.DvReorder.ChildTablePKName = Nothing
        Me.DvReorder.CurrentPagePosition = -1
        Me.DvReorder.DocFieldName = Nothing
        Me.DvReorder.DocOrderFieldName = Nothing
        Me.DvReorder.GetFocusedDocInfo = Nothing
        Me.DvReorder.GetFocusedPageInfo = Nothing
        Me.DvReorder.ImageFieldName = Nothing
        Me.DvReorder.InfoFieldName = Nothing
        Me.DvReorder.Location = New System.Drawing.Point(9, 35)
        Me.DvReorder.MasterRowVisibility = True
        Me.DvReorder.MasterTableName = Nothing
        Me.DvReorder.MasterTablePKName = Nothing
        Me.DvReorder.MaxThumbnailSize = 200
        Me.DvReorder.Name = "DvReorder"
        Me.DvReorder.PageOrderFieldName = Nothing
        Me.DvReorder.ScanDocFolderName = "Scanner"
        Me.DvReorder.SeparatorHeight = 100.0R
        Me.DvReorder.SetReadOnly = True
        Me.DvReorder.Size = New System.Drawing.Size(719, 452)
        Me.DvReorder.TabIndex = 0
        Me.DvReorder.Transparancy = CType(150, Short)
        Me.DvReorder.UserControlMode = CustomLayoutControl.DVViewer.ControlMode.Reorder
        Me.DvReorder.ZoomLevel = CType(52, Short)
        '
        'frmPDFReorderAdv
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(736, 525)
        Me.Controls.Add(Me.lblPageCount)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.DvReorder)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.ZoomTrackBarControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(520, 320)
        Me.Name = "frmPDFReorderAdv"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Re-order"
        CType(Me.ZoomTrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoomTrackBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DvReorder As CustomLayoutControl.DVViewer
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ZoomTrackBarControl1 As DevExpress.XtraEditors.ZoomTrackBarControl
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPageCount As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
