' Handles the main form's tray and menu items for logging out, logging back in, exiting and
' reconnecting. Logging out stops the timers, hides the form and clears tabs, explorer nodes and
' security rights. It swaps the tray icon, then has UpdateUserSetting save the layout and
' preferences before the database connection is closed. Because popLogOut_ItemClick branches on
' its own caption text, that caption is the shared state that decides whether a click logs out or
' logs in. blnLOut tells the login path that the user logged out on purpose.
Imports GalbeRio.ModMain
Imports GalbeRio.XMLFlags
Imports DevExpress.XtraEditors
Imports System.IO
Imports Microsoft.Search.Interop
Imports GalbeRio.clsClientSocket
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports System.Deployment.Application
Imports System.Data.SqlClient
Imports System.Threading
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports System.Xml
Imports scan
Imports DVPRO_Notify
Imports MelraNexRemotWebService
Imports dvMessaging.Interface
Imports ZenvaVanEvo.Messaging

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration"

#End Region

#Region "MnuLogOut"

    ''' <summary>
    ''' Timers are switched off first so reminders and new-task checks cannot fire against a session
    ''' that is being torn down.
    ''' </summary>
    Private Sub mnuLogOutIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuLogOutIn.ItemClick
        Try
            tmrReminder.Enabled = False
            tmrCheckForNewTasks.Enabled = False
            Me.Visible = False
            WaitCursor()

            Dim i As Int16
            ' Tabs are removed from the last index down to zero, so each removal never shifts an
            ' index that is still to be visited.
            For i = tcmain.TabPages.Count - 1 To 0 Step -1
                tcmain.TabPages.RemoveAt(i)
            Next

            Dim handle As IntPtr
            ' blnLogOut is raised only while this handler runs; the Finally block lowers it again
            ' even when a step throws.
            blnLogOut = True
            trvExplorer.ClearNodes()
            ' Disposing a Nothing rights set would throw, so the failure is swallowed here and
            ' logout carries on.
            Try
                dsSecurityRight.Dispose()
                dsSecurityRight = Nothing
            Catch ex As Exception
            End Try


            ' The bitmap becomes a native icon handle, and the Icon built from it is cloned before
            ' DestroyIcon releases that handle, so the tray keeps a usable icon.
            Dim bmp As New Bitmap(objMain.imgNotifyIcon.Images.Item("LogOut"))
            handle = bmp.GetHicon()
            bmp.Dispose()
            dvNotify.Icon = CType(System.Drawing.Icon.FromHandle(handle).Clone(), System.Drawing.Icon)
            DestroyIcon(handle)

            ' UpdateUserSetting has to run before strConnectMode becomes 3, because it saves
            ' settings only while the mode is 1.
            blnIsAdmin = False
            UpdateUserSetting()

            strConnectMode = 3
            objDB.closeConnection()

            DefaultCursorSB()
            ' Setting blnLOut and the "Login" caption makes the popLogOut_ItemClick call below
            ' take its login branch as an explicit re-login.
            blnLOut = True
            popLogOut.Caption = "Login"
            NewTasksIn = 0
            NewTaskInNotes = 0
            NewTaskOutNotes = 0
            NewAlertCount = 0
            Dim objRegKey As Microsoft.Win32.RegistryKey
            objRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
            objRegKey.SetValue("LIn", "False")
            ' The login prompt is re-entered straight away, so logging out leads directly into
            ' logging in again.
            popLogOut_ItemClick(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            blnLogOut = False
        End Try

    End Sub
    ''' <summary>
    ''' Preferences are written only when strConnectMode is 1; closing the PDF editors and stopping
    ''' the print watcher and drop folder happen in every mode.
    ''' </summary>
    Private Sub UpdateUserSetting()
        Try
            If strConnectMode = 1 Then
                SaveApplicationCloseTime()
                editXml("ColumnWidth", String.Join(",", arrColumnWidth), False)

                editXml("spcLeftRight", String.Join(",", arrspcLeftRight), False)

                editXml("skin", strSkinName, False)
                Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                regKey.SetValue("Skin", strSkinName)

                objDB.cmdExecuteNonQuery("update selcolumn set sortcolumn ='" & Replace(sortString, "'", "''") & "' where ID='" & Replace(strUserId, "'", "''") & "'")

                editXml("DefaultView", strDefView)

                editXml("expandNewCab", expandNewCab)

                editXml("useDVPDFView", useDVPDFView)
                editXml("alternateRow", alternateRow)
                editXml("colorOddrows", colorOddrows)

                editXml("PreviewSize", PreviewSize)
                editXml("PDFEditorSize", PDFEditorSize)
                editXml("ScannerSize", ScannerSize)


                ' Maximized gives 1 and Normal gives 0; a minimized window keeps 0, but the window
                ' size is not saved in that state anyway.
                Dim wState As Int32


                If Me.WindowState = FormWindowState.Maximized Then
                    wState = 1
                ElseIf Me.WindowState = FormWindowState.Normal Then
                    wState = 0
                End If


                ' Export locations are joined with "?", so {"C:\a","D:\b"} is stored as
                ' "C:\a?D:\b"; an empty list stores an empty string.
                If strloc.Count > 0 Then
                    Dim strSt As String = ""
                    Dim iV As Integer
                    For iV = 0 To strloc.Count - 1
                        If strSt = "" Then
                            strSt = strloc.Item(iV)
                        Else
                            strSt &= "?" & strloc.Item(iV)
                        End If
                    Next
                    editXml("ExportLoc", strSt)
                Else
                    editXml("ExportLoc", "")
                End If


                ' A normal window saves its live height, width, X, Y and state, for example
                ' "600,800,10,20,0". A maximized window saves the stored winSize values instead,
                ' so the restore size survives.
                If Me.WindowState <> FormWindowState.Minimized Then
                    If wState = 0 Then
                        editXml("mainwinsize", Me.Height & "," & Me.Width & "," & Me.Location.X & "," & Me.Location.Y & "," & wState)
                    ElseIf wState = 1 Then
                        editXml("mainwinsize", winSize(0) & "," & winSize(1) & "," & winSize(2) & "," & winSize(3) & "," & wState)
                    End If
                End If


                editXml("SrchProf", blnsrchprof.ToString)
                editXml("SrchTxt", blnsrchtxt.ToString)
                editXml("SrchCntnt", blnsrchcntn.ToString)
                editXml("showbtmpnl", blnshowbtmpnl.ToString)

                ' When serialising returns Nothing, the blob already stored for the user (delFlag
                ' '1') is read back, so the update below rewrites it rather than clearing it. If
                ' both are Nothing, DBNull with size -1 is sent.
                Dim strSet() As Byte = GalbeRio.XMLFlags.SaveUserXMLSettings()
                If strSet Is Nothing Then
                    strSet = objDB.cmdExecuteScalar("Select USERSETTING from USERMASTER WHERE USERID='" & Replace(strUserId, "'", "''") & "' and delFlag='1'")
                End If
                ' These ArrayLists are read in parallel by index: the parameter name, its value,
                ' its SqlDbType and its size together describe @Blob.
                Dim paramArr As ArrayList
                Dim Blob As ArrayList
                Dim size As ArrayList
                Dim paramValue As ArrayList
                paramArr = New ArrayList
                paramValue = New ArrayList
                Blob = New ArrayList
                size = New ArrayList
                If strSet Is Nothing Then
                    paramValue.Add(DBNull.Value)
                    size.Add(-1)
                Else
                    paramValue.Add(strSet)
                    size.Add(strSet.Length)
                End If
                Blob.Add(SqlDbType.VarBinary)
                paramArr.Add("Blob")

                paramValue.Add(strSet)
                objDB.cmdExecuteNonQuery("Update usermaster set usersetting = @Blob where userid='" & Replace(strUserId.Trim, "'", "''") & "'", paramArr, paramValue, Blob, size)
                paramArr = Nothing
                paramValue = Nothing
                ' The user is marked as logged out in UserMaster once the settings blob is saved.
                objDB.cmdExecuteNonQuery("update UserMaster set Login='False' where USERID='" & Replace(strUserId, "'", "''") & "'")

                ' The clipboard is replaced with an empty DataObject and the drag and cut/copy
                ' lists are dropped, so items from this session cannot be pasted after logout.
                Clipboard.SetDataObject(New DataObject())
                arrDragDropList = Nothing
                arrCutCopyList = Nothing
                If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml") = True Then
                    File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                End If
                If Not (objSearch Is Nothing) Then objSearch.Dispose()

                ' Each edit form is disposed by its key while the table is only read, so one
                ' enumerator is enough; the table is cleared afterwards.
                If hstfrmedit.Count > 0 Then
                    Dim myenum As IDictionaryEnumerator = hstfrmedit.GetEnumerator()
                    While myenum.MoveNext()
                        Dim dispose As String = myenum.Key.ToString()
                        hstfrmedit.Item(dispose).dispose()
                    End While
                End If
                hstfrmedit.Clear()
                ' The enumerator is fetched afresh after each Close, so changes made to the table
                ' while a form closes do not break the loop.
                If hstfrmPdfEditor.Count > 0 Then
                    Dim myenum As IDictionaryEnumerator = hstfrmPdfEditor.GetEnumerator()
                    While myenum.MoveNext()
                        Dim close As String = myenum.Key.ToString()
                        CType(hstfrmPdfEditor.Item(close), DevExpress.XtraEditors.XtraForm).Close()
                        myenum = hstfrmPdfEditor.GetEnumerator()
                    End While
                End If

            End If
            hstfrmPdfEditor.Clear()
            ' The PDF print watcher and the drop-folder watcher for the saved DropLoc path are
            ' stopped whatever the connection mode.
            StartPDFPrintWatcher(False)
            StartDropFolder(False, getXml("DropLoc"))
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The caption chooses the action. "Logout" runs the full logout, which sets the caption to
    ''' "Login" and calls back here. With no login form open, ServerLogin gets True as its first
    ''' argument only right after an explicit logout, and clearing blnLOut makes that happen once.
    ''' SocketLoadMain runs only after a successful login, and menus are rebuilt when the mode is 1.
    ''' An open login window is restored and focused instead of opening a second one.
    ''' </summary>
    Private Sub popLogOut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popLogOut.ItemClick
        Try

            Select Case (popLogOut.Caption)

                Case "Logout"
                    mnuLogOutIn_ItemClick(sender, e)

                Case "Login"
                    If objLogin Is Nothing Then
                        If blnLOut Then
                            blnLOut = False
                            If ServerLogin(True, True) Then SocketLoadMain()
                        Else
                            If ServerLogin(False, True) Then SocketLoadMain()
                        End If

                        If strConnectMode = 1 Then MenuSetting()
                    Else

                        objLogin.WindowState = FormWindowState.Normal
                        objLogin.Activate()
                    End If

            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub



#End Region

#Region "MnuExit"

    ''' <summary>
    ''' The tray exit item goes through the same path as the main exit menu item.
    ''' </summary>
    Private Sub popExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popExit.ItemClick
        Try
            mnuExit_ItemClick(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The server-name tray item calls connectionLost with True.
    ''' </summary>
    Private Sub popServerName_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popServerName.ItemClick
        Try
            connectionLost(True)
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The caption decides the action: "Connect" calls connectionLost with False, and the open
    ''' caption brings the main form forward.
    ''' </summary>
    Private Sub popOpenConnect_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popOpenConnect.ItemClick
        Try

            Select Case (popOpenConnect.Caption)
                Case "Connect"

                    connectionLost(False)


                Case "Open Melranex"

                    ' A visible form is activated and un-minimized; a hidden one is only made
                    ' visible again.
                    If Me.Visible = True Then
                        Me.Activate()
                        If Me.WindowState = FormWindowState.Minimized Then
                            Me.WindowState = FormWindowState.Normal
                        End If
                    Else
                        Me.Visible = True
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

#End Region

End Class
End Namespace
