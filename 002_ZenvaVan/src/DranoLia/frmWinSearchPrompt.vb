Imports System.Net
Imports System.IO
Imports Microsoft.Win32
Imports FirebirdSql.Data.FirebirdClient

Namespace DranoLia
Public Class frmWinSearchPrompt

    ''' <summary>
    ''' Handles the Yes choice: asks a web service for the installer location that matches the
    ''' running Windows version, then downloads and runs the installer through frmWinSearchInstall,
    ''' records that in the registry and deletes the downloaded file; versions not matched below do
    ''' nothing.
    ''' </summary>
    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click

        'the file that needs to be downloaded
        Dim downloadFile As String
        ' The outer Catch reports any failure the inner handlers do not catch, such as a registry
        ' or file error after the install, and then ends the handler.
        Try

            'indicate this form close immediately and replace it with a progress
            'form
            Me.Visible = False

            'operating system version
            Dim OSVersion As String

            ' The major version is compared as a string, so the cases below match the text "5" or
            ' "6" rather than numbers.
            OSVersion = Environment.OSVersion.Version.Major.ToString
            Select Case OSVersion
                ' Major version 5 covers Windows 2000 (minor 0), XP (minor 1) and Server 2003
                ' (minor 2); any other minor value falls through the inner Select and nothing is
                ' installed.
                Case "5"

                    OSVersion = Environment.OSVersion.Version.Minor.ToString

                    Select Case OSVersion

                        ' On Windows 2000 the handler ends here, without downloading anything or
                        ' writing to the registry.
                        Case "0"

                            ' Win2000 does not require SP4 or higher for search component
                            Exit Sub


                        Case "1"


                            downloadFile = String.Empty

                            'set up file downloading for XP
                            Dim myHttpWebRequest As HttpWebRequest
                            Dim myHttpWebResponse As HttpWebResponse
                            Try
                                ' The query string names the OS, and the service answers with a
                                ' response header that carries the installer location; the body is
                                ' never read.
                                myHttpWebRequest = CType(WebRequest.Create("http://downloads.example/windows search/WindowsSearchLink.php?OS_str=XP"), System.Net.HttpWebRequest)
                                ' GetResponse throws for connection failures and for error status
                                ' codes, so control goes to the Catch below, which shows a message
                                ' and leaves without installing.
                                myHttpWebResponse = CType(myHttpWebRequest.GetResponse, System.Net.HttpWebResponse)

                            Catch ex As Exception

                                MessageBox.Show("An error occurred while downloading file. Possibe causes:" & vbNewLine & "1) File doesn't exist" & vbNewLine & "2) Remote server error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return

                            End Try

                            Dim LinkInfo() As String

                            ' Headers.ToString() yields one "Name: value" pair per CRLF-separated
                            ' line, so each array entry is a single header, with empty entries at
                            ' the end.
                            LinkInfo = Split(myHttpWebResponse.Headers.ToString(), vbCrLf)

                            For iIndex As Integer = 0 To LinkInfo.Length - 1

                                ' This picks the first header whose name begins with "link",
                                ' compared case-insensitively.
                                If LinkInfo(iIndex) <> "" AndAlso StrComp(LinkInfo(iIndex).Substring(0, 4).ToLower(), "link", vbTextCompare) = 0 Then
                                    ' Substring(6) skips the six characters of "Link: ", so a
                                    ' header line "Link: abc " becomes "abc " and then "abc" after
                                    ' Trim.
                                    downloadFile = LinkInfo(iIndex).Substring(6)
                                    downloadFile = downloadFile.Trim
                                    Exit For

                                End If

                            Next
                            ' Only the headers were needed, so the connection is closed and the
                            ' request aborted before the separate download starts.
                            myHttpWebResponse.Close()
                            myHttpWebRequest.Abort()
                            myHttpWebRequest = Nothing

                            ' The install steps run only when the loop above found a Link header
                            ' and stored its value.
                            If downloadFile IsNot String.Empty Then
                                'set up progress
                                Dim downloadFrm As New frmWinSearchInstall(downloadFile, Application.StartupPath & "\WindowsDesktopSearch-KB917013-V301-XP-x86-enu.exe")
                                ' ShowDialog blocks until the install form closes. That form
                                ' receives the remote location and a target path in the
                                ' application's startup folder, and the registry write and file
                                ' cleanup below wait for it.
                                downloadFrm.ShowDialog()

                                ' Lets pending window messages be processed after the modal dialog
                                ' closes, before the registry write.
                                Application.DoEvents()
                                ' make an entry in our registry stating that we installed the program.
                                Dim regver As RegistryKey
                                regver = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                                ' SetValue with a String stores a string value under the current
                                ' user's key, so later reads see "True" as text.
                                regver.SetValue("InstallByUs", "True")
                                ' verify whether the installer file exists in startup folder and then delete it.
                                If System.IO.File.Exists(Application.StartupPath & "\WindowsDesktopSearch-KB917013-V301-XP-x86-enu.exe") Then
                                    ' The downloaded installer is removed from the startup folder
                                    ' once the dialog returns, so it is not left behind; the
                                    ' existence check keeps Delete from running when there is no
                                    ' file.
                                    System.IO.File.Delete(Application.StartupPath & "\WindowsDesktopSearch-KB917013-V301-XP-x86-enu.exe")
                                End If
                            End If

                        ' The Server 2003 branch repeats the XP steps, with only the query value
                        ' and the local file name changed; a change to one branch usually has to
                        ' be made in every branch.
                        Case "2"

                            downloadFile = String.Empty
                            'set up file downloading for Win2003
                            Dim myHttpWebRequest As HttpWebRequest
                            Dim myHttpWebResponse As HttpWebResponse
                            Try
                                myHttpWebRequest = CType(WebRequest.Create("http://downloads.example/windows search/WindowsSearchLink.php?OS_str=Win2K3"), System.Net.HttpWebRequest)
                                myHttpWebResponse = CType(myHttpWebRequest.GetResponse, System.Net.HttpWebResponse)

                            Catch ex As Exception

                                MessageBox.Show("An error occurred while downloading file. Possibe causes:" & vbNewLine & "1) File doesn't exist" & vbNewLine & "2) Remote server error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return

                            End Try

                            Dim LinkInfo() As String

                            LinkInfo = Split(myHttpWebResponse.Headers.ToString(), vbCrLf)

                            For iIndex As Integer = 0 To LinkInfo.Length - 1

                                If LinkInfo(iIndex) <> "" AndAlso StrComp(LinkInfo(iIndex).Substring(0, 4).ToLower(), "link", vbTextCompare) = 0 Then
                                    downloadFile = LinkInfo(iIndex).Substring(6)
                                    downloadFile = downloadFile.Trim
                                    Exit For

                                End If

                            Next
                            myHttpWebResponse.Close()
                            myHttpWebRequest.Abort()
                            myHttpWebRequest = Nothing
                            If downloadFile IsNot String.Empty Then
                                'set up progress
                                Dim downloadFrm As New frmWinSearchInstall(downloadFile, Application.StartupPath & "\WindowsDesktopSearch-KB917013-V301-Srv2K3-x86-enu.exe")
                                downloadFrm.ShowDialog()

                                Application.DoEvents()

                                ' make an entry in our registry stating that we installed the program.
                                Dim regver As RegistryKey
                                regver = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                                regver.SetValue("InstallByUs", "True")
                                ' verify whether the installer file exists in startup folder and then delete it.
                                If System.IO.File.Exists(Application.StartupPath & "\WindowsDesktopSearch-KB917013-V301-Srv2K3-x86-enu.exe") Then
                                    System.IO.File.Delete(Application.StartupPath & "\WindowsDesktopSearch-KB917013-V301-Srv2K3-x86-enu.exe")
                                End If
                            End If


                    End Select
                    ' Leaves the handler after any major-version-5 case, so control never reaches
                    ' the version 6 branch.
                    Exit Sub
                ' Major version 6 is handled only for minor 0, which is Vista; other 6.x versions
                ' match no inner case and install nothing.
                Case "6"

                    OSVersion = Environment.OSVersion.Version.Minor.ToString
                    Select Case OSVersion
                        Case "0"

                            downloadFile = String.Empty
                            'set up file downloading for Vista
                            Dim myHttpWebRequest As HttpWebRequest
                            Dim myHttpWebResponse As HttpWebResponse
                            Try
                                myHttpWebRequest = CType(WebRequest.Create("http://downloads.example/windows search/WindowsSearchLink.php?OS_str=Vista"), System.Net.HttpWebRequest)
                                myHttpWebResponse = CType(myHttpWebRequest.GetResponse, System.Net.HttpWebResponse)
                            Catch ex As Exception

                                MessageBox.Show("An error occurred while downloading file. Possibe causes:" & vbNewLine & "1) File doesn't exist" & vbNewLine & "2) Remote server error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ' Exit Select leaves only the inner Select. No code follows it
                                ' inside the Try, so the handler ends just as the Return in the
                                ' other branches does.
                                Exit Select

                            End Try

                            Dim LinkInfo() As String

                            LinkInfo = Split(myHttpWebResponse.Headers.ToString(), vbCrLf)

                            For iIndex As Integer = 0 To LinkInfo.Length - 1

                                If LinkInfo(iIndex) <> "" AndAlso StrComp(LinkInfo(iIndex).Substring(0, 4).ToLower(), "link", vbTextCompare) = 0 Then
                                    downloadFile = LinkInfo(iIndex).Substring(6)
                                    downloadFile = downloadFile.Trim
                                    Exit For

                                End If

                            Next
                            myHttpWebResponse.Close()
                            myHttpWebRequest.Abort()
                            myHttpWebRequest = Nothing

                            If downloadFile IsNot String.Empty Then
                                'set up progress
                                Dim downloadFrm As New frmWinSearchInstall(downloadFile, Application.StartupPath & "\Windows6.0-KB940157-x86.msu")
                                ' The Vista download is saved as an .msu package rather than an
                                ' .exe, and it is deleted under the same name afterwards.
                                downloadFrm.ShowDialog()

                                Application.DoEvents()

                                ' make an entry in our registry stating that we installed the program.
                                Dim regver As RegistryKey
                                regver = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                                regver.SetValue("InstallByUs", "True")
                                ' verify whether the installer file exists in startup folder and then delete it.
                                If System.IO.File.Exists(Application.StartupPath & "\Windows6.0-KB940157-x86.msu") Then
                                    System.IO.File.Delete(Application.StartupPath & "\Windows6.0-KB940157-x86.msu")
                                End If
                            End If

                    End Select


            End Select

        Catch ex As Exception
            ' report the error to the user
            MessageBox.Show("An error occurred while installing the search component:" & vbNewLine & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Ends the handler after the error message; the prompt form stays hidden because
            ' Visible was set to False above.
            Exit Sub
        End Try


    End Sub
     
    ''' <summary>
    ''' Handles the No choice. The prompt always closes, and the opt-out flag is written only when
    ''' the user ticked the checkbox.
    ''' </summary>
    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click

        If cbxIndexPrompt.Checked Then
            Dim regver As RegistryKey
            regver = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
            ' Passing a Boolean makes SetValue store its text form, so this value is also the
            ' string "True", in the same key as the install flag.
            regver.SetValue("DonotPromptIdx", True)
        End If

        ' Unlike the Yes path, which only hides the form, this path disposes of the prompt by
        ' closing it.
        Me.Close()
    End Sub
End Class
End Namespace
