' Asks the user for a page number: the page count given to the constructor sets the spinner's
' range from 1 to that count and the "of N" label on load. OK or Cancel sets DialogResult and
' closes the form, and any close sets frmobjpdfeditor.blnfrmGoto to False.
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Public Class FrmPDFGoTo
    ''' <summary>
    ''' Page count used as the spinner's upper bound; only the second constructor sets it.
    ''' </summary>
    Dim ipgno As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal ipg As Integer)
        InitializeComponent()
        Me.ipgno = ipg
    End Sub

    Private Sub FrmPDFGoTo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' FormClosing runs for OK, Cancel and the window's close box alike, so the flag is
            ' reset on every route.
            frmobjpdfeditor.blnfrmGoto = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub FrmPDFGoTo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            LoadApplicationIcon(Me)
            spnpgno.Properties.MinValue = 1
            spnpgno.Properties.MaxValue = ipgno
            Label2.Text = "of " & ipgno
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            ' DialogResult is set before Close so the caller can tell OK from Cancel.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
