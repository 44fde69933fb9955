' Modal prompt shown between scans that lets the user choose to scan another page, scan the
' reverse side, or finish. Each button clears all three public flags but one, sets DialogResult to
' OK and closes, leaving the choice in those flags once the dialog closes. The constructor taking
' arguments disables choices before the dialog is shown. Any exception is logged, and shown in a
' message box only when show_error is set.
Imports GalbeRio.ModMain
Namespace ZenvaVan
Public Class frmdialogscan

    ''' <summary>
    ''' After any button click exactly one of these is True; if the dialog is closed another way,
    ''' all keep their default False.
    ''' </summary>
    Public blnreverseside As Boolean
    Public blnscanmore As Boolean
    Public blndonescanning As Boolean

    Private Sub btnScanmore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScanMore.Click
        Try
            blnreverseside = False
            blndonescanning = False
            blnscanmore = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnScanReverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScanReverse.Click
        Try
            blnreverseside = True
            blndonescanning = False
            blnscanmore = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnDoneScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDoneScan.Click
        Try
            blnreverseside = False
            blndonescanning = True
            blnscanmore = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' A positive irvrs, such as 1, disables only the reverse button; blndonescanning True disables
    ''' both scan buttons, leaving only Done. The parameter shadows the field of the same name, so
    ''' the field is not set here.
    ''' </summary>
    Public Sub New(ByVal irvrs As Integer, ByVal blndonescanning As Boolean)
        InitializeComponent()
        If irvrs > 0 Then
            btnScanReverse.Enabled = False
        End If
        If blndonescanning Then
            btnScanMore.Enabled = False
            btnScanReverse.Enabled = False
        End If
    End Sub

    Private Sub frmdialogscan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainModule.LoadApplicationIcon(Me)
    End Sub
End Class
End Namespace
