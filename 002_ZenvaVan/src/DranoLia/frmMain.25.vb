Imports System.IO

Namespace DranoLia
' frmMain members its callers use.
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The thumbnail tiles (UCth) of the selected tab, or none when the tab shows the details grid.
    ''' </summary>
    Private Function ThumbnailTiles() As Control.ControlCollection
        If tcMain.SelectedTabPage Is Nothing Then Return Nothing
        Dim pnlTh As Control = tcMain.SelectedTabPage.Controls("pnlThControl")
        If pnlTh Is Nothing OrElse pnlTh.Controls("pnlWindow") Is Nothing Then Return Nothing
        Return pnlTh.Controls("pnlWindow").Controls
    End Function

    ''' <summary>
    ''' Brings the tile of grid row intRow (keyed strKey, the row's ID, or its Path for cabinets
    ''' "DR") up to date after a change of the row: strMode "1" check-out state, "2" flag,
    ''' "3" page count (intPageCount), "4" thumbnail picture and size.
    ''' </summary>
    Public Sub ChangeThumbnail(ByVal strKey As String, ByVal strMode As String, ByVal intRow As Integer, ByVal intPageCount As Integer, ByVal strType As String)
        Try
            Dim tiles As Control.ControlCollection = ThumbnailTiles()
            If tiles Is Nothing Then Exit Sub
            For Each ctl As Control In tiles
                If Not TypeOf ctl Is UCth Then Continue For
                Dim th As UCth = CType(ctl, UCth)
                If th.Fid <> strKey Then Continue For
                Select Case strMode
                    Case "1"
                        If gvActiveView.GetRowCellValue(intRow, "Check Out").ToString = "" Then
                            th.CheckInOut = ""
                        ElseIf gvActiveView.GetRowCellValue(intRow, "Check Out").ToString = strUserId Then
                            th.CheckInOut = "CheckbyMe.ico"
                        Else
                            th.CheckInOut = "CheckOutByOther.ico"
                        End If
                    Case "2"
                        If gvActiveView.GetRowCellValue(intRow, "FLAGICON") Is DBNull.Value Then
                            th.RowFlag = -1
                            th.RowFlagName = ""
                        Else
                            th.RowFlag = CInt(gvActiveView.GetRowCellValue(intRow, "FLAGICON"))
                            th.RowFlagName = gvActiveView.GetRowCellValue(intRow, "FLAGNAME")
                        End If
                    Case "3"
                        th.TotalPage = intPageCount
                        th.CurrentPage = 1
                    Case "4"
                        If Not gvActiveView.GetRowCellValue(intRow, "Picture") Is DBNull.Value Then
                            th.PImage = gvActiveView.GetRowCellValue(intRow, "Picture")
                        Else
                            th.PImage = gvActiveView.GetRowCellValue(intRow, "Thumbnail")
                        End If
                        If gvActiveView.GetRowCellValue(intRow, "Size") Is DBNull.Value Then
                            th.FileSize = ""
                        Else
                            th.FileSize = ConvertSize(CLng(gvActiveView.GetRowCellValue(intRow, "Size")))
                        End If
                End Select
                Exit For
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the thumbnail view of the selected tab again (new order, rename, resize), on the
    ''' page it showed.
    ''' </summary>
    Public Sub ReDrawThumbnail()
        Try
            If Not blnthumbnail Then Exit Sub
            Dim pnlTh As Control = tcMain.SelectedTabPage.Controls("pnlThControl")
            If Not pnlTh Is Nothing Then
                blnThRefresh = True
                TxtCurrpage = CType(pnlTh.Controls("PnlTop").Controls("PnlRight").Controls("txtPage"), DevExpress.XtraEditors.TextEdit).Text
                pnlTh.Controls.Clear()
                pnlTh.Dispose()
            End If
            objGrid = New clsGrid
            objGrid.ThumbnailViewCreate()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            blnThRefresh = False
            TxtCurrpage = ""
        End Try
    End Sub

    ''' <summary>Shows every thumbnail tile of the selected tab unselected.</summary>
    Public Sub ThumbnailClearSelection()
        Try
            Dim tiles As Control.ControlCollection = ThumbnailTiles()
            If tiles Is Nothing Then Exit Sub
            For Each ctl As Control In tiles
                If TypeOf ctl Is UCth Then CType(ctl, UCth).SelectTh = "U"
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Right panel for the selected grid row of the vault: its profile, preview, notes and tasks
    ''' (ShowProfile); with no single selection the panel is emptied.
    ''' </summary>
    Public Sub ShowRightPanelProfile()
        Try
            If gvActiveView Is Nothing OrElse gvActiveView.SelectedRowsCount <> 1 Then
                SetMainForm()
                Exit Sub
            End If
            Dim intRow As Integer = gvActiveView.GetSelectedRows()(0)
            If gvActiveView.Columns("LinkTo") IsNot Nothing AndAlso gvActiveView.GetRowCellValue(intRow, "LinkTo") IsNot DBNull.Value AndAlso CStr(gvActiveView.GetRowCellValue(intRow, "LinkTo")) <> "" Then
                ShowProfile(CStr(gvActiveView.GetRowCellValue(intRow, "LinkTo")), CStr(gvActiveView.GetRowCellValue(intRow, "Path")), True)
            Else
                ShowProfile(CStr(gvActiveView.GetRowCellValue(intRow, "ID")), CStr(gvActiveView.GetRowCellValue(intRow, "Path")))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On exit: the window size and the settings read at login are written back to the settings
    ''' XML, which is then stored in USERMASTER.USERSETTING of the user (UpdateXML).
    ''' </summary>
    Public Sub UpdateUserSetting()
        Try
            If objDB Is Nothing Then Exit Sub
            If Me.WindowState = FormWindowState.Normal Then
                editXml("mainwinsize", Me.Height & "," & Me.Width & "," & Me.Location.X & "," & Me.Location.Y & ",0", False)
            ElseIf Me.WindowState = FormWindowState.Maximized Then
                editXml("mainwinsize", Me.RestoreBounds.Height & "," & Me.RestoreBounds.Width & "," & Me.RestoreBounds.X & "," & Me.RestoreBounds.Y & ",1", False)
            End If
            If Not arrColumnWidth Is Nothing Then editXml("ColumnWidth", String.Join(",", arrColumnWidth), False)
            If Not arrspcLeftRight Is Nothing Then editXml("spcLeftRight", String.Join(",", arrspcLeftRight), False)
            editXml("Skin", strSkinID, False)
            Dim bt() As Byte = File.ReadAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
            UpdateXML(bt, strUserId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Files the user's tasks that were marked done more than FileTaskDuration days ago (Options:
    ''' "Automatically file old tasks after N days of being marked as done"); TASK keeps no date of
    ''' the marking, so the due date (else the creation date) is taken for it.
    ''' </summary>
    Public Sub AutoFileTasks()
        Dim alParam As New ArrayList
        Dim alValue As New ArrayList
        Try
            Dim intDays As Integer = CInt(Val(getXml("FileTaskDuration")))
            If intDays <= 0 Then Exit Sub
            alParam.Add("userid")
            alValue.Add(strUserId)
            alParam.Add("before")
            alValue.Add(Now.AddDays(-intDays))
            objDB.cmdExecuteNonQuery("update TASK set STATUS = 'F' where STATUS = 'D' and (OWNERID = @userid or MEMBERID = @userid) and coalesce(DUEDATE, CREATEDDATE) < @before", alParam, alValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
