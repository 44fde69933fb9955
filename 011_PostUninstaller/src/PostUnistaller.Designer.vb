<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PostUnistaller
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTask = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbSQL = New System.Windows.Forms.PictureBox()
        Me.pbDocsvault = New System.Windows.Forms.PictureBox()
        Me.lblDoneSQL = New System.Windows.Forms.Label()
        Me.lblwait = New System.Windows.Forms.Label()
        Me.lblSQLService = New System.Windows.Forms.Label()
        Me.lblDoneDocsvault = New System.Windows.Forms.Label()
        Me.DocsvaultService = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.pbSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDocsvault, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTask
        '
        Me.lblTask.AutoSize = True
        Me.lblTask.Location = New System.Drawing.Point(27, 48)
        Me.lblTask.Name = "lblTask"
        Me.lblTask.Size = New System.Drawing.Size(300, 13)
        Me.lblTask.TabIndex = 0
        Me.lblTask.Text = "Docsvault uninstaller process is performing the following tasks:"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pbSQL)
        Me.Panel1.Controls.Add(Me.pbDocsvault)
        Me.Panel1.Controls.Add(Me.lblDoneSQL)
        Me.Panel1.Controls.Add(Me.lblwait)
        Me.Panel1.Controls.Add(Me.lblSQLService)
        Me.Panel1.Controls.Add(Me.lblDoneDocsvault)
        Me.Panel1.Controls.Add(Me.DocsvaultService)
        Me.Panel1.Controls.Add(Me.lblTask)
        Me.Panel1.Location = New System.Drawing.Point(6, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(484, 368)
        Me.Panel1.TabIndex = 1
        '
        'pbSQL
        '
        Me.pbSQL.BackColor = System.Drawing.Color.Transparent
        Me.pbSQL.Image = Global.PostUninstaller.My.Resources.Resources.rotate
        Me.pbSQL.Location = New System.Drawing.Point(54, 152)
        Me.pbSQL.Name = "pbSQL"
        Me.pbSQL.Size = New System.Drawing.Size(24, 24)
        Me.pbSQL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbSQL.TabIndex = 7
        Me.pbSQL.TabStop = False
        Me.pbSQL.Visible = False
        '
        'pbDocsvault
        '
        Me.pbDocsvault.BackColor = System.Drawing.Color.Transparent
        Me.pbDocsvault.Image = Global.PostUninstaller.My.Resources.Resources.rotate
        Me.pbDocsvault.InitialImage = Nothing
        Me.pbDocsvault.Location = New System.Drawing.Point(54, 90)
        Me.pbDocsvault.Name = "pbDocsvault"
        Me.pbDocsvault.Size = New System.Drawing.Size(24, 24)
        Me.pbDocsvault.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbDocsvault.TabIndex = 6
        Me.pbDocsvault.TabStop = False
        Me.pbDocsvault.Visible = False
        '
        'lblDoneSQL
        '
        Me.lblDoneSQL.AutoSize = True
        Me.lblDoneSQL.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblDoneSQL.Location = New System.Drawing.Point(306, 152)
        Me.lblDoneSQL.Name = "lblDoneSQL"
        Me.lblDoneSQL.Size = New System.Drawing.Size(33, 13)
        Me.lblDoneSQL.TabIndex = 5
        Me.lblDoneSQL.Text = "Done"
        Me.lblDoneSQL.Visible = False
        '
        'lblwait
        '
        Me.lblwait.AutoSize = True
        Me.lblwait.Location = New System.Drawing.Point(84, 170)
        Me.lblwait.Name = "lblwait"
        Me.lblwait.Size = New System.Drawing.Size(243, 13)
        Me.lblwait.TabIndex = 4
        Me.lblwait.Text = "Please wait... this process usually takes some time"
        Me.lblwait.Visible = False
        '
        'lblSQLService
        '
        Me.lblSQLService.AutoSize = True
        Me.lblSQLService.Location = New System.Drawing.Point(84, 152)
        Me.lblSQLService.Name = "lblSQLService"
        Me.lblSQLService.Size = New System.Drawing.Size(216, 13)
        Me.lblSQLService.TabIndex = 3
        Me.lblSQLService.Text = "Removing Docsvault SQL Server instance..."
        '
        'lblDoneDocsvault
        '
        Me.lblDoneDocsvault.AutoSize = True
        Me.lblDoneDocsvault.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblDoneDocsvault.Location = New System.Drawing.Point(261, 95)
        Me.lblDoneDocsvault.Name = "lblDoneDocsvault"
        Me.lblDoneDocsvault.Size = New System.Drawing.Size(33, 13)
        Me.lblDoneDocsvault.TabIndex = 2
        Me.lblDoneDocsvault.Text = "Done"
        Me.lblDoneDocsvault.Visible = False
        '
        'DocsvaultService
        '
        Me.DocsvaultService.AutoSize = True
        Me.DocsvaultService.Location = New System.Drawing.Point(84, 95)
        Me.DocsvaultService.Name = "DocsvaultService"
        Me.DocsvaultService.Size = New System.Drawing.Size(157, 13)
        Me.DocsvaultService.TabIndex = 1
        Me.DocsvaultService.Text = "Removing Docsvault services..."
        Me.DocsvaultService.Visible = False
        '
        'PostUnistaller
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 389)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PostUnistaller"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Docsvault Uninstall Tasks"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDocsvault, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTask As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblDoneDocsvault As System.Windows.Forms.Label
    Friend WithEvents DocsvaultService As System.Windows.Forms.Label
    Friend WithEvents lblSQLService As System.Windows.Forms.Label
    Friend WithEvents lblDoneSQL As System.Windows.Forms.Label
    Friend WithEvents lblwait As System.Windows.Forms.Label
    Friend WithEvents pbSQL As System.Windows.Forms.PictureBox
    Friend WithEvents pbDocsvault As System.Windows.Forms.PictureBox

End Class
