' Runs a post-uninstall sequence behind a progress form. Loading the form starts a worker thread
' that runs Uninstaller, which performs each removal step in order. Around each step it marshals a
' Display call onto the UI thread to show that step's labels and progress bar. Steps are keyed by
' the strings "1" (Docsvault), "2" (SQL instance) and "3" (finish), and step "3" closes the form.
' RemoveSQL stops the SQL Server service, then runs a silent setup command chosen by bitness and
' by which installer file sits beside the executable.
Imports System.Threading
Imports System.IO


Public Class PostUnistaller
    ''' <summary>
    ''' Matches Display's signature so the worker thread can hand Display to Control.Invoke.
    ''' </summary>
    Public Delegate Sub DisplaySafe(ByVal val As String, ByVal blnStartStop As Boolean)
    Dim showDisplay As DisplaySafe

    Private Sub PostUnistaller_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The removal runs on its own thread so the form can keep painting while the worker
            ' blocks on sleeps and on the setup process.
            Dim th As Thread = New Thread(AddressOf Uninstaller)
            th.Start()

        Catch ex As Exception

        End Try
    End Sub

    Public Function Uninstaller() As Boolean
        ' This Function Doing thw main task like remove SQL, Docsvault, SQL DB etc.
        Try
            ' Controls may only be touched on the UI thread, so every progress change goes through
            ' Me.Invoke, which also holds the worker until Display returns.
            showDisplay = New DisplaySafe(AddressOf Display)

            Me.Invoke(showDisplay, New Object() {"1", True})
            RemoveDocsvault()
            Me.Invoke(showDisplay, New Object() {"1", False})

            Me.Invoke(showDisplay, New Object() {"2", True})
            RemoveSQL()
            Me.Invoke(showDisplay, New Object() {"2", False})

            ' Closing the form in step "3" makes the modal ShowDialog in MainModule return.
            Me.Invoke(showDisplay, New Object() {"3", True})

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    Public Sub Display(ByVal val As String, ByVal blnStartStop As Boolean)
        Try
            ' Values other than "1", "2" and "3" change nothing.
            Select Case val
                Case "1"
                    If blnStartStop = True Then
                        ' Start
                        Me.DocsvaultService.Visible = True
                        Me.pbDocsvault.Visible = True
                    Else
                        'Stop
                        Me.pbDocsvault.Visible = False
                        Me.lblDoneDocsvault.Visible = True
                    End If
                    Application.DoEvents()
                    Exit Sub
                Case "2"
                    If blnStartStop = True Then
                        ' Start
                        Me.lblSQLService.Visible = True
                        Me.lblwait.Visible = True
                        Me.pbSQL.Visible = True
                    Else
                        'Stop
                        Me.lblwait.Visible = False
                        Me.lblDoneSQL.Visible = True
                        Me.pbSQL.Visible = False
                    End If
                    Application.DoEvents()
                    Exit Sub
                Case "3"
                    'This Block Use for When all Task Complete
                    Thread.Sleep(3000)
                    Me.Close()
            End Select
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Function RemoveSQL() As Boolean
        ' SQL Removal
        Try
            Thread.Sleep(10000)

            Try
                ' Status throws if the service is missing; the catch then returns
                ' False and setup never runs.
                Using dvSQLDeinstall As System.ServiceProcess.ServiceController = New System.ServiceProcess.ServiceController("MSSQL$ZENVAVAN")
                    dvSQLDeinstall.Refresh()
                    ' Try and stop the SQL Service.
                    If dvSQLDeinstall.Status <> System.ServiceProcess.ServiceControllerStatus.Stopped Then
                        ' WaitForStatus has no timeout here, so this blocks until the service
                        ' reports Stopped.
                        dvSQLDeinstall.Stop()
                        dvSQLDeinstall.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped)
                    End If
                End Using

                Dim dvSQLParameter As String
                ' Chooses the setup command. On 64-bit, if SQLEXPR_x64_ENU.EXE is present, the
                ' command uses /ACTION=UNINSTALL switches; otherwise it falls back to SQLEXPR.exe
                ' with REMOVE=ALL.
                If is64Bit() = True Then
                    If IO.File.Exists(Application.StartupPath & "\SQLEXPR_x64_ENU.EXE") Then
                        ' Quotes around the path keep a startup folder that contains spaces as one
                        ' argument.
                        dvSQLParameter = """" & Application.StartupPath & "\SQLEXPR_x64_ENU.EXE" & """ " & "/Q /ACTION=UNINSTALL /INSTANCENAME=ZENVAVAN /FEATURES=SQLENGINE /HIDECONSOLE"
                    Else
                        dvSQLParameter = """" & Application.StartupPath & "\SQLEXPR.exe" & """ " & "/qn REMOVE=ALL INSTANCENAME=ZENVAVAN"
                    End If
                Else
                    If IO.File.Exists(Application.StartupPath & "\SQLEXPR32_x86_ENU.EXE") Then
                        dvSQLParameter = """" & Application.StartupPath & "\SQLEXPR32_x86_ENU.EXE" & """ " & "/Q /ACTION=UNINSTALL /INSTANCENAME=ZENVAVAN /FEATURES=SQLENGINE /HIDECONSOLE"
                    Else
                        dvSQLParameter = """" & Application.StartupPath & "\SQLEXPR.exe" & """ " & "/qn REMOVE=ALL INSTANCENAME=ZENVAVAN"
                    End If
                End If

                ' With Wait set to True, Shell blocks until setup exits, so the step "2" done
                ' label appears only afterwards.
                Shell(dvSQLParameter, AppWinStyle.Hide, True)

                ' True only means setup ran and exited; its exit code is not checked.
                Return True
            Catch ex As Exception
                Return False
            End Try

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function RemoveDocsvault() As Boolean
        Try
            ' The step only pauses for two seconds so that step "1" stays visible.
            Thread.Sleep(2000)
        Catch ex As Exception

        End Try

    End Function
    Public Function is64Bit() As Boolean
        ' Using the Environment Variable "ProgramFiles(x86)" is populated, it is 64-bit, otherwise 32-bit
        Dim blnIs64Bit As Boolean = False
        ' Returns True only when ProgramFiles(x86) is set and non-empty. A missing variable
        ' compares equal to "" in VB, so both tests fail and the result is False.
        If Not Environment.GetEnvironmentVariable("ProgramFiles(x86)") Is Nothing Or Not (Environment.GetEnvironmentVariable("ProgramFiles(x86)") = "") Then
            blnIs64Bit = True
        End If
        Return blnIs64Bit
    End Function
End Class
