' Shows a progress window while clsFile.ExportTo runs on a background thread started when the form
' loads. A timer polls that thread and closes the form once it has stopped, while Cancel sets the
' shared blnCancelProg flag and closes the form without stopping the thread itself.
Imports System.Threading

Namespace DranoLia
Public Class frmExport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The thread is created together with the form instance, and a Thread can be started only
    ''' once, so each export needs a new form.
    ''' </summary>
    Private thread As New Thread(AddressOf clsFile.ExportTo)

    Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle.Trim + " - Progress"
            thread.Start()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If thread.ThreadState = System.Threading.ThreadState.Stopped Then
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            blnCancelProg = True
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
