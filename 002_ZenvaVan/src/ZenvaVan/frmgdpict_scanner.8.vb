' Helpers for a scanning form that works in two modes chosen by rdgScanner: index 0 uses the
' single-file controls and the PropProfSim profile, and any other index uses the batch controls
' and profpropbat. setscanmode passes the selected colour mode to the TWAIN source. ChkParameters
' validates the file or batch name, each listed document's name and its required properties.
' getExtension turns the chosen format into a file extension held in the shared ext field. Every
' helper catches its own exceptions, logs them through WriteLog and shows them only when
' show_error is True.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports GalbeRio
Imports System.IO.File
Imports System.Drawing
Imports System.Data


Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "functions"

    ''' <summary>
    ''' Maps the active mode's combo index to a TWAIN pixel type: 0 is black-and-white, 1 is gray
    ''' and 2 is RGB. Any other index, including -1 when nothing is selected, leaves the source's
    ''' pixel type unchanged.
    ''' </summary>
    Private Sub setscanmode()
        Try
            If rdgScanner.SelectedIndex = 0 Then
                Select Case cmbScanMode.SelectedIndex
                    Case 0
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                    Case 1
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_GRAY)
                    Case 2
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_RGB)
                End Select
            Else
                Select Case cmbBatscanmode.SelectedIndex
                    Case 0
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                    Case 1
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_GRAY)
                    Case 2
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_RGB)
                End Select
            End If
        Catch ex As Exception
            ' The full exception text is always logged and is shown to the user only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only after every check passes. The first failing check shows its message, moves
    ''' focus to the offending control or document and returns False. An exception caught below also
    ''' leaves the default False. arrdocid limits the per-document checks to rows whose DocId it
    ''' contains.
    ''' </summary>
    Private Function ChkParameters(ByVal sender As Object, Optional ByVal arrdocid As ArrayList = Nothing) As Boolean
        Try
            If rdgScanner.SelectedIndex = 0 Then
                If txtSimFlNm.Text = "" Then
                    XtraMessageBox.Show(Message("A71"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChkParameters = False
                    txtSimFlNm.Focus()
                    Exit Function
                ElseIf Checkstring(txtSimFlNm.Text, "/\:*?<>|""") OrElse txtSimFlNm.Text.Trim.StartsWith(".") Then
                    XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChkParameters = False
                    txtSimFlNm.Focus()
                    Exit Function
                Else
                    If txtSimFlNm.Text.Trim.Length >= 100 Then
                        XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        txtSimFlNm.Focus()
                        Exit Function
                    End If
                End If
            Else
                If txtBatName.Text = "" Then
                    XtraMessageBox.Show(Message("A301"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChkParameters = False
                    txtBatName.Focus()
                    Exit Function
                ElseIf Checkstring(txtBatName.Text, "/\:*?<>|""") OrElse txtBatName.Text.Trim.StartsWith(".") Then
                    XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChkParameters = False
                    txtBatName.Focus()
                    Exit Function
                ElseIf txtBatName.Text.Trim.Length >= 150 Then
                    XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChkParameters = False
                    txtBatName.Focus()
                    Exit Function
                End If

            End If
        ' Both tables come from the dataset of the active mode's profile. FileDetails is keyed by
        ' DocId and carries each document's Name, and Properties carries its REQUIREDFIELD and
        ' PROPERTYVALUE columns.
        Dim dtchild As DataTable
        Dim dtprop As DataTable
        If rdgScanner.SelectedIndex = 0 Then
            dtchild = PropProfSim.dsFl_Prof.Tables("FileDetails")
            dtprop = PropProfSim.dsFl_Prof.Tables("Properties")
        Else
            dtchild = profpropbat.dsFl_Prof.Tables("FileDetails")
            dtprop = profpropbat.dsFl_Prof.Tables("Properties")

        End If

            ' Applies the same name rules to each listed document. Unlike the name box, the length
            ' test here counts the untrimmed name. On failure, SetPageFocus is called with the
            ' row's DocId and 0, and focus then goes to txtBatName in either mode.
            For Each drchild As DataRow In dtchild.Rows
                If arrdocid.Contains(CInt(drchild("DocId"))) Then
                    If drchild("Name").ToString = "" Then
                        XtraMessageBox.Show(Message("A71"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        Dim iDocId As Integer = drchild("DocId")
                        dvScan.SetPageFocus(iDocId, 0)

                        txtBatName.Focus()
                        Exit Function
                    ElseIf (Checkstring(drchild("Name").ToString.Trim, "/\:*?<>|""") OrElse drchild("Name").ToString.Trim.StartsWith(".")) Then
                        XtraMessageBox.Show(Me, Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        Dim iDocId As Integer = drchild("DocId")
                        dvScan.SetPageFocus(iDocId, 0)
                        txtBatName.Focus()
                        Exit Function
                    Else
                        If drchild("Name").ToString.Length >= 100 Then
                            XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ChkParameters = False
                            Dim iDocId As Integer = drchild("DocId")
                            dvScan.SetPageFocus(iDocId, 0)

                            txtBatName.Focus()
                            Exit Function
                        End If
                    End If
                End If
            Next

            ' A property row fails when its REQUIREDFIELD text is exactly "True" and its
            ' PROPERTYVALUE text is empty. The first such row ends the check.
            For Each dr As DataRow In dtprop.Rows
                If arrdocid.Contains(CInt(dr("DocId"))) Then
                    If dr("REQUIREDFIELD").ToString = "True" And dr("PROPERTYVALUE").ToString = "" Then
                        XtraMessageBox.Show(Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        Dim iDocId As Integer = dr("DocId")
                        dvScan.SetPageFocus(iDocId, 0)
                        Exit Function
                    End If
                End If
            Next
            ' This line is reached only when no name or property row failed.
            ChkParameters = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Format indexes 0 and 1 both give ".tif", 2 gives ".pdf", 3 ".jpg", 4 ".bmp" and 5 ".png";
    ''' for example, index 3 returns ".jpg". Any other index leaves ext unchanged, so the previous
    ''' extension is returned again.
    ''' </summary>
    Private Function getExtension() As String
        Try
            Dim iext As Integer
            If rdgScanner.SelectedIndex = 0 Then
                iext = cmbFileFormat.SelectedIndex
            Else
                iext = cmbBatFileFormat.SelectedIndex
            End If

            If iext = 0 Or iext = 1 Then
                ext = ".tif"
            ElseIf iext = 2 Then
                ext = ".pdf"
            ElseIf iext = 3 Then
                ext = ".jpg"
            ElseIf iext = 4 Then
                ext = ".bmp"
            ElseIf iext = 5 Then
                ext = ".png"
            End If
            ' The result is also kept in the class-level ext field, so other code reading ext sees
            ' the latest mapping.
            getExtension = ext
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

