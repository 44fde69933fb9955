Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfCustomStamp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfCustomStamp))
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.clrBase = New DevExpress.XtraEditors.ColorEdit
        Me.clrgrd2 = New DevExpress.XtraEditors.ColorEdit
        Me.clrgrd1 = New DevExpress.XtraEditors.ColorEdit
        Me.lblbase = New System.Windows.Forms.Label
        Me.lblGrd1 = New System.Windows.Forms.Label
        Me.lblgrd2 = New System.Windows.Forms.Label
        Me.grpColor = New System.Windows.Forms.GroupBox
        Me.lblsub = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtsub = New DevExpress.XtraEditors.TextEdit
        Me.txtstamp = New DevExpress.XtraEditors.TextEdit
        CType(Me.clrBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clrgrd2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clrgrd1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColor.SuspendLayout()
        CType(Me.txtsub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtstamp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(151, 169)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(60, 23)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(222, 169)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        '
        'clrBase
        '
        Me.clrBase.EditValue = System.Drawing.Color.Empty
        Me.clrBase.Location = New System.Drawing.Point(144, 17)
        Me.clrBase.Name = "clrBase"
        Me.clrBase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.clrBase.Size = New System.Drawing.Size(100, 20)
        Me.clrBase.TabIndex = 1
        '
        'clrgrd2
        '
        Me.clrgrd2.EditValue = System.Drawing.Color.Empty
        Me.clrgrd2.Location = New System.Drawing.Point(144, 65)
        Me.clrgrd2.Name = "clrgrd2"
        Me.clrgrd2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.clrgrd2.Size = New System.Drawing.Size(100, 20)
        Me.clrgrd2.TabIndex = 5
        '
        'clrgrd1
        '
        Me.clrgrd1.EditValue = System.Drawing.Color.Empty
        Me.clrgrd1.Location = New System.Drawing.Point(144, 41)
        Me.clrgrd1.Name = "clrgrd1"
        Me.clrgrd1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.clrgrd1.Size = New System.Drawing.Size(100, 20)
        Me.clrgrd1.TabIndex = 3
        '
        'lblbase
        '
        Me.lblbase.AutoSize = True
        Me.lblbase.BackColor = System.Drawing.Color.Transparent
        Me.lblbase.Location = New System.Drawing.Point(17, 21)
        Me.lblbase.Name = "lblbase"
        Me.lblbase.Size = New System.Drawing.Size(62, 13)
        Me.lblbase.TabIndex = 0
        Me.lblbase.Text = "Base Color:"
        '
        'lblGrd1
        '
        Me.lblGrd1.AutoSize = True
        Me.lblGrd1.BackColor = System.Drawing.Color.Transparent
        Me.lblGrd1.Location = New System.Drawing.Point(17, 45)
        Me.lblGrd1.Name = "lblGrd1"
        Me.lblGrd1.Size = New System.Drawing.Size(107, 13)
        Me.lblGrd1.TabIndex = 2
        Me.lblGrd1.Text = "Gradient Start Color:"
        '
        'lblgrd2
        '
        Me.lblgrd2.AutoSize = True
        Me.lblgrd2.BackColor = System.Drawing.Color.Transparent
        Me.lblgrd2.Location = New System.Drawing.Point(17, 69)
        Me.lblgrd2.Name = "lblgrd2"
        Me.lblgrd2.Size = New System.Drawing.Size(101, 13)
        Me.lblgrd2.TabIndex = 4
        Me.lblgrd2.Text = "Gradient End Color:"
        '
        'grpColor
        '
        Me.grpColor.Controls.Add(Me.lblgrd2)
        Me.grpColor.Controls.Add(Me.lblbase)
        Me.grpColor.Controls.Add(Me.clrgrd2)
        Me.grpColor.Controls.Add(Me.clrgrd1)
        Me.grpColor.Controls.Add(Me.lblGrd1)
        Me.grpColor.Controls.Add(Me.clrBase)
        Me.grpColor.Location = New System.Drawing.Point(14, 62)
        Me.grpColor.Name = "grpColor"
        Me.grpColor.Size = New System.Drawing.Size(260, 96)
        Me.grpColor.TabIndex = 4
        Me.grpColor.TabStop = False
        Me.grpColor.Text = "Colors"
        '
        'lblsub
        '
        Me.lblsub.AutoSize = True
        Me.lblsub.BackColor = System.Drawing.Color.Transparent
        Me.lblsub.Location = New System.Drawing.Point(14, 42)
        Me.lblsub.Name = "lblsub"
        Me.lblsub.Size = New System.Drawing.Size(47, 13)
        Me.lblsub.TabIndex = 2
        Me.lblsub.Text = "Subject:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(14, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Enter the text:"
        '
        'txtsub
        '
        Me.txtsub.Location = New System.Drawing.Point(96, 39)
        Me.txtsub.Name = "txtsub"
        Me.txtsub.Properties.MaxLength = 50
        Me.txtsub.Size = New System.Drawing.Size(180, 20)
        Me.txtsub.TabIndex = 7
        '
        'txtstamp
        '
        Me.txtstamp.Location = New System.Drawing.Point(96, 13)
        Me.txtstamp.Name = "txtstamp"
        Me.txtstamp.Properties.MaxLength = 50
        Me.txtstamp.Size = New System.Drawing.Size(180, 20)
        Me.txtstamp.TabIndex = 8
        '
        'frmPdfCustomStamp
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(287, 198)
        Me.Controls.Add(Me.txtstamp)
        Me.Controls.Add(Me.txtsub)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblsub)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.grpColor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfCustomStamp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Custom Stamp"
        CType(Me.clrBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clrgrd2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clrgrd1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColor.ResumeLayout(False)
        Me.grpColor.PerformLayout()
        CType(Me.txtsub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtstamp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clrBase As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents clrgrd2 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents clrgrd1 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents lblbase As System.Windows.Forms.Label
    Friend WithEvents lblGrd1 As System.Windows.Forms.Label
    Friend WithEvents lblgrd2 As System.Windows.Forms.Label
    Friend WithEvents grpColor As System.Windows.Forms.GroupBox
    Friend WithEvents lblsub As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtsub As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtstamp As DevExpress.XtraEditors.TextEdit
End Class
End Namespace
