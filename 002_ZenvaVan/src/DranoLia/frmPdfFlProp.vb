' Shows a set of PDF file properties handed in by the caller, each in its own text box, and closes
' when OK is pressed. Every way of closing the form sets frmobjpdfeditor.blnfrmFlProp to False.
' Any exception is written with WriteLog, and is also shown in a message box when Show_Error is
' True.
Imports DevExpress.XtraPrinting
Imports VSOfficeLib

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.SendKeys
Namespace DranoLia
Partial Public Class frmPdfFlProp

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    Public Sub New(ByVal Strauthor As String, ByVal strcreator As String, ByVal strkeyword As String, ByVal strproducer As String, ByVal strsub As String, ByVal strtitle As String, ByVal strcopy As String, ByVal strprint As String, ByVal strflname As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' These assignments must follow InitializeComponent, because the text boxes are only
        ' created there.
        txtauthor.Text = Strauthor
        txtcrt.Text = strcreator
        txtkeywrds.Text = strkeyword
        txtprod.Text = strproducer
        txtsub.Text = strsub
        txttitle.Text = strtitle
        txtcancopy.Text = strcopy
        txtcanPrnt.Text = strprint
        txtflname.Text = strflname

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Close raises FormClosing, which resets the editor flag, so OK needs no cleanup of
            ' its own.
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub frmPdfFlProp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' FormClosing runs on every close path, including the title-bar button, not just OK.
            frmobjpdfeditor.blnfrmFlProp = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
