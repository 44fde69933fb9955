' Lets the user choose a page number between 1 and a given page count. The count passed to the
' constructor sets the spin control's range and the "of N" label on Load, and OK or Cancel sets
' DialogResult and closes the form. Closing clears blnfrmGoto on frmobjpdfeditor. Each handler
' logs errors through WriteLog and shows them only when Show_Error is True.
Namespace DranoLia
Public Class FrmPDFGoTo
    ''' <summary>
    ''' Page count set by the second constructor; it stays 0 when the parameterless constructor is
    ''' used.
    ''' </summary>
    Dim ipgno As Integer
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub New(ByVal ipg As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ipgno = ipg
    End Sub
    Private Sub FrmPDFGoTo_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Runs however the form closes (OK, Cancel or the window's close box), so the flag is
            ' reset on every path.
            frmobjpdfeditor.blnfrmGoto = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub FrmPDFGoTo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            spnpgno.Properties.MinValue = 1
            ' For example, ipg = 12 limits the spinner to 1 through 12 and the label reads "of
            ' 12".
            spnpgno.Properties.MaxValue = ipgno
            Label2.Text = "of " & ipgno
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            ' DialogResult is set before Close so the result is already in place when the form
            ' closes.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
