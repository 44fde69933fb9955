' Shows an about dialog whose text comes from a local-machine registry key and from licence state
' held elsewhere, then fades the form in on load and out before closing. The Clear field is the
' opacity counter shared by the load fade-in and both closing handlers, and each handler resets it
' before use.
Imports Microsoft.Win32
Imports GalbeRio

Namespace ZenvaVan
Public Class frmAbout
    Inherits DevExpress.XtraEditors.XtraForm
    Dim Clear As Double
    ''' <summary>
    ''' Upper bound for the fade-in; Load clamps it to 1, full opacity.
    ''' </summary>
    Dim Max_Opacity As Integer = 1
    Dim i As Integer

    ''' <summary>
    ''' Fades the form from opacity 1 downward in steps of 0.005, about 200 settings until Clear
    ''' falls below 0, then closes it.
    ''' </summary>
    Private Sub PictureEdit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAbout.Click
        Clear = 1
        Do
            Me.Opacity() = Clear
            Clear -= 0.005
        Loop Until Clear < 0
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try


            LoadApplicationIcon(Me)
            ' Only the version number is read from the registry Version value; the rest of the
            ' text is fixed.
            lblAbout.Text = vbCrLf & "  Docsvault Professional V " & Registry.LocalMachine.OpenSubKey("Software\Docsvault\DVPro").GetValue("Version") & vbCrLf & vbCrLf & "  Brightleaf Systems. All rights reserved." & vbCrLf & vbCrLf & "  Warning: This computer program is protected by copyright laws and international treaties. " & vbCrLf & "  Unauthorized reproduction or distribution of this program, or any portion of it, " & vbCrLf & "  is strictly prohibited. " & vbCrLf & vbCrLf & "  DOCSVAULT™ and the DOCSVAULT™ logo are trademarks of Brightleaf Systems LLC and " & vbCrLf & "  may be registered in certain jurisdictions. All other names and marks are property of " & vbCrLf & "  their respective owners."
            ' When blnTrail is False the licence key, licensee and OCR key are shown; otherwise
            ' all three read Unregistered.
            If blnTrail = False Then
                lblKey.Text = strDecryptedKey
                lbllicenseTo.Text = StrCompanyName
                ' The OCR key is shown only if the OCRKEY value exists and is non-empty, decrypted
                ' with MainModule.Decrypt using MainModule.CpuId.
                If Registry.LocalMachine.OpenSubKey("Software\Docsvault\DVPro", False).GetValue("OCRKEY") IsNot Nothing AndAlso Registry.LocalMachine.OpenSubKey("Software\Docsvault\DVPro", False).GetValue("OCRKEY") <> "" Then
                    lblOCRKey.Text = MainModule.Decrypt(Registry.LocalMachine.OpenSubKey("Software\Docsvault\DVPro", False).GetValue("OCRKEY"), MainModule.CpuId, "YOUR_SALT_VALUE", "MD5", 9, "YOUR_INIT_VECTOR", 192)
                Else
                    lblOCRKey.Text = "Unregistered"
                End If
            Else
                lblKey.Text = "Unregistered"
                lbllicenseTo.Text = "Unregistered"
                lblOCRKey.Text = "Unregistered"
            End If

            ' A hidden form is shown at opacity 0 so the fade-in starts transparent.
            If Me.Visible = False Then
                Me.Opacity = 0
                Me.Visible = True

            End If
            If Max_Opacity > 1 Then
                Max_Opacity = 1
            End If
            ' From 0 to 1 with Step 1 this runs twice, opacity 0 then 1, with the empty inner loop
            ' as a busy-wait delay.
            For Clear = 0 To Max_Opacity Step 1
                For i = 0 To 400000
                Next
                Me.Opacity() = Clear
                Me.Refresh()
            Next Clear
        Catch ex As Exception
            ' Failures are logged; the message box appears only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show((ex.ToString))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same fade-out and close as the label click.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Clear = 1
        Do
            Me.Opacity() = Clear
            Clear -= 0.005
        Loop Until Clear < 0
        Me.Close()
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
    End Sub
End Class
End Namespace
