Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraVerticalGrid
Imports GalbeRio


Namespace ZenvaVan
Public Class frmProgress : Inherits DevExpress.XtraEditors.XtraForm


    Dim blnCancel As Boolean
    ''' <summary>
    ''' Cancel shows unless the caller passes False. The choice is kept and applied in Load, after
    ''' the designer has set the button's visibility.
    ''' </summary>
    Public Sub New(Optional ByVal blnCancelshow As Boolean = True)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Passing the existence of Cancel button on Progrss bar
        blnCancel = blnCancelshow

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'this function will set the icon for all the dv applications
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & "Progress"

            If blnCancel Then
                btnCancel.Visible = True
            Else
                btnCancel.Visible = False
                ' Without the button the form is narrowed to a fixed 416 pixels.
                Me.Width = 416
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Closing the form does not stop the work itself; the running process has to read this
            ' shared flag.
            blnCancelProg = True
            Me.Close()
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
End Class
End Namespace
