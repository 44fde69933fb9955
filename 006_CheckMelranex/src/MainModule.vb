' Main asks an already running management window for a PDF by sending it a "_PDF?" string over
' WM_COPYDATA. It first gives clsDVIPC its own hidden window, then looks for the target window by
' caption. If that window is missing and no dvPro process is running, it tells the user and
' deletes the files in the PDF folder. If the window is missing but dvPro is running, nothing
' happens. Every exception goes to WriteLog.
Imports System.IO
Imports Microsoft.Win32

Module MainModule

    'Used to send IPC messages to Melranex Management Bar

    Public strDVTitle As String = "Melranex Professional"
    Dim messagePDF As String = ""

    ''' <summary>
    ''' When False, errors are only logged; when True, they also appear in a message box.
    ''' </summary>
    Public Show_Error As Boolean = False

    Sub main()

        Try
            Dim sendMSg As New clsDVIPC

            ' The handle made here is passed as the sender in SendMessage, so it must exist before
            ' setAndSendMessage is called.
            sendMSg.CreateWindowParam()


            If sendMSg.MELRANEX_exists = True Then
                sendMSg.setAndSendMessage("_PDF?")
                Return
            End If

            Dim p As Process() = Process.GetProcessesByName("dvPro")

            ' UBound of an empty array is -1, so this is true only when no process named dvPro is
            ' found.
            If UBound(p) < 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Melranex needs to be running to save this PDF. Please start Melranex first and try again", strDVTitle, MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)

                'delete pdf files
                Try
                    Dim folderList() As String
                    Dim strFolder As String
                    ' GetFiles returns files only, not subfolders. A missing folder throws, which
                    ' the inner Catch logs.
                    folderList = Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\PDF")
                    For Each strFolder In folderList
                        File.Delete(strFolder)
                    Next
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If Show_Error = True Then
                        MsgBox(ex.ToString)
                    End If
                End Try


            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    Public Sub WriteLog(ByVal action As String)
        Dim sw As StreamWriter
        Try
            If Not System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") Then
                sw = System.IO.File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                sw.WriteLine("[" & Now() & "]  Software version " & Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version").ToString & "-----")
            Else
                ' When the log passes 1,000,000 bytes, it is deleted and recreated with a fresh
                ' version header, the same as a first-time file.
                If FileLen(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") > 1000000 Then
                    File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                    sw = System.IO.File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                    sw.WriteLine("[" & Now() & "]  Software version " & Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version").ToString & "-----")
                Else

                    sw = System.IO.File.AppendText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                End If
            End If
            sw.WriteLine("[" & Now() & "] " & action)
        Catch ex As Exception
        Finally
            ' sw stays Nothing if opening the file threw, so this check keeps Close from failing
            ' inside the Finally block.
            If sw IsNot Nothing Then
                sw.Close()
            End If

        End Try

    End Sub


End Module
