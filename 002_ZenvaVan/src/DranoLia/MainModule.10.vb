Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Module MainModule

    ''' <summary>
    ''' Gives a form the application icon (newImage, loaded in Sub Main), as modOpenvault does in
    ''' 016_OpenVault.
    ''' </summary>
    Public Sub LoadApplicationIcon(ByVal frm As Form)
        Try
            frm.Icon = newImage
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies skin skinid (the Skin setting and the skin menu tags) to the main window's
    ''' DefaultLookAndFeel, with the same skins as SkinSettings in 016_OpenVault.
    ''' </summary>
    Public Sub SkinSettings(ByVal skinid As Short, ByVal dlf As DevExpress.LookAndFeel.DefaultLookAndFeel)
        Dim strSkin() As String = {"Caramel", "Money Twins", "Lilian", "The Asphalt World", "iMaginary", "Coffee", "Liquid Sky", "London Liquid Sky", "Glass Oceans", "Stardust"}
        Try
            If skinid >= 0 And skinid < strSkin.Length Then
                dlf.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                dlf.LookAndFeel.SkinName = strSkin(skinid)
                dlf.LookAndFeel.UseWindowsXPTheme = False
                strSkinID = skinid
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' htTabCollection holds one entry per open tab, keyed by folder id; "TRUE" means the tab is
    ''' reloaded when it is next selected (frmMain tcMain_SelectedPageChanged).
    ''' </summary>
    Public Sub EditHashTable(ByVal strKey As String, ByVal blnRefresh As Boolean)
        Try
            If strKey Is Nothing Then Exit Sub
            If htTabCollection.ContainsKey(strKey) Then
                htTabCollection(strKey) = IIf(blnRefresh, "TRUE", "FALSE")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Public Sub AddHashTable(ByVal strKey As String)
        Try
            If strKey Is Nothing Then Exit Sub
            If Not htTabCollection.ContainsKey(strKey) Then
                htTabCollection.Add(strKey, "FALSE")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Public Sub RemoveHashTable(ByVal strKey As String)
        Try
            If strKey Is Nothing Then Exit Sub
            If htTabCollection.ContainsKey(strKey) Then
                htTabCollection.Remove(strKey)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the PDF printer driver (cdi); frmMain's closing restores the default printer and
    ''' ends the driver.
    ''' </summary>
    Public Sub InitializePrinter()
        Try
            cdi.DriverInit(strDVTitle)
            cdi.SetDefaultPrinter()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the right panel's task grid with the user's personal tasks (FILL_PERSONAL_TASKS).
    ''' </summary>
    Public Sub ShowTasks()
        Dim alParam As New ArrayList
        Dim alValue As New ArrayList
        Try
            dtTasks.Rows.Clear()
            alParam.Add("userid")
            alValue.Add(strUserId)
            objDB.storeProcedureDataTable("FILL_PERSONAL_TASKS", dtTasks, alParam, alValue)
            objMain.gdTasks.DataSource = dtTasks
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The connection to the server is lost (or its setting is to be changed): the main window is
    ''' hidden and frmDisconnect asks for the server; Retry reconnects.
    ''' </summary>
    Public Sub connectionLost(ByVal blnDispose As Boolean, ByVal blnShowDialog As Boolean)
        Try
            If Not blnDispose Then strConnectMode = "2"
            If Not objDisConn Is Nothing AndAlso Not objDisConn.IsDisposed Then
                objDisConn.Activate()
                Exit Sub
            End If
            objDisConn = New frmDisconnect(blnDispose)
            If blnShowDialog Then
                If objDisConn.ShowDialog() = DialogResult.OK Then
                    strConnectMode = "1"
                End If
                objDisConn.Dispose()
            Else
                objDisConn.Show()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>True when every id in the list is a cabinet (drawer) id.</summary>
    Public Function AllCabinets(ByVal arrFileFolderID As ArrayList) As Boolean
        For Each strId As Object In arrFileFolderID
            If Not CStr(strId).StartsWith("DR") Then Return False
        Next
        Return True
    End Function

    ''' <summary>True when none of the cabinets holds a folder or file that is not deleted.</summary>
    Public Function CheckForEmptyCabinet(ByVal arrFileFolderID As ArrayList) As Boolean
        For Each strId As Object In arrFileFolderID
            If HasChild(CStr(strId)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when one of the recycle-bin items has already been deleted for good (its row is gone),
    ''' so the permanent delete is not started.
    ''' </summary>
    Public Function CheckFileFolderDeletedBefore(ByVal arrFileFolderID As ArrayList) As Boolean
        For Each strId As Object In arrFileFolderID
            If CStr(strId).StartsWith("DR") Then Continue For
            If Not IsFileFolderDeleted(CStr(strId)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Application right of the user: administrators have all; others through their groups'
    ''' USERRIGHT rows (written by frmGroup).
    ''' </summary>
    Public Function Applicationright(ByVal appRight As APPRIGHT) As Boolean
        Dim fbCmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select r.USERRIGHT from USERRIGHT r, USERGROUP g where r.USERID = g.GROUPID and g.USERID = @userid and r.USERRIGHT = @userright")
        Dim ds As New DataSet
        Try
            If blnIsAdmin Then Return True
            fbCmd.Parameters.Add("@userid", strUserId)
            fbCmd.Parameters.Add("@userright", CInt(appRight))
            objDB.cmdDataset(fbCmd, ds, Nothing, "R")
            Return ds.Tables("R").Rows.Count > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Key filter of the phone, mobile and fax boxes (e.Handled = IsPhoneNumber(e.KeyChar)): True
    ''' for a key a phone number does not take, so it is swallowed.
    ''' </summary>
    Public Function IsPhoneNumber(ByVal ch As Char) As Boolean
        If Char.IsDigit(ch) Or Char.IsControl(ch) Then Return False
        If "+-() ".IndexOf(ch) >= 0 Then Return False
        Return True
    End Function

End Module
End Namespace
