Imports System.Runtime.InteropServices
Imports OpenVault
Imports GalbeRio
Imports DVProIPC
Imports DevExpress.XtraEditors

Namespace ZenvaVan
''' <summary>
''' Receives requests from add-ins through a hidden native window, handles each request with vault
''' dialogs and checkout calls, and answers through clsSendAddinsIPC. A request arrives as a
''' WM_COPYDATA string with a prefix such as "ADCO?" and "?"-separated fields. Each reply is a
''' "|"-separated string that starts with "DV", sent to the target named in one of the request's
''' fields. The constructor must create the window before any request can arrive, and Dispose
''' destroys it.
''' </summary>
Public Class clsIPC
    Inherits NativeWindow
    Implements IDisposable
    ''' <summary>
    ''' Mirrors the Win32 COPYDATASTRUCT that WM_COPYDATA carries in lParam, so the field order and
    ''' types must stay as they are for GetLParam to read it correctly: dwData is pointer-sized,
    ''' cbData is the payload length in bytes, and lpData points to the payload.
    ''' </summary>
    Private Structure CopyData
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure
    Dim extenTion As String = "tmp"
    Dim sendPath As String = ""
    ''' <summary>
    ''' Declared WithEvents so that openDLGSMB_NewCabinetFolder handles the picker's
    ''' NewCabinetFolder event. Each branch that needs a picker assigns a new instance here, and the
    ''' handler then follows that instance.
    ''' </summary>
    Private WithEvents openDLGSMB As frmOpenvault
    ''' <summary>
    ''' Every reply to an add-in goes through setAndSendMessage(message, target), where the target
    ''' string is taken from a field of the incoming request.
    ''' </summary>
    Public clsSendAddinsIPC As New clsDVIPC  'Class to communicate with Addins 
    Dim idpath As String
    Dim fileName As String
    ''' <summary>
    ''' Scratch value shared by every branch of WndProc; each branch overwrites it before use, so no
    ''' value carries over from one request to the next.
    ''' </summary>
    Dim strLocalpath As String

    ''' <summary>
    ''' Caption given to the hidden window in New, so a sender can find this window by its title and
    ''' post WM_COPYDATA to it.
    ''' </summary>
    Private Const DOCSVAULT_IDENTITY_PRO As String = "DOCSVAULT_IDENTITY_PRO_V4"
    ''' <summary>
    ''' Declared with a ByRef CopyData argument so that a WM_COPYDATA message could be sent with the
    ''' structure marshaled by reference; Auto lets the runtime pick the ANSI or Unicode entry
    ''' point.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As CopyData) As Boolean
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr
    Private Function DestroyWindow(ByVal hWnd As IntPtr) As <MarshalAs(UnmanagedType.U1)> Boolean
        Return False
    End Function

    ''' <summary>
    ''' Standard Win32 message number for WM_COPYDATA; it is the only message this window acts on.
    ''' </summary>
    Private Const WM_COPYDATA As Integer = &H4A

    Const WM_CLOSE As Integer = &H10
    Const WM_DESTROY As Integer = &H2
    ''' <summary>
    ''' Decodes the request string and dispatches on its prefix; any exception raised while handling
    ''' is caught below and shown only when show_error is set. The two Exit Sub paths (a failed
    ''' ServerLogin, or a cancelled checkout choice) return before MyBase.WndProc runs.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                ' WM_DESTROY needs nothing extra here and falls through to the base handler at the
                ' end.
                Case WM_DESTROY
                    Exit Select

                Case WM_COPYDATA
                    ' cbData is a byte count, so dividing by SystemDefaultCharSize gives the
                    ' character count, e.g. 40 bytes with 2-byte characters reads 20 characters.
                    ' If the sender counts a trailing null in cbData, that null becomes the last
                    ' character of s.
                    Dim s As String = ""
                    ' Get the copy data object from the lParam param of the message.
                    Dim c As CopyData = CType(m.GetLParam(GetType(CopyData)), CopyData)
                    ' Convert the lpData item of copyDataStruct to a string.
                    s = Marshal.PtrToStringAuto(c.lpData, c.cbData \ System.Runtime.InteropServices.Marshal.SystemDefaultCharSize)
                    'Check whether the server is still reachable
                    If strConnectMode = 3 Then
                        ' In connect mode 3 a failed login drops the request with no reply to the
                        ' add-in. In mode 2 connectionLost is called, and processing then goes on.
                        If ServerLogin(False, False) = False Then
                            Exit Sub
                        End If
                    ElseIf strConnectMode = 2 Then  'Connection mode Offfline
                        connectionLost(False, False)
                    End If
                    ' Removes the 7-character "_WF?_SB" prefix and passes the rest as a one-item
                    ' list to ShowOpenVault; any error from the dialog is discarded silently.
                    If s.StartsWith("_WF?_SB") = True Then   'Invokes OPenDLG SMB 
                        s = s.Substring(7)
                        Try
                            Dim arrstr As New ArrayList
                            arrstr.Add(s)
                            ShowOpenVault(arrstr)
                        Catch ex As Exception

                        End Try

                    ElseIf s.StartsWith("ADSV?") = True Then   'Addins Import from MS-Office handlling

                        ' Fields split on "?": index 0 is the prefix, 1 and 3 are echoed back, and
                        ' 4 is the reply target. For example "ADSV?a?b?c?d" answers "d". A request
                        ' with too few fields throws here, the outer Catch handles it, and no
                        ' reply is sent. The whole string s also goes to the import form.
                        Dim splitStrings() As String = s.Split("?")
                        ' Set while the import dialog is open and cleared on both the OK and the
                        ' cancel path.
                        blnAddinsCheckOut = True
                        frmImport = New frmAddFileFolder(frmAddFileFolder.ImportFrom.Addins, s)
                        frmImport.ShowInTaskbar = False
                        frmImport.chkImportDelete.Visible = False
                        frmImport.btnAdd.Enabled = False
                        frmImport.TopMost = True
                        If frmImport.ShowDialog() = DialogResult.OK Then
                            ' filePath is read before Dispose. The reply then uses path(0) and
                            ' path(1), so the form must return at least two entries.
                            Dim path As String() = frmImport.filePath
                            blnAddinsCheckOut = False
                            frmImport.Dispose()
                            ' The success reply is "DVSV|<field1>|<path0>|<path1>|1|<field3>"; the
                            ' cancel reply at the else branch keeps the same slot count,
                            ' "DVSV||||0". The reply goes out before the view refresh below, so a
                            ' refresh failure still leaves the add-in answered.
                            clsSendAddinsIPC.setAndSendMessage("DVSV|" & splitStrings(1) & "|" & path(0) & "|" & path(1) & "|1|" & splitStrings(3), splitStrings(4))
                            ' GetPath returns text in which ">" ends the path part. For
                            ' "C:\V\Docs\a.doc>x" the code keeps "C:\V\Docs\a.doc", then its
                            ' directory "C:\V\Docs", and gives "Docs" to EditHashTable.
                            ' FillTabPage reloads only when the selected tab's Tag ends with that
                            ' directory. Nothing is refreshed if the result has no ">".
                            strLocalpath = GetPath(path(1), "N")
                            If strLocalpath.Contains(">") Then
                                strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))

                                strLocalpath = System.IO.Path.GetDirectoryName(strLocalpath)

                                ' A selected tab page with a Nothing Tag throws here. In this
                                ' branch the outer Catch handles it after the reply has already
                                ' been sent.
                                If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(strLocalpath) Then

                                    EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                    objMain.FillTabPage()
                                Else
                                    EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                End If
                            End If
                        Else
                            blnAddinsCheckOut = False
                            frmImport.Dispose()
                            clsSendAddinsIPC.setAndSendMessage("DVSV||||0", splitStrings(4))
                        End If
                    ElseIf s.StartsWith("ADCI?") = True Then   'Addins Chechin  commitchanges 

                        ' Fields: 2 is the document id, 3 is the mode, and 4 is the reply target.
                        ' Mode "SV" opens the check-in form in Addins mode, and any other value
                        ' uses AddinsHideform.
                        Dim splitStrings() As String = s.Split("?")
                        Dim frmCheckin As frmCheckin_new
                        If splitStrings(3) = "SV" Then
                            frmCheckin = New frmCheckin_new(splitStrings(2), frmCheckin_new.OpenMode.Addins, "", "")
                        Else
                            frmCheckin = New frmCheckin_new(splitStrings(2), frmCheckin_new.OpenMode.AddinsHideform, "", "")
                        End If
                        frmCheckin.TopMost = True
                        If frmCheckin.ShowDialog() = DialogResult.OK Then
                            ' Both outcomes echo the id and the mode: "DVCI|1|id|mode" after OK,
                            ' or "DVCI|0|id|mode" otherwise. The view is refreshed only on
                            ' success.
                            clsSendAddinsIPC.setAndSendMessage("DVCI|1|" & splitStrings(2) & "|" & splitStrings(3), splitStrings(4))
                            strLocalpath = GetPath(splitStrings(2), "N")
                            If strLocalpath.Contains(">") Then
                                strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))

                                strLocalpath = System.IO.Path.GetDirectoryName(strLocalpath)

                                If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(strLocalpath) Then

                                    EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                    objMain.FillTabPage()
                                Else
                                    EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                End If
                            End If
                        Else
                            clsSendAddinsIPC.setAndSendMessage("DVCI|0|" & splitStrings(2) & "|" & splitStrings(3), splitStrings(4))
                        End If

                    ElseIf s.StartsWith("ADUC?") = True Then 'Addins Undocheckout
                        ' Field layout differs from the other requests: 1 is the name, 2 is the
                        ' id, and 3 is the reply target. UndoCheckout takes a DataRow, so a
                        ' one-row table with ID and Name columns is built just to carry those two
                        ' values.
                        Dim splitStrings() As String = s.Split("?")
                        Dim cic As New clsCheckInCheckout(False, "", "")
                        Dim dtUndo As New DataTable
                        dtUndo.Columns.Add("ID")
                        dtUndo.Columns.Add("Name")
                        Dim drUndo As DataRow = dtUndo.NewRow
                        drUndo("ID") = splitStrings(2)
                        drUndo("Name") = splitStrings(1)
                        If cic.UndoCheckout(drUndo) Then
                            ' Refresh errors are caught here, so the success reply below is still
                            ' sent even when the view cannot be updated.
                            Try
                                strLocalpath = GetPath(splitStrings(2), "N")
                                If strLocalpath.Contains(">") Then
                                    strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))

                                    strLocalpath = System.IO.Path.GetDirectoryName(strLocalpath)

                                    If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(strLocalpath) Then

                                        EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                        objMain.FillTabPage()
                                    Else
                                        EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                    End If
                                End If
                            Catch ex As Exception
                                If show_error = True Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try

                            ' On success the document name goes back as "DVUC|1|<name>"; on
                            ' failure only "DVUC|0" is sent.
                            clsSendAddinsIPC.setAndSendMessage("DVUC|1|" & splitStrings(1), splitStrings(3))
                        Else
                            clsSendAddinsIPC.setAndSendMessage("DVUC|0", splitStrings(3))
                        End If
                        cic = Nothing
                        dtUndo.Dispose()

                    ElseIf s.StartsWith("ADCO?") = True Then 'Checkout from Addins
                        ' blnCheckout True means "pick a document in the vault dialog"; False
                        ' means "check out the document named in the request". Fields: 2 is the
                        ' Office version, 3 is "0", empty, an id or an "FL" value, 4 is the local
                        ' file path, and 5 is both the application tag and the reply target.
                        Dim blnCheckout As Boolean
                        Dim splitStrings() As String = s.Split("?")
                        ' Field 3 equal to "0", or a local path that is not in HashOpenDocuments
                        ' with field 3 not starting with "FL", goes straight to the picker. Every
                        ' other case asks the user to choose.
                        If splitStrings(3) = "0" Then
                            blnCheckout = True
                        ElseIf HashOpenDocuments.ContainsKey(splitStrings(4)) = False AndAlso splitStrings(3).StartsWith("FL") = False Then
                            blnCheckout = True
                        Else
                            Dim frmCheckout As New frmCheckoutAddins
                            frmCheckout.TopMost = True
                            ' Cancelling replies "DVCO|0" and leaves WndProc at once, so the base
                            ' window procedure is not called for this message.
                            If frmCheckout.ShowDialog() = DialogResult.Cancel Then
                                frmCheckout.Dispose()
                                clsSendAddinsIPC.setAndSendMessage("DVCO|0", splitStrings(5))
                                Exit Sub
                            End If
                            ' Option 0 checks out the open document itself; any other option goes
                            ' to the picker.
                            If frmCheckout.rdoOption.SelectedIndex = 0 Then
                                blnCheckout = False
                            Else
                                blnCheckout = True
                            End If
                            frmCheckout.Dispose()
                        End If
                        If blnCheckout = True Then
                            Dim strExtension As String
                            ' A version above 11 also allows the newer formats: Val("12") gives
                            ' "*.xlsx, *.xls", while Val("11") or a non-numeric version (Val gives
                            ' 0) gives "*.xls". An unknown application tag leaves strExtension as
                            ' Nothing for the picker.
                            If splitStrings(5) = "ZENVAVAN_TO_EXCEL" Then
                                If Val(splitStrings(2)) > 11 Then
                                    strExtension = "*.xlsx, *.xls"
                                Else
                                    strExtension = "*.xls"
                                End If
                            ElseIf splitStrings(5) = "ZENVAVAN_TO_WORD" Then
                                If Val(splitStrings(2)) > 11 Then
                                    strExtension = "*.docx, *.doc"
                                Else
                                    strExtension = "*.doc"
                                End If
                            ElseIf splitStrings(5) = "ZENVAVAN_TO_POWERPOINT" Then
                                If Val(splitStrings(2)) > 11 Then
                                    strExtension = "*.pptx, *.ppt"
                                Else
                                    strExtension = "*.ppt"
                                End If
                            End If
                            ' Only the first selected entry, arrIDPath(0), is used, together with
                            ' strFileName for the row's Name.
                            openDLGSMB = New OpenVault.frmOpenvault(CStr(strUserId), "ADDINSVIEW", "", False, strExtension, "DV", False, False)
                            openDLGSMB.TopMost = True
                            If openDLGSMB.ShowDialog() = DialogResult.OK Then
                                Dim id As String = openDLGSMB.arrIDPath(0).ToString
                                Dim dtCheckout As New DataTable
                                dtCheckout.Columns.Add("ID")
                                dtCheckout.Columns.Add("Name")
                                Dim dr As DataRow = dtCheckout.NewRow
                                dr("ID") = id
                                dr("Name") = openDLGSMB.strFileName
                                If strCheckoutFilePath = "" Then
                                End If
                                Dim cic As New clsCheckInCheckout(False, "", "")

                                cic.SetCheckoutParameter(False, False, False)
                                ' Three outcomes: the document is checked out by another user
                                ' (message A137, reply "DVCO|0"); it is already checked out by
                                ' this user (no new checkout, refresh, reply marked
                                ' ALLREADYCHECKOUT); or it is not checked out (Checkout is
                                ' called).
                                If IsCheckOut(id) = True AndAlso IsCheckoutByMe(id) = False Then
                                    XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    clsSendAddinsIPC.setAndSendMessage("DVCO|0", splitStrings(5))
                                Else
                                    If IsCheckoutByMe(id) = True Then
                                        ' Drops everything up to the first backslash of the vault
                                        ' name path. For example "Docsvault\Reports\q1.xlsx"
                                        ' becomes strCheckoutFilePath & "Reports\q1.xlsx". With no
                                        ' backslash, IndexOf gives -1, so the whole name is kept.
                                        Dim strFilePath As String = strCheckoutFilePath & openDLGSMB.arrNamePath(0).ToString.Substring(openDLGSMB.arrNamePath(0).ToString.IndexOf("\") + 1)

                                        Try
                                            strLocalpath = GetPath(id, "N")
                                            If strLocalpath.Contains(">") Then
                                                strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))

                                                strLocalpath = System.IO.Path.GetDirectoryName(strLocalpath)

                                                If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(strLocalpath) Then

                                                    EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                                    objMain.FillTabPage()
                                                Else
                                                    EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                                End If
                                            End If
                                        Catch ex As Exception
                                            If show_error = True Then
                                                MsgBox(ex.ToString)
                                            End If
                                        End Try

                                        ' Slots 4 and 5 stay empty in this reply, whereas the
                                        ' open-document branch below fills them with request
                                        ' fields 3 and 4.
                                        clsSendAddinsIPC.setAndSendMessage("DVCO|1|" & strFilePath & "|" & id & "|||ALLREADYCHECKOUT", splitStrings(5))
                                    Else
                                        If cic.Checkout(dr) Then
                                            Dim strFilePath As String = strCheckoutFilePath & openDLGSMB.arrNamePath(0).ToString.Substring(openDLGSMB.arrNamePath(0).ToString.IndexOf("\") + 1)
                                            ' When blnGlbCheckRights is False after a successful
                                            ' Checkout, the user sees A49 and the add-in gets
                                            ' "DVCO|0". The checkout itself is not reversed here.
                                            If blnGlbCheckRights = True Then

                                                Try
                                                    strLocalpath = GetPath(id, "N")
                                                    If strLocalpath.Contains(">") Then
                                                        strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))

                                                        strLocalpath = System.IO.Path.GetDirectoryName(strLocalpath)

                                                        If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(strLocalpath) Then

                                                            EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                                            objMain.FillTabPage()
                                                        Else
                                                            EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                    If show_error = True Then
                                                        MsgBox(ex.ToString)
                                                    End If
                                                End Try

                                                clsSendAddinsIPC.setAndSendMessage("DVCO|1|" & strFilePath & "|" & id & "|" & splitStrings(3) & "|" & splitStrings(4) & "|", splitStrings(5))
                                            Else
                                                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                clsSendAddinsIPC.setAndSendMessage("DVCO|0", splitStrings(5))
                                            End If
                                        Else
                                            clsSendAddinsIPC.setAndSendMessage("DVCO|0", splitStrings(5))
                                        End If
                                    End If
                                End If
                                dr = Nothing
                                dtCheckout.Dispose()
                                cic = Nothing
                            End If
                        Else
                            ' Checks out the document the add-in already has open. With field 3
                            ' empty, the id comes from HashOpenDocuments keyed by the local path
                            ' and is written back into splitStrings(3), so the reply echoes the
                            ' real id.
                            Dim id As String
                            Dim dtCheckout As New DataTable
                            dtCheckout.Columns.Add("ID")
                            dtCheckout.Columns.Add("Name")
                            Dim dr As DataRow = dtCheckout.NewRow
                            If splitStrings(3) = "" Then
                                dr("ID") = HashOpenDocuments.Item(splitStrings(4))
                                id = HashOpenDocuments.Item(splitStrings(4))
                                splitStrings(3) = id
                            Else
                                dr("ID") = splitStrings(3)
                                id = splitStrings(3)

                            End If

                            dr("Name") = System.IO.Path.GetFileName(splitStrings(4))

                            ' Removes the temp "Docsvault\" prefix to map the local copy into the
                            ' checkout folder. For example "<temp>Docsvault\Reports\q1.xlsx"
                            ' becomes strCheckoutFilePath & "Reports\q1.xlsx". GetTempPath ends
                            ' with a separator, which the prefix relies on.
                            Dim strFilePath As String = strCheckoutFilePath & splitStrings(4).Replace(System.IO.Path.GetTempPath & "Docsvault\", "")
                            Dim cic As New clsCheckInCheckout(False, "", "")

                            cic.SetCheckoutParameter(False, False, False)
                            ' Same three outcomes as the picker branch. Unlike that branch, a
                            ' successful checkout here is reported without consulting
                            ' blnGlbCheckRights.
                            If IsCheckOut(id) = True AndAlso IsCheckoutByMe(id) = False Then
                                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                clsSendAddinsIPC.setAndSendMessage("DVCO|0", splitStrings(5))
                            Else
                                If IsCheckoutByMe(id) = True Then

                                    Try
                                        strLocalpath = GetPath(id, "N")
                                        If strLocalpath.Contains(">") Then
                                            strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))

                                            strLocalpath = System.IO.Path.GetDirectoryName(strLocalpath)

                                            If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(strLocalpath) Then

                                                EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                                objMain.FillTabPage()
                                            Else
                                                EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                            End If
                                        End If
                                    Catch ex As Exception
                                        If show_error = True Then
                                            MsgBox(ex.ToString)
                                        End If
                                    End Try

                                    clsSendAddinsIPC.setAndSendMessage("DVCO|1|" & strFilePath & "|" & id & "|" & splitStrings(3) & "|" & splitStrings(4) & "|ALLREADYCHECKOUT", splitStrings(5))
                                Else
                                    If cic.Checkout(dr) Then

                                        Try
                                            strLocalpath = GetPath(id, "N")
                                            If strLocalpath.Contains(">") Then
                                                strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))

                                                strLocalpath = System.IO.Path.GetDirectoryName(strLocalpath)

                                                If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(strLocalpath) Then

                                                    EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                                    objMain.FillTabPage()
                                                Else
                                                    EditHashTable(System.IO.Path.GetFileName(strLocalpath), True)
                                                End If
                                            End If
                                        Catch ex As Exception
                                            If show_error = True Then
                                                MsgBox(ex.ToString)
                                            End If
                                        End Try
                                        clsSendAddinsIPC.setAndSendMessage("DVCO|1|" & strFilePath & "|" & id & "|" & splitStrings(3) & "|" & splitStrings(4) & "|", splitStrings(5))

                                    Else
                                        clsSendAddinsIPC.setAndSendMessage("DVCO|0", splitStrings(5))
                                    End If
                                End If
                            End If
                        End If
                    ElseIf s.StartsWith("ADVF?") = True Then 'View File Addins
                        ' Fields: 2 is the Office version and 3 is both the application tag and
                        ' the reply target. The extension filter follows the same version rule as
                        ' the checkout request.
                        Dim strExtension As String
                        Dim splitStrings() As String = s.Split("?")
                        Select Case splitStrings(3)
                            Case "ZENVAVAN_TO_EXCEL"
                                If Val(splitStrings(2)) > 11 Then
                                    strExtension = "*.xlsx, *.xls"
                                Else
                                    strExtension = "*.xls"
                                End If

                            Case "ZENVAVAN_TO_WORD"
                                If Val(splitStrings(2)) > 11 Then
                                    strExtension = "*.docx, *.doc"
                                Else
                                    strExtension = "*.doc"
                                End If

                            Case "ZENVAVAN_TO_POWERPOINT"

                                If Val(splitStrings(2)) > 11 Then
                                    strExtension = "*.pptx, *.ppt"
                                Else
                                    strExtension = "*.ppt"
                                End If

                        End Select

                        openDLGSMB = New OpenVault.frmOpenvault(CStr(strUserId), "ADDINSVIEW", "", False, strExtension, "DV", False, False)
                        openDLGSMB.TopMost = True
                        If openDLGSMB.ShowDialog() = DialogResult.OK Then
                            Dim id As String = openDLGSMB.arrIDPath(0).ToString
                            ' The temp Docsvault folder must exist before the file is opened into
                            ' it. The extra backslash after GetTempPath gives a doubled separator,
                            ' which Windows path handling accepts.
                            If IO.Directory.Exists(IO.Path.GetTempPath & "\Docsvault") = False Then
                                IO.Directory.CreateDirectory(IO.Path.GetTempPath & "\Docsvault")
                            End If
                            ' The reply path is the temp folder plus the vault name path as shown
                            ' in the picker, e.g. "<temp>Docsvault\Reports\q1.xlsx" when the name
                            ' path starts with "Docsvault\".
                            Dim strFilePath As String = IO.Path.GetTempPath & openDLGSMB.arrNamePath(0).ToString
                            ' A document checked out by the current user is not opened for
                            ' viewing: message Addin1 is shown and "DVVF|0" is sent.
                            If IsCheckOut(id) = True AndAlso IsCheckoutByMe(id) = True Then
                                XtraMessageBox.Show(Message("Addin1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                clsSendAddinsIPC.setAndSendMessage("DVVF|0", splitStrings(3))
                            Else
                                If clsFile.FileOpen(False, id, Nothing, False) Then
                                    ' When id ends in "INUSE" after the open, the first 10
                                    ' characters are kept as the id and "INUSE" is passed as a
                                    ' flag, e.g. "0000001234INUSE" becomes "0000001234". This
                                    ' relies on ids being 10 characters long.
                                    If id.EndsWith("INUSE") Then
                                        id = id.Substring(0, 10)
                                        clsSendAddinsIPC.setAndSendMessage("DVVF|1|" & strFilePath & "|" & id & "|INUSE", splitStrings(3))
                                    Else
                                        clsSendAddinsIPC.setAndSendMessage("DVVF|1|" & strFilePath & "|" & id & "|", splitStrings(3))
                                    End If
                                Else
                                    clsSendAddinsIPC.setAndSendMessage("DVVF|0", splitStrings(3))
                                End If

                            End If
                        End If

                    ElseIf s.StartsWith("ADAF?") = True Then 'Attach File Addins
                        ' Starts at "0", and each downloaded file appends "<" plus its name. For
                        ' example two files give "0<a.msg<b.msg". Field 1 is the reply target.
                        Dim idList As String = "0"

                        Dim splitStrings() As String = s.Split("?")
                        openDLGSMB = New OpenVault.frmOpenvault(CStr(strUserId), "TASK", "", False, "*.msg", "DV", False, False)
                        openDLGSMB.TopMost = True
                        If openDLGSMB.ShowDialog() = DialogResult.OK Then

                            ' Local folder that receives the downloads and is reported back in the
                            ' reply. It hides the class field of the same name.
                            Dim sendPath As String = System.IO.Path.GetTempPath & "Docsvault\Addins\Email\"

                            Dim blnRights As Boolean
                            ' A selection missing from the vault shows A44 and stops the loop, so
                            ' later items are skipped while those already fetched are still
                            ' reported. A missing EXPORT right only sets blnRights, so A135
                            ' appears once after the loop.
                            For i = 0 To openDLGSMB.arrIDPath.Count - 1

                                If IsFileFolderExist(System.IO.Path.GetFileName(openDLGSMB.arrIDPath(i).ToString.Trim)) = False Then
                                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit For
                                Else
                                    If FileFolderRight(CInt(openDLGSMB.SecurityID), CInt(openDLGSMB.OwnerID), RIGHT.EXPORT, Nothing, Nothing) = True Then
                                        ' Removes the first character of the id path and every
                                        ' "Docsvault" from the name path before these values build
                                        ' the socket request and the file names.
                                        openDLGSMB.arrIDPath(i) = openDLGSMB.arrIDPath(i).ToString.Remove(0, 1)
                                        openDLGSMB.arrNamePath(i) = openDLGSMB.arrNamePath(i).ToString.Replace("Docsvault", "")
                                        ' Asks the server for the file ("DOW5" + id + extension +
                                        ' ">") and sets the source and destination for
                                        ' DownloadFile. A failed download skips the item, so its
                                        ' name is not added to idList.
                                        mySocket.SendMessage(mySocket.clientsocket, "DOW5" & openDLGSMB.arrIDPath(i).ToString & System.IO.Path.GetExtension(CStr(openDLGSMB.arrNamePath(i))) & ">")
                                        mySocket.strSourcePhysicalPath = openDLGSMB.arrIDPath(i).ToString & System.IO.Path.GetExtension(CStr(openDLGSMB.arrNamePath(i)))
                                        mySocket.strFileNamePath = sendPath & System.IO.Path.GetFileName(CStr(openDLGSMB.arrNamePath(i)))
                                        If mySocket.DownloadFile(True, True) = False Then
                                            Continue For
                                        End If
                                        mySocket.RecevieMessage()
                                        idList = idList & "<" & System.IO.Path.GetFileName(CStr(openDLGSMB.arrNamePath(i)))
                                    Else
                                        blnRights = True
                                    End If
                                End If
                            Next
                            If blnRights = True Then
                                XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                            ' After OK the reply is always "DVAF|1|...", even if no file was
                            ' downloaded. Cancelling the picker sends no reply at all.
                            clsSendAddinsIPC.setAndSendMessage("DVAF|1|" & sendPath & "|" & idList, splitStrings(1))
                        End If
                    ElseIf s.StartsWith("ADSO?") = True Then  'Addins Sync Outlook 
                        ' Field 5 is the reply target. blnImportDelete stays True only while the
                        ' Outlook import dialog is open.
                        Dim splitStrings() As String = s.Split("?")
                        frmImport = New frmAddFileFolder(frmAddFileFolder.ImportFrom.Outlook, s)
                        frmImport.ShowInTaskbar = False
                        frmImport.chkImportDelete.Visible = False
                        frmImport.btnAdd.Enabled = False
                        frmImport.TopMost = True
                        blnImportDelete = True
                        If frmImport.ShowDialog() = DialogResult.OK Then
                            Dim path As String() = frmImport.filePath
                            frmImport.Dispose()
                            clsSendAddinsIPC.setAndSendMessage("DVSO|1", splitStrings(5))
                        Else
                            frmImport.Dispose()
                            clsSendAddinsIPC.setAndSendMessage("DVSO|0", splitStrings(5))
                        End If
                        blnImportDelete = False
                    End If

            End Select
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

        ' Passes every message, handled or not, to the default processing; only the two Exit Sub
        ' paths above skip this call.
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Forwards the picker's request for a new cabinet or folder to NewCabinetFolder with True as
    ''' its third argument. Errors are logged and shown only when show_error is set.
    ''' </summary>
    Private Sub openDLGSMB_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles openDLGSMB.NewCabinetFolder
        Try
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    


#Region "IDisposable Support"

    ''' <summary>
    ''' Destroys the native window only if a handle was created; after that the window no longer
    ''' receives add-in requests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Handle.Equals(IntPtr.Zero) Then Me.DestroyHandle()
    End Sub


#End Region
    ''' <summary>
    ''' Builds a window with only its caption set. It is never made visible and exists only to
    ''' receive WM_COPYDATA. If creation fails, the error is logged and the object has no handle, so
    ''' no requests reach WndProc.
    ''' </summary>
    Sub New()
        Try
            ReleaseHandle()

            Dim cp As New CreateParams
            cp.Caption = DOCSVAULT_IDENTITY_PRO

            CreateHandle(cp)

        Catch ex As Exception

            WriteLog(ex.ToString)
        End Try

    End Sub

End Class
End Namespace
