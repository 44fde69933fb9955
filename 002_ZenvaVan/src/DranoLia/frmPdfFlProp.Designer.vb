Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfFlProp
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtauthor = New System.Windows.Forms.TextBox
        Me.txtcrt = New System.Windows.Forms.TextBox
        Me.txtprod = New System.Windows.Forms.TextBox
        Me.txtkeywrds = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtsub = New System.Windows.Forms.TextBox
        Me.lblsub = New System.Windows.Forms.Label
        Me.txttitle = New System.Windows.Forms.TextBox
        Me.lbltitle = New System.Windows.Forms.Label
        Me.txtflname = New System.Windows.Forms.TextBox
        Me.lblflname = New System.Windows.Forms.Label
        Me.txtcanPrnt = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtcancopy = New System.Windows.Forms.TextBox
        Me.lblcancopy = New System.Windows.Forms.Label
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 15.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.Label1.Location = New System.Drawing.Point(47, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File Properties: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Author:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Creator:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Producer:"
        '
        'txtauthor
        '
        Me.txtauthor.Location = New System.Drawing.Point(78, 73)
        Me.txtauthor.Name = "txtauthor"
        Me.txtauthor.ReadOnly = True
        Me.txtauthor.Size = New System.Drawing.Size(167, 20)
        Me.txtauthor.TabIndex = 2
        Me.txtauthor.TabStop = False
        '
        'txtcrt
        '
        Me.txtcrt.Location = New System.Drawing.Point(78, 102)
        Me.txtcrt.Name = "txtcrt"
        Me.txtcrt.ReadOnly = True
        Me.txtcrt.Size = New System.Drawing.Size(167, 20)
        Me.txtcrt.TabIndex = 4
        Me.txtcrt.TabStop = False
        '
        'txtprod
        '
        Me.txtprod.Location = New System.Drawing.Point(78, 135)
        Me.txtprod.Name = "txtprod"
        Me.txtprod.ReadOnly = True
        Me.txtprod.Size = New System.Drawing.Size(167, 20)
        Me.txtprod.TabIndex = 6
        Me.txtprod.TabStop = False
        '
        'txtkeywrds
        '
        Me.txtkeywrds.Location = New System.Drawing.Point(78, 166)
        Me.txtkeywrds.Name = "txtkeywrds"
        Me.txtkeywrds.ReadOnly = True
        Me.txtkeywrds.Size = New System.Drawing.Size(167, 20)
        Me.txtkeywrds.TabIndex = 8
        Me.txtkeywrds.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Key Words:"
        '
        'txtsub
        '
        Me.txtsub.Location = New System.Drawing.Point(78, 196)
        Me.txtsub.Name = "txtsub"
        Me.txtsub.ReadOnly = True
        Me.txtsub.Size = New System.Drawing.Size(167, 20)
        Me.txtsub.TabIndex = 10
        Me.txtsub.TabStop = False
        '
        'lblsub
        '
        Me.lblsub.AutoSize = True
        Me.lblsub.BackColor = System.Drawing.Color.Transparent
        Me.lblsub.Location = New System.Drawing.Point(12, 199)
        Me.lblsub.Name = "lblsub"
        Me.lblsub.Size = New System.Drawing.Size(60, 13)
        Me.lblsub.TabIndex = 9
        Me.lblsub.Text = "Subject:"
        '
        'txttitle
        '
        Me.txttitle.Location = New System.Drawing.Point(78, 226)
        Me.txttitle.Name = "txttitle"
        Me.txttitle.ReadOnly = True
        Me.txttitle.Size = New System.Drawing.Size(167, 20)
        Me.txttitle.TabIndex = 12
        Me.txttitle.TabStop = False
        '
        'lbltitle
        '
        Me.lbltitle.AutoSize = True
        Me.lbltitle.BackColor = System.Drawing.Color.Transparent
        Me.lbltitle.Location = New System.Drawing.Point(12, 229)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(60, 13)
        Me.lbltitle.TabIndex = 11
        Me.lbltitle.Text = "Title:"
        '
        'txtflname
        '
        Me.txtflname.Location = New System.Drawing.Point(78, 255)
        Me.txtflname.Name = "txtflname"
        Me.txtflname.ReadOnly = True
        Me.txtflname.Size = New System.Drawing.Size(167, 20)
        Me.txtflname.TabIndex = 14
        Me.txtflname.TabStop = False
        '
        'lblflname
        '
        Me.lblflname.AutoSize = True
        Me.lblflname.BackColor = System.Drawing.Color.Transparent
        Me.lblflname.Location = New System.Drawing.Point(12, 258)
        Me.lblflname.Name = "lblflname"
        Me.lblflname.Size = New System.Drawing.Size(60, 13)
        Me.lblflname.TabIndex = 13
        Me.lblflname.Text = "File Name:"
        '
        'txtcanPrnt
        '
        Me.txtcanPrnt.Location = New System.Drawing.Point(78, 286)
        Me.txtcanPrnt.Name = "txtcanPrnt"
        Me.txtcanPrnt.ReadOnly = True
        Me.txtcanPrnt.Size = New System.Drawing.Size(167, 20)
        Me.txtcanPrnt.TabIndex = 16
        Me.txtcanPrnt.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 289)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Can Print:"
        '
        'txtcancopy
        '
        Me.txtcancopy.Location = New System.Drawing.Point(78, 314)
        Me.txtcancopy.Name = "txtcancopy"
        Me.txtcancopy.ReadOnly = True
        Me.txtcancopy.Size = New System.Drawing.Size(167, 20)
        Me.txtcancopy.TabIndex = 18
        Me.txtcancopy.TabStop = False
        '
        'lblcancopy
        '
        Me.lblcancopy.AutoSize = True
        Me.lblcancopy.BackColor = System.Drawing.Color.Transparent
        Me.lblcancopy.Location = New System.Drawing.Point(12, 317)
        Me.lblcancopy.Name = "lblcancopy"
        Me.lblcancopy.Size = New System.Drawing.Size(60, 13)
        Me.lblcancopy.TabIndex = 17
        Me.lblcancopy.Text = "Can Copy:"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(185, 340)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 23)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "&OK"
        '
        'frmPdfFlProp
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(257, 366)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtcancopy)
        Me.Controls.Add(Me.lblcancopy)
        Me.Controls.Add(Me.txtcanPrnt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtflname)
        Me.Controls.Add(Me.lblflname)
        Me.Controls.Add(Me.txttitle)
        Me.Controls.Add(Me.lbltitle)
        Me.Controls.Add(Me.txtsub)
        Me.Controls.Add(Me.lblsub)
        Me.Controls.Add(Me.txtkeywrds)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtprod)
        Me.Controls.Add(Me.txtcrt)
        Me.Controls.Add(Me.txtauthor)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfFlProp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "File Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtauthor As System.Windows.Forms.TextBox
    Friend WithEvents txtcrt As System.Windows.Forms.TextBox
    Friend WithEvents txtprod As System.Windows.Forms.TextBox
    Friend WithEvents txtkeywrds As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtsub As System.Windows.Forms.TextBox
    Friend WithEvents lblsub As System.Windows.Forms.Label
    Friend WithEvents txttitle As System.Windows.Forms.TextBox
    Friend WithEvents lbltitle As System.Windows.Forms.Label
    Friend WithEvents txtflname As System.Windows.Forms.TextBox
    Friend WithEvents lblflname As System.Windows.Forms.Label
    Friend WithEvents txtcanPrnt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtcancopy As System.Windows.Forms.TextBox
    Friend WithEvents lblcancopy As System.Windows.Forms.Label
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