#End Region

#Region "testing Linq"

    ''' <summary>
    ''' Adds five Master rows and five Child rows to dsscan, with ids 0 to 4, then shows the DocId
    ''' of each Child row whose DocId is above 2. Each call appends another five rows to each table.
    ''' </summary>
    Private Function testinglinq()
        Try

            'Creating Array List-----------------------------------

            Dim docid As New ArrayList

            ' LINQ queries are deferred, so this one does nothing until it is enumerated.
            Dim Q = From qq In docid

            docid.Add(1)
            docid.Add(2)

            'Creating DataTables------------------------------------
            For L As Integer = 0 To 4
                Dim drrow As DataRow = dsscan.Tables("Master").NewRow
                drrow("DocId") = L
                drrow("DocName") = "Document1-" & L
                drrow("OrderId") = L
                dsscan.Tables("Master").Rows.Add(drrow)
            Next
            For O As Integer = 0 To 4
                Dim drCrow As DataRow = dsscan.Tables("Child").NewRow
                drCrow("PageId") = O
                drCrow("DocId") = O
                drCrow("OrderId") = O
                drCrow("FileName") = O
                drCrow("img") = Nothing
                dsscan.Tables("Child").Rows.Add(drCrow)
            Next

            Dim itr = docid.GetEnumerator

            ' Among the rows just added, only DocId 3 and 4 pass the filter. Any rows already in
            ' the Child table are filtered the same way.
            Dim qr = From q2 In dsscan.Tables("Child") Where (CInt(q2("DocId")) > 2) Select q2

            For Each itr1 As DataRow In qr
                MessageBox.Show(itr1("DocId"))
            Next

            ' This query cross-joins Master with both docid entries, so each Master row with DocId
            ' 2 would be yielded once per entry, twice in all, when enumerated.
            Dim q2r = From w In dsscan.Tables("Master"), e In docid Where 2 = CInt(w("DocId")) Select w


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

#End Region


End Class
End Namespace
