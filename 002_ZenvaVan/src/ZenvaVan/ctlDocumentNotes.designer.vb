Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDocumentNotes
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDocumentNotes))
        Me.grpNotes = New DevExpress.XtraEditors.GroupControl
        Me.pnlDocumentsNotes = New DevExpress.XtraEditors.PanelControl
        Me.cmdNoteShow = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDocumentNotes = New DevExpress.XtraEditors.SimpleButton
        Me.txtNotes = New DevExpress.XtraEditors.MemoEdit
        CType(Me.grpNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNotes.SuspendLayout()
        CType(Me.pnlDocumentsNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocumentsNotes.SuspendLayout()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpNotes
        '
        Me.grpNotes.Appearance.Options.UseTextOptions = True
        Me.grpNotes.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.grpNotes.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grpNotes.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpNotes.AppearanceCaption.Options.UseFont = True
        Me.grpNotes.Controls.Add(Me.pnlDocumentsNotes)
        Me.grpNotes.Controls.Add(Me.txtNotes)
        Me.grpNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpNotes.Location = New System.Drawing.Point(0, 0)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(197, 120)
        Me.grpNotes.TabIndex = 2
        Me.grpNotes.Text = "Document Notes"
        '
        'pnlDocumentsNotes
        '
        Me.pnlDocumentsNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDocumentsNotes.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDocumentsNotes.Appearance.Options.UseBackColor = True
        Me.pnlDocumentsNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocumentsNotes.Controls.Add(Me.cmdNoteShow)
        Me.pnlDocumentsNotes.Controls.Add(Me.cmdDocumentNotes)
        Me.pnlDocumentsNotes.Location = New System.Drawing.Point(154, 2)
        Me.pnlDocumentsNotes.Name = "pnlDocumentsNotes"
        Me.pnlDocumentsNotes.Size = New System.Drawing.Size(40, 18)
        Me.pnlDocumentsNotes.TabIndex = 30
        '
        'cmdNoteShow
        '
        Me.cmdNoteShow.AllowFocus = False
        Me.cmdNoteShow.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdNoteShow.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNoteShow.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdNoteShow.Appearance.Options.UseBackColor = True
        Me.cmdNoteShow.Appearance.Options.UseFont = True
        Me.cmdNoteShow.Appearance.Options.UseForeColor = True
        Me.cmdNoteShow.Appearance.Options.UseTextOptions = True
        Me.cmdNoteShow.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNoteShow.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdNoteShow.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdNoteShow.Image = CType(resources.GetObject("cmdNoteShow.Image"), System.Drawing.Image)
        Me.cmdNoteShow.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdNoteShow.Location = New System.Drawing.Point(5, 2)
        Me.cmdNoteShow.Name = "cmdNoteShow"
        Me.cmdNoteShow.Size = New System.Drawing.Size(16, 16)
        Me.cmdNoteShow.TabIndex = 7
        Me.cmdNoteShow.ToolTip = "Edit Notes"
        '
        'cmdDocumentNotes
        '
        Me.cmdDocumentNotes.AllowFocus = False
        Me.cmdDocumentNotes.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdDocumentNotes.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDocumentNotes.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdDocumentNotes.Appearance.Options.UseBackColor = True
        Me.cmdDocumentNotes.Appearance.Options.UseFont = True
        Me.cmdDocumentNotes.Appearance.Options.UseForeColor = True
        Me.cmdDocumentNotes.Appearance.Options.UseTextOptions = True
        Me.cmdDocumentNotes.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDocumentNotes.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdDocumentNotes.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdDocumentNotes.Image = CType(resources.GetObject("cmdDocumentNotes.Image"), System.Drawing.Image)
        Me.cmdDocumentNotes.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdDocumentNotes.Location = New System.Drawing.Point(23, 2)
        Me.cmdDocumentNotes.Name = "cmdDocumentNotes"
        Me.cmdDocumentNotes.Size = New System.Drawing.Size(16, 16)
        Me.cmdDocumentNotes.TabIndex = 6
        Me.cmdDocumentNotes.ToolTip = "Close"
        '
        'txtNotes
        '
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(2, 25)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtNotes.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.txtNotes.Properties.Appearance.Options.UseBackColor = True
        Me.txtNotes.Properties.Appearance.Options.UseForeColor = True
        Me.txtNotes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtNotes.Properties.MaxLength = 5000
        Me.txtNotes.Properties.ReadOnly = True
        Me.txtNotes.Size = New System.Drawing.Size(193, 93)
        Me.txtNotes.TabIndex = 0
        '
        'ctlDocumentNotes
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.grpNotes)
        Me.MinimumSize = New System.Drawing.Size(197, 120)
        Me.Name = "ctlDocumentNotes"
        Me.Size = New System.Drawing.Size(197, 120)
        CType(Me.grpNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNotes.ResumeLayout(False)
        CType(Me.pnlDocumentsNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocumentsNotes.ResumeLayout(False)
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpNotes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlDocumentsNotes As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdNoteShow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDocumentNotes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtNotes As DevExpress.XtraEditors.MemoEdit

End Class
End Namespace
