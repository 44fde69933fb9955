' A progress window whose Cancel button can be hidden through the constructor. Pressing Cancel
' only sets blnCancelProg, a flag declared outside this form, which the code doing the work must
' check itself to stop.
Namespace DranoLia
Public Class frmProgress
    Private blnCancel As Boolean
    ''' <summary>
    ''' blnCancelshow defaults to True, so the Cancel button shows unless a caller passes False
    ''' before the form loads.
    ''' </summary>
    Sub New(Optional ByVal blnCancelshow As Boolean = True)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        blnCancel = blnCancelshow

    End Sub

    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle.Trim & " - Progress"

            If blnCancel = True Then
                btnCancel.Visible = True
            Else
                btnCancel.Visible = False
                Me.Width = 416
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Only the flag is set here; the form stays open until the calling code closes it.
            blnCancelProg = True

        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
