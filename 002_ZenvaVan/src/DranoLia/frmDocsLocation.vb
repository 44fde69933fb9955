' Shows a form for choosing a data folder, pre-filled from the current user's registry entry or a
' default path. Browsing for a folder fills the text box. Next saves the path to both the
' current-user and local-machine keys and then closes. The Closing handler cancels every close
' until Next has set the flag.
Option Strict Off
Option Explicit On
Namespace DranoLia
Public Class frmDocsLocation
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set only in btnNext_Click. While it is False, every close request is cancelled.
    ''' </summary>
    Dim blnClose As Boolean

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim path As String
        Dim hwnd As Integer
        Try
            hwnd = Me.Handle.ToInt32
            path = modBrowseFolder.BrowseForFolder(hwnd, strDVTitle, False)

            ' An empty browse result leaves the box unchanged. Otherwise a subfolder is appended,
            ' so "D:\Work " becomes "D:\Work\DVPro Data\".
            If path <> "" Then
                path = path.Trim
                txtPath.Text = path + "\DVPro Data\"
            End If

            Application.DoEvents()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub frmDocsLocation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim reg As Microsoft.Win32.Registry
            Using key As Microsoft.Win32.RegistryKey = reg.CurrentUser.OpenSubKey("Software\Melranex\DVPro")
                ' An empty stored value falls back to the default path.
                If Not (key.GetValue("DocsLocation") = "") Then
                    txtPath.Text = key.GetValue("DocsLocation")
                Else
                    txtPath.Text = "C:\DVPro Data\".Trim
                End If
            End Using
            Me.Text = strDVTitleLong
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' Set before saving so that the Close call below gets past the Closing check.
        blnClose = True

        Dim reg As Microsoft.Win32.Registry
        Using cuKey As Microsoft.Win32.RegistryKey = reg.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
            cuKey.SetValue("DocsLocation", txtPath.Text)
        End Using
        ' The same path is written to the machine-wide key as well as the per-user key.
        Using lmKey As Microsoft.Win32.RegistryKey = reg.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
            lmKey.SetValue("DocsLocation", txtPath.Text)
        End Using

        Me.Close()
    End Sub
    
    Private Sub frmDocsLocation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This cancels the title-bar close button too, so Next is the only way to dismiss the
        ' form.
        If blnClose = False Then
            e.Cancel = True
        End If
    End Sub
End Class
End Namespace
