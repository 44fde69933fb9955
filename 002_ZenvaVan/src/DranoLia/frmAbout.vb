' Shows an About dialog. On load it fills its labels from the registry and from registration
' globals, which must be set before the form loads, then fades the form in. Clicking the about
' label or the Close button fades it out and closes it.
Namespace DranoLia
Public Class frmAbout
    ''' <summary>
    ''' Opacity counter shared by the fade-in and fade-out loops.
    ''' </summary>
    Dim Clear As Double
    Dim Max_Opacity As Integer = 1
    Dim i As Integer

    Private Sub PictureEdit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAbout.Click
        Clear = 1
        ' Steps from 1 down by 0.005, roughly 200 passes, with no pause, so the fade's speed
        ' depends on the machine.
        Do Until Clear < 0
            Me.Opacity = Clear
            Clear = Clear - 0.005
        Loop
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LoadApplicationIcon(Me)
            ' If the registry key is missing, OpenSubKey returns Nothing and this line throws, so
            ' the remaining labels keep their designer text and the Catch logs the error.
            Me.lblAbout.Text = vbCrLf & "Melranex Professional Edition – V " & Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version") & vbCrLf & vbCrLf & "Fabrikam Systems. All rights reserved." & vbCrLf & vbCrLf & "Warning: This computer program is protected by copyright laws and international treaties. " & vbCrLf & "Unauthorized reproduction or distribution of this program, or any portion of it, is strictly prohibited. " & vbCrLf & vbCrLf & "MELRANEX™ and the MELRANEX™ logo are trademarks of Fabrikam Systems LLC and " & vbCrLf & "may be registered in certain jurisdictions. All other names and marks are property of their respective owners."
            If blnRegister = True Then
                Me.lblKey.Text = strDecryptedKey
                Me.lbllicenseTo.Text = StrCompanyName
            Else
                Me.lblKey.Text = "Unregistered"
                Me.lbllicenseTo.Text = "Unregistered"
            End If
            If blnOCR_Register = True Then
                ' The OCR key is stored encrypted in the same registry key and is decrypted only
                ' for display.
                Me.lblOCRkEy.Text = (Decrypt(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKey"), "<passphrase>", "<salt>", "MD5", 9, "<init-vector>", 192))
            Else : Me.lblOCRkEy.Text = "Unregistered"
            End If
            ' Showing the form at opacity 0 during Load lets the fade-in below be seen.
            If Me.Visible = False Then
                Me.Opacity = 0
                Me.Visible = True
            End If
            If Max_Opacity > 1 Then Max_Opacity = 1
            ' Clear is a Double with the default step of 1, so from 0 to 1 this runs twice, at
            ' opacity 0 and then 1, with an empty 400001-pass loop as the delay.
            For Clear = 0 To Max_Opacity
                For i = 0 To 400000
                Next
                Me.Opacity = Clear
                Me.Refresh()
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs whether or not loading failed, so focus always lands on Close.
            Me.cmdClose.Select()
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Clear = 1
        Do Until Clear < 0
            Me.Opacity = Clear
            Clear = Clear - 0.005
        Loop
        Me.Close()
    End Sub

    Private Sub hleWeblink_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hleWeblink.OpenLink
        Try
            ' The page is opened with the system's default handler, and only if the file exists; a
            ' launch failure shows message A213.
            If System.IO.File.Exists(Application.StartupPath & "\Melranex on Web.html") Then
                Process.Start(Application.StartupPath & "\Melranex on Web.html")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Message("A213"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
End Class
End Namespace
