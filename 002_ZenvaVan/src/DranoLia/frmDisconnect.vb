' Shown while the database cannot be reached, the form stops the main form's timers, then lets the
' user retry the connection or edit the server name. Ticking chkServer grows the form for editing
' the name. OK checks the name, stores it in the shared strServerName and the registry, then
' unticks the box, which shrinks the form again and re-enables Retry. Retry rebuilds the shared
' connectionString from strServerName and closes the dialog with OK only when
' checkFirebird_FileServer succeeds. Cancel either makes the form invisible or closes it,
' depending on blnDispose.
Imports Microsoft.Win32
Imports FirebirdSql.Data.FirebirdClient

Namespace DranoLia
Public Class frmDisconnect

    ''' <summary>
    ''' Set only by the second constructor: when False, Cancel sets Opacity to zero instead of
    ''' closing, so the form stays open but invisible.
    ''' </summary>
    Public blnDispose As Boolean
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    Public Sub New(ByVal blnDis As Boolean)
        MyBase.New()

        blnDispose = blnDis
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

    Private Sub chkServer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkServer.CheckedChanged


        Try
            ' The height moves between two states. Checking sets it to 190, and unchecking takes
            ' 70 off the current height, so 190 becomes 120.
            If Me.chkServer.CheckState = CheckState.Checked Then
                ' Both branches refill the text box from strServerName, which discards unsaved
                ' edits, and disable Retry while the name is being edited. The only difference is
                ' that a blank box also raises the A117 notice.
                If validName(Trim(Me.txtSerName.Text)) = False Then
                    MessageBox.Show(Message("A117"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Height = 190
                    Me.txtSerName.Text = strServerName
                    Me.btnRetry.Enabled = False

                Else
                    Me.Height = 190
                    Me.txtSerName.Text = strServerName
                    Me.btnRetry.Enabled = False
                End If
            ElseIf Me.chkServer.CheckState = CheckState.Unchecked Then
                Me.Height = Me.Height - 70
                Me.btnRetry.Enabled = True
            End If
        Catch er As System.Exception
            WriteLog(er.ToString)
            If Show_Error = True Then
                MsgBox(er.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub

    Private Sub frmDisconnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Disconnected"
            ' Stops the main form's task-check and reminder timers and hides its notify icon.
            ' Nothing in this form turns them back on.
            objMain.tmrCheckForNewTasks.Enabled = False
            objMain.tmrReminder.Enabled = False
            objMain.TaskNotify.Visible = False
            ' A form opening unticked loses 70 from its designed height, matching the collapsed
            ' state that CheckedChanged produces.
            If Me.chkServer.CheckState = CheckState.Unchecked Then
                Me.Height = Me.Height - 70
                Me.txtSerName.Text = strServerName
            Else
                Me.txtSerName.Text = strServerName
            End If
        Catch er As System.Exception
            WriteLog(er.ToString)
            If Show_Error = True Then
                MsgBox(er.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If Me.validName(Trim(Me.txtSerName.Text)) = False Then
                MessageBox.Show(Message("A117"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' strServerName is updated before the registry write, so if the write throws, the
                ' new name is still used in memory for Retry.
                strServerName = Trim(Me.txtSerName.Text)
                ' OpenSubKey with True opens the key for writing. If the key is absent it returns
                ' Nothing, SetValue then throws, and the Catch below logs it.
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                    key.SetValue("Server", Me.txtSerName.Text.Trim)
                End Using
                ' Unticking raises CheckedChanged, which collapses the form and re-enables Retry.
                Me.chkServer.CheckState = CheckState.Unchecked
            End If
        Catch er As System.Exception
            WriteLog(er.ToString)
            If Show_Error = True Then
                MsgBox(er.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly)
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Only an empty string fails. Callers trim first, so "   " becomes "" and returns False.
    ''' </summary>
    Public Function validName(ByVal strServer As String) As Boolean
        Try
            If strServer = "" Then
                validName = False
                Exit Function
            End If
            validName = True
        Catch er As System.Exception
            WriteLog(er.ToString)
            If Show_Error = True Then
                MsgBox(er.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly)
            End If
            validName = False
        End Try

    End Function


    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        Try
            ' Uses strServerName, not the text box, so edits count only after OK has stored them.
            connectionString = "Server=" & strServerName & ";Database=DranoLia;User=SYSDBA;" & PasswordPair(dbPwd)
            If checkFirebird_FileServer() = False Then
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly)
            End If
            Exit Sub
        End Try
        ' A caught exception or a False result from checkFirebird_FileServer keeps the
        ' dialog open.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' When blnDispose is True the form closes. Otherwise it becomes fully transparent and
            ' stays open.
            If blnDispose = False Then
                Me.Opacity = 0.0
            Else
                Me.Close()
            End If
        Catch er As System.Exception
            WriteLog(er.ToString)
            If Show_Error = True Then
                MsgBox(er.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' &amp;H11 is the standard Windows message sent when the user session is ending.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = &H11

    ''' <summary>
    ''' On WM_QUERYENDSESSION the form sets blnExit, passes the message to the base handler and
    ''' disposes itself once the message has been handled.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Try
            Select Case m.Msg
                Case WM_QUERYENDSESSION
                    blnExit = True
                    Me.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
            End Select
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly)
            End If
        End Try
        ' Sits outside the Try, so the base handler runs even if the Select branch throws.
        MyBase.WndProc(m)
    End Sub
End Class
End Namespace
