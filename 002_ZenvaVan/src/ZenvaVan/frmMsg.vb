' Modal message box: a constructor fills the label and optional button captions, the caller shows
' the form, and the button handlers set DialogResult to OK or Cancel, which closes it and reports
' the choice.
Imports GalbeRio

Namespace ZenvaVan
Public Class frmMsg

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal str As String)
        InitializeComponent()
        lblMsg.Text = str
    End Sub
    Public Sub New(ByVal str As String, ByVal strCap1 As String, ByVal strCap2 As String)
        InitializeComponent()
        lblMsg.Text = str
        cmdOk.Text = strCap1
        cmdCancel.Text = strCap2
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadApplicationIcon(Me)
        ' The title comes from the shared server caption and replaces any caption set before the
        ' form loads.
        Me.Text = strDVTitleServer
    End Sub
End Class
End Namespace
