' A dialog shown while the client is disconnected. On load it stops the main form's task and
' reminder timers and writes a flag to the registry. The user can retry, which closes the dialog
' with OK, or tick chkServer to reveal a server-name box whose value btnOk saves to strServerName
' and the registry. Cancel, or any close not made by a button, hides the tray icon and ends the
' application. blnCloseByButton marks closes made by a button, and blnDispose chooses between
' Application.Exit and End.
Imports Microsoft.Win32
Imports GalbeRio.ModMain
Imports System.Windows.Forms
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Namespace ZenvaVan
Public Class frmDisconnect
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' True sets blnExit and calls Application.Exit on shutdown; false uses End, which stops the
    ''' process at once.
    ''' </summary>
    Public blnDispose As Boolean
    ''' <summary>
    ''' Set by retry and cancel so that FormClosing does not run its shutdown for those closes.
    ''' </summary>
    Private blnCloseByButton As Boolean = False
    ''' <summary>
    ''' &amp;H11 is the Windows value of WM_QUERYENDSESSION, matched in WndProc.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = &H11
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' blnDispose is assigned before InitializeComponent, so it is already set when the form loads.
    ''' </summary>
    Public Sub New(ByVal blnDis As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        blnDispose = blnDis
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub chkServer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkServer.CheckedChanged
        Try
            ' Checking expands the form to 10 pixels below btnOk, resets the box to the current
            ' strServerName and disables retry while the name is edited. An empty name only adds
            ' the message, since both branches then do the same.
            If chkServer.CheckState = CheckState.Checked Then
                If validName(Trim(txtSerName.Text)) = False Then
                    XtraMessageBox.Show(Message("A117"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Height = btnOk.Location.Y + btnOk.Height + 10
                    txtSerName.Text = strServerName
                    btnRetry.Enabled = False
                Else
                    Me.Height = btnOk.Location.Y + btnOk.Height + 10
                    txtSerName.Text = strServerName
                    btnRetry.Enabled = False
                End If

            ElseIf chkServer.CheckState = CheckState.Unchecked Then
                ' Unchecking shrinks the form to 5 pixels below btnOk's top, hiding it, and
                ' enables retry again.
                Me.Height = btnOk.Location.Y + 5
                btnRetry.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub frmDisconnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim key As RegistryKey
        Try
            LoadApplicationIcon(Me)

            Me.Text = strDVTitleClient & " - Disconnected"
            objMain.tmrCheckForNewTasks.Enabled = False
            objMain.tmrReminder.Enabled = False
            key = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
            ' The timers are stopped before this write; if the key is missing,
            ' OpenSubKey returns Nothing and the exception does not leave them running.
            key.SetValue("LIn", "2")
            key.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim key As RegistryKey
        Try
            ' The text is trimmed first, so a name of only spaces is rejected and nothing is
            ' written.
            If validName(Trim(txtSerName.Text)) = False Then
                XtraMessageBox.Show(Message("A117"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            strServerName = Trim(txtSerName.Text)
            key = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
            key.SetValue("Server", txtSerName.Text.Trim)
            key.Close()
            ' Unchecking raises chkServer_CheckedChanged, which collapses the form and re-enables
            ' retry.
            chkServer.CheckState = CheckState.Unchecked
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks only for emptiness; callers trim the text before passing it.
    ''' </summary>
    Function validName(ByVal strServer As String) As Boolean
        Try
            If strServer = "" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        ' Setting DialogResult closes a modal form; the flag keeps FormClosing from ending the
        ' application, so the dialog returns OK.
        blnCloseByButton = True
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmDisconnect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Reached by closes not made by a button, such as the title-bar close box.
            If blnCloseByButton = False Then
                objMain.dvNotify.Visible = False
                Me.Visible = False
                If blnDispose Then
                    blnExit = True
                    Application.Exit()
                Else
                    End
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Set first because Me.Close raises FormClosing, which would otherwise run the same
            ' shutdown again.
            blnCloseByButton = True
            objMain.dvNotify.Visible = False
            Me.Visible = False
            If blnDispose Then
                blnExit = True
                Me.Close()
                Application.Exit()
            Else
                End
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Try
            Select Case m.Msg
                ' Windows sends WM_QUERYENDSESSION at logoff or shutdown; blnExit is set and the
                ' base handler replies before the form is disposed.
                Case WM_QUERYENDSESSION
                    blnExit = True
                    MyBase.WndProc(m)
                    ' Return skips the base call at the end, so the message is not handled twice.
                    Dispose()
                    Return
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
        ' Other messages go to default handling; this line is also reached if the end-session
        ' branch throws.
        MyBase.WndProc(m)

    End Sub
End Class
End Namespace
