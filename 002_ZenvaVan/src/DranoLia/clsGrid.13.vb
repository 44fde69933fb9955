Namespace DranoLia
' Member of clsGrid its thumbnail code calls.
Partial Public Class clsGrid

    ''' <summary>
    ''' Gives the thumbnail tiles the size the slider (TrackTh) sets and lays them out again in
    ''' rows, with the wrap rule of DrawThumbnail; local-computer tiles keep the base size.
    ''' </summary>
    Private Sub ImageSizeChange()
        Dim intwidthdoc As Integer = 5
        Dim intTop As Integer = 5
        Dim intSpacex As Integer = 25
        Dim intSpacey As Integer = 25
        Try
            intScrollFactor = TrackTh.Value
            pnlWindow.SuspendLayout()
            pnlWindow.AutoScrollPosition = New Point(0, 0)
            For Each ctl As Control In pnlWindow.Controls
                If Not TypeOf ctl Is UCth Then Continue For
                Dim th As UCth = CType(ctl, UCth)
                If th.ThTag = "LC" Then
                    th.CtlSize = New Size(SizeConst.Width, SizeConst.Height)
                Else
                    th.CtlSize = New Size(SizeConst.Width + intScrollFactor, SizeConst.Height + (intScrollFactor * 1.66))
                End If
                th.Location = New Point(intwidthdoc, intTop)
                intwidthdoc = intwidthdoc + th.Width + intSpacex
                If pnlWindow.Width <= intwidthdoc + th.Width + intSpacex Then
                    intTop = intTop + th.Height + intSpacey
                    intwidthdoc = 5
                End If
            Next
            pnlWindow.ResumeLayout()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
