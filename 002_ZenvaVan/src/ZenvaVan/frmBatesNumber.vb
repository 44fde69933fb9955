' Dialog that collects the parts of a Bates number: prefix, starting counter, zero-padding width
' and suffix, where the suffix can be today's date in one of four formats. Each input's change
' handler copies its value into the matching public field and rebuilds the preview label from all
' four fields, so the preview always reflects the latest edits. The public fields hold the chosen
' values when the OK or Cancel button sets DialogResult and closes the form.
Imports System.Windows.Forms
Namespace ZenvaVan
Public Class frmBatesNumber
    ''' <summary>
    ''' Prefix, counter, digit width and suffix shared by every handler's preview and readable from
    ''' outside the form.
    ''' </summary>
    Public strprefix As String
    Public istartCntr As Integer
    Public ipadding As Integer
    Public strsuffix As String
    ''' <summary>
    ''' Sets DialogResult before closing so the code that showed the dialog can tell OK from Cancel.
    ''' </summary>
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtPrefix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrefix.TextChanged
        Try
            strprefix = txtPrefix.Text
            ' The counter is zero-padded to ipadding characters, so prefix "AB", counter 42, width
            ' 5 and an empty suffix give "AB00042", while a width below the digit count leaves the
            ' number unchanged.
            lblbates.Text = strprefix + istartCntr.ToString().PadLeft(ipadding, "0"c) + strsuffix
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spndigits_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spndigits.EditValueChanged
        Try
            ' A negative width makes PadLeft throw, and the Catch shows that exception in a
            ' message box.
            ipadding = CInt(spndigits.EditValue)
            lblbates.Text = strprefix + istartCntr.ToString().PadLeft(ipadding, "0"c) + strsuffix
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnStart_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnStart.EditValueChanged
        Try
            istartCntr = CInt(spnStart.EditValue)
            lblbates.Text = strprefix + istartCntr.ToString().PadLeft(ipadding, "0"c) + strsuffix
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub chkdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkdate.CheckedChanged
        Try
            If chkdate.Checked = True Then
                cmbDtFormat.Enabled = True
                ' Setting -1 before 0 forces SelectedIndexChanged even when index 0 was already
                ' selected, so the date suffix is refilled.
                cmbDtFormat.SelectedIndex = -1
                cmbDtFormat.SelectedIndex = 0
            Else
                cmbDtFormat.Enabled = False
                ' Clearing the text raises txtSuffix_TextChanged, which empties strsuffix and
                ' refreshes the preview.
                txtSuffix.Text = ""
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cmbDtFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDtFormat.SelectedIndexChanged
        Try
            Dim dtToday As New DateTime
            Dim strmonth, stryear As String
            dtToday = Date.Now
            If cmbDtFormat.SelectedIndex = 0 Then
                ' Index 0 gives unpadded month/day/four-digit year, so month 3 and day 7 start
                ' with "3/7/".
                txtSuffix.Text = (CStr(dtToday.Month)) + "/" + (CStr(dtToday.Day)) + "/" + (CStr(dtToday.Year))
            ElseIf cmbDtFormat.SelectedIndex = 1 Then
                ' Index 1 gives day/three-letter month/year.
                Select Case dtToday.Month
                    Case 1
                        strmonth = "Jan"
                    Case 2
                        strmonth = "Feb"
                    Case 3
                        strmonth = "Mar"
                    Case 4
                        strmonth = "Apr"
                    Case 5
                        strmonth = "May"
                    Case 6
                        strmonth = "Jun"
                    Case 7
                        strmonth = "Jul"
                    Case 8
                        strmonth = "Aug"
                    Case 9
                        strmonth = "Sep"
                    Case 10
                        strmonth = "Oct"
                    Case 11
                        strmonth = "Nov"
                    Case 12
                        strmonth = "Dec"
                End Select
                txtSuffix.Text = (CStr(dtToday.Day)) + "/" + strmonth + "/" + (CStr(dtToday.Year))
            ElseIf cmbDtFormat.SelectedIndex = 2 Then
                stryear = dtToday.Year.ToString
                ' Keeps only the last two characters of the year.
                stryear = stryear.Substring(stryear.Length - 2)
                txtSuffix.Text = (CStr(dtToday.Month)) + "/" + (CStr(dtToday.Day)) + "/" + stryear
            ElseIf cmbDtFormat.SelectedIndex = 3 Then
                stryear = dtToday.Year.ToString
                stryear = stryear.Substring(stryear.Length - 2)
                ' Index 3 is day/month/two-digit year, the reverse order of index 2.
                txtSuffix.Text = (CStr(dtToday.Day)) + "/" + (CStr(dtToday.Month)) + "/" + stryear
            End If
            ' Assigning txtSuffix.Text above has already raised txtSuffix_TextChanged and updated
            ' strsuffix, so this preview uses the new suffix.
            lblbates.Text = strprefix + istartCntr.ToString().PadLeft(ipadding, "0"c) + strsuffix
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txtSuffix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuffix.TextChanged
        Try
            ' Hand edits and date-format picks both reach strsuffix only through this handler.
            strsuffix = txtSuffix.Text
            lblbates.Text = strprefix + istartCntr.ToString().PadLeft(ipadding, "0"c) + strsuffix
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmBatesNumber_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

End Class
End Namespace
