Imports System.Runtime.InteropServices
Imports Openvault
Namespace DranoLia
''' <summary>
''' Creates a hidden window that other processes locate by its caption and send WM_COPYDATA text to.
''' WndProc picks an action from the text's prefix and splits the rest on "?" to get its fields.
''' Most actions answer through clsSendAddinsIPC, with a target name taken from one of those fields.
''' The window's handle is created in the constructor.
''' </summary>
Public Class clsIPC : Inherits NativeWindow : Implements IDisposable

    ''' <summary>
    ''' Same layout as the native COPYDATASTRUCT: a user value, a byte count, and a pointer to the
    ''' data.
    ''' </summary>
    Private Structure CopyData
        Public dwData As IntPtr
        Public cbData As Int32
        Public lpData As IntPtr
    End Structure

#Region "Constants and Variables"
    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As System.IntPtr, ByVal Msg As Integer, ByVal wParam As System.IntPtr, ByRef lParam As CopyData) As Boolean
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    ''' <summary>
    ''' Returns the same message ID for the same string in every process, so both sides agree on the
    ''' ID without sharing a constant.
    ''' </summary>
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, ByVal wParam As Int32, ByVal lParam As IntPtr) As IntPtr

    Private extenTion As String = "tmp"
    Private sendPath As String = ""
    Private idpath As String
    ''' <summary>
    ''' Reused by several branches; each branch assigns a new dialog before reading arrIDPath from
    ''' it.
    ''' </summary>
    Private WithEvents openDLGSMB As frmOpenvault
    ''' <summary>
    ''' setAndSendMessage(text, target) sends replies; in every branch the target is a field read
    ''' from the incoming message.
    ''' </summary>
    Public clsSendAddinsIPC As New DVProIPC.clsDVIPC  'Class to communicate with Addins 
    ''' <summary>
    ''' Caption given to this window in the constructor, which is how senders find it.
    ''' </summary>
    Const MELRANEX_IDENTITY_SMB As String = "MELRANEX_IDENTITY_PROF"
    Const MELRANEX_IDENTITY_ADDIN As String = "MELRANEX_IDENTITY_ADDINPROF"
    Const MESSAGE_FOR_DV_WORD As String = "MESSAGE_TWO_WORD"
    Const MESSAGE_FOR_DV_EXCEL As String = "MESSAGE_TWO_EXCEL"
    Const MESSAGE_FOR_DV_POWERPOINT As String = "MESSAGE_TWO_POWERPOINT"
    Const MESSAGE_FOR_DV_OUTLOOK As String = "MESSAGE_TWO_OUTLOOK"
    ''' <summary>
    ''' The native WM_COPYDATA message number.
    ''' </summary>
    Const WM_COPYDATA As Integer = &H4A
#End Region
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                Case WM_COPYDATA
                    Dim FromClient As String = ""
                    ' GetLParam marshals the structure that lParam points to into a managed
                    ' CopyData.
                    Dim cds As CopyData = m.GetLParam(GetType(CopyData))
                    ' cbData counts bytes, so integer division by the character size gives the
                    ' number of characters. With 2-byte characters, 20 bytes gives 10 characters.
                    FromClient = Marshal.PtrToStringAuto(cds.lpData, cds.cbData \
                    Marshal.SystemDefaultCharSize)
                    ' Mode 3 requires ServerLogin to succeed; otherwise the message is dropped and
                    ' the base WndProc is skipped. Mode 2 calls connectionLost instead.
                    If strConnectMode = 3 Then
                        If Not ServerLogin(False, False) Then
                            Exit Sub
                        End If
                    ElseIf strConnectMode = 2 Then
                        connectionLost(False, False)
                    End If
                    ' Fields after the "$!Lent" prefix: [0] a folder whose files are all imported,
                    ' [1] the destination given to frmAddFileFolder, and [2] and [3] the values
                    ' that select the Ruleprofile rows passed to addin_Import. Single quotes are
                    ' doubled before they go into the SQL text.
                    If FromClient.StartsWith("$!Lent") Then
                        FromClient = FromClient.Substring(6)
                        Dim sValue As String = FromClient
                        Dim aValue As String() = sValue.Split("?")
                        Dim strLent As String
                        strLent = aValue(2)
                        Dim dTable = New DataTable("Rule_Profile")
                        Dim ds As New DataSet("Rule_Profile_DS")
                        ds = objDB.cmdDataset("select Ruleprofile.profileid,Ruleprofile.Propertyid,Ruleprofile.propertyValue from Ruleprofile where ruleid='" & Replace(aValue(2), "'", "''") & "' and M_A='" & Replace(aValue(3), "'", "''") & "'")
                        Dim iobject2 = New ArrayList()
                        Dim dFiles As String() = System.IO.Directory.GetFiles(aValue(0))
                        Dim i As Integer
                        For i = 0 To dFiles.Length - 1
                            iobject2.Add(dFiles(i))
                        Next

                        frmImport = New frmAddFileFolder(aValue(1), False)
                        frmImport.chkImportDelete.Visible = False
                        frmImport.AddFileFolder(iobject2)
                        frmImport.addin_Import(ds)
                        blnAddinsCheckOut = False
                        frmImport.Dispose()
                        Exit Sub
                    End If
                    ' The text after "@#$%" is stored in olUserName, then the rule form is shown
                    ' modally.
                    If FromClient.StartsWith("@#$%") Then
                        FromClient = FromClient.Substring(4)
                        olUserName = FromClient.ToString
                        Dim frmrule As New frmRuleFirst
                        frmrule.TopMost = True
                        frmrule.ShowDialog()
                        Exit Sub
                    End If

                    ' Fields: [1] the file path, [3] a value echoed back, [4] the reply target.
                    ' Cancelling the location dialog replies "DVSV||||0". On OK the single file is
                    ' imported, and the row it creates is looked up to build the success reply.
                    If FromClient.StartsWith("ADSV?") = True Then   'Addins Import from MS-Office handlling
                        Dim splitStrings() As String = FromClient.Split("?")
                        openDLGSMB = New frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False)
                        openDLGSMB.TopMost = True
                        If openDLGSMB.ShowDialog() <> DialogResult.OK Then
                            clsSendAddinsIPC.setAndSendMessage("DVSV||||0", splitStrings(4))
                            Exit Sub
                        End If
                        blnAddinsCheckOut = True
                        frmImport = New frmAddFileFolder(openDLGSMB.arrIDPath(0).ToString, False)
                        frmImport.chkImportDelete.Visible = False
                        frmImport.AddFileFolder(New ArrayList From {splitStrings(1).Replace(System.IO.Path.DirectorySeparatorChar, "\"c)})
                        frmImport.TopMost = True
                        frmImport.LinkLabel1.Visible = False
                        If frmImport.ShowDialog() = DialogResult.OK Then
                            ' AddinRow orders by FILEID descending, so the newest row checked out
                            ' by this user with that file name is chosen.
                            Dim dr As DataRow = AddinRow("CHECKOUTBY = @p0 and FILENAME = @p1", strUserId, System.IO.Path.GetFileName(splitStrings(1)))
                            clsSendAddinsIPC.setAndSendMessage("DVSV|" & splitStrings(1) & "|" & getXml("CheckoutPath") & GetPath(dr("ID"), "N").Split(">")(1) & "|" & dr("ID") & "|1|" & splitStrings(3), splitStrings(4))
                        Else
                            clsSendAddinsIPC.setAndSendMessage("DVSV||||0", splitStrings(4))
                        End If
                        blnAddinsCheckOut = False
                        frmImport.Dispose()
                    ElseIf FromClient.StartsWith("ADCI?") = True Then   'Addins Chechin  commitchanges 
                        ' Fields: [1] echoed back, [2] the FILEID, [3] "SV" shows the check-in
                        ' dialog (any other value checks in with no dialog), [4] the reply target.
                        Dim splitStrings() As String = FromClient.Split("?")
                        Dim frmCheckin As New frmCheckin_new
                        frmCheckin.SetChecinParameter(True, Nothing)
                        frmCheckin.myScanRow = AddinRow("FILEID = @p0", splitStrings(2))
                        frmCheckin.TopMost = True
                        Dim blnDone As Boolean
                        If splitStrings(3) = "SV" Then
                            frmCheckin.ShowDialog()
                            blnDone = frmCheckin.DialogResult = DialogResult.OK
                        Else
                            blnDone = frmCheckin.Checkin()
                        End If
                        If blnDone Then
                            clsSendAddinsIPC.setAndSendMessage("DVCI|1|" & splitStrings(1) & "|" & splitStrings(3), splitStrings(4))
                        Else
                            clsSendAddinsIPC.setAndSendMessage("DVCI|0|" & splitStrings(1) & "|" & splitStrings(3), splitStrings(4))
                        End If
                        frmCheckin.Dispose()
                    ElseIf FromClient.StartsWith("ADUC?") = True Then 'Addins Undocheckout
                        ' Fields: [1] echoed back on success, [2] the FILEID, [3] the reply
                        ' target.
                        Dim splitStrings() As String = FromClient.Split("?")
                        If New clsCheckInCheckout().UndoCheckout(AddinRow("FILEID = @p0", splitStrings(2))) Then
                            clsSendAddinsIPC.setAndSendMessage("DVUC|1|" & splitStrings(1), splitStrings(3))
                        Else
                            clsSendAddinsIPC.setAndSendMessage("DVUC|0", splitStrings(3))
                        End If
                    ElseIf FromClient.StartsWith("ADCO?") = True OrElse FromClient.StartsWith("ADVF?") = True Then 'Checkout / View File from Addins
                        ' The reply target is always the last field, whatever the field count.
                        ' ADCO carries its file id in [3]; ADVF always starts from "0", so the
                        ' user picks the file.
                        Dim splitStrings() As String = FromClient.Split("?")
                        Dim strReply As String = splitStrings(splitStrings.Length - 1)
                        Dim id As String = If(FromClient.StartsWith("ADCO?"), splitStrings(3), "0")
                        If id = "0" Then
                            Dim strExtension As String
                            ' The file filter depends on the target and on the version number in
                            ' [2]. For example, "12" gives "*.xlsx, *.xls" and "11" gives "*.xls".
                            ' A target matching no case leaves strExtension as Nothing.
                            Select Case strReply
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
                            openDLGSMB = New frmOpenvault(CStr(strUserId), "ADDINSVIEW", "", False, strExtension, "DV", False, False)
                            openDLGSMB.TopMost = True
                            If openDLGSMB.ShowDialog() <> DialogResult.OK Then Exit Sub
                            ' The id is the text after the last backslash of the chosen path.
                            id = openDLGSMB.arrIDPath(0).ToString.Substring(openDLGSMB.arrIDPath(0).ToString.LastIndexOf("\") + 1)
                        End If
                        Dim dr As DataRow = AddinRow("FILEID = @p0", id)
                        ' Element 0 is the name the file is stored under in strDocsPath, and
                        ' element 1 is a path ending in the file name; the extension is taken from
                        ' element 1.
                        Dim strPath() As String = GetPath(id, "N").Split(">")
                        If FromClient.StartsWith("ADVF?") = True Then
                            ' The view branch downloads to the temporary Melranex folder and
                            ' replies only when the download succeeds.
                            mySocket.strFileNamePath = System.IO.Path.GetTempPath & "Melranex\" & System.IO.Path.GetFileName(strPath(1).Replace("\", "/"))
                            If mySocket.DownloadFile(strDocsPath & "\" & strPath(0) & System.IO.Path.GetExtension(strPath(1)), False, True, True) Then clsSendAddinsIPC.setAndSendMessage("DVVF|1|" & System.IO.Path.GetFullPath(mySocket.strFileNamePath) & "|" & id & "|", strReply)
                        ElseIf IsCheckOut(id) = True AndAlso IsCheckoutByMe(id) = False Then
                            ' The file is checked out by another user, so a notice is shown and a
                            ' failure reply is sent.
                            XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            clsSendAddinsIPC.setAndSendMessage("DVCO|0", strReply)
                        ElseIf IsCheckOut(id) = True Then
                            ' The file is already checked out by this user, so no new checkout is
                            ' made; the reply gives the existing checkout path and the
                            ' ALLREADYCHECKOUT marker.
                            clsSendAddinsIPC.setAndSendMessage("DVCO|1|" & System.IO.Path.GetFullPath(getXml("CheckoutPath") & strPath(1)) & "|" & id & "|" & splitStrings(3) & "|" & splitStrings(4) & "|ALLREADYCHECKOUT", strReply)
                        Else
                            Dim cic As New clsCheckInCheckout()
                            cic.SetCheckoutParameter(False, False, False)
                            If cic.Checkout(dr) Then
                                clsSendAddinsIPC.setAndSendMessage("DVCO|1|" & System.IO.Path.GetFullPath(strCheckoutFilePath & strPath(1)) & "|" & id & "|" & splitStrings(3) & "|" & splitStrings(4) & "|", strReply)
                            Else
                                clsSendAddinsIPC.setAndSendMessage("DVCO|0", strReply)
                            End If
                        End If
                    ElseIf FromClient.StartsWith("ADAF?") = True Then 'Attach File Addins
                        ' idList starts as "0", and each downloaded file name is appended after a
                        ' "<", giving for example "0<a.msg<b.doc". Files that fail to download are
                        ' skipped, and a cancelled dialog sends no reply.
                        Dim idList As String = "0"
                        Dim splitStrings() As String = FromClient.Split("?")
                        openDLGSMB = New frmOpenvault(CStr(strUserId), "TASK", "", False, "*.msg", "DV", False, False)
                        openDLGSMB.TopMost = True
                        If openDLGSMB.ShowDialog() = DialogResult.OK Then
                            ' This local variable hides the field of the same name for the rest of
                            ' the block.
                            Dim sendPath As String = System.IO.Path.GetTempPath & "Melranex\Addins\Email\"
                            For i As Integer = 0 To openDLGSMB.arrIDPath.Count - 1
                                Dim strPath() As String = GetPath(openDLGSMB.arrIDPath(i).ToString.Substring(openDLGSMB.arrIDPath(i).ToString.LastIndexOf("\") + 1), "N").Split(">")
                                mySocket.strFileNamePath = sendPath & System.IO.Path.GetFileName(strPath(1).Replace("\", "/"))
                                If mySocket.DownloadFile(strDocsPath & "\" & strPath(0) & System.IO.Path.GetExtension(strPath(1)), False, True, True) = False Then
                                    Continue For
                                End If
                                idList = idList & "<" & System.IO.Path.GetFileName(mySocket.strFileNamePath)
                            Next
                            clsSendAddinsIPC.setAndSendMessage("DVAF|1|" & sendPath & "|" & idList, splitStrings(1))
                        End If
                    ElseIf FromClient.StartsWith("ADSO?") = True Then  'Addins Sync Outlook 
                        ' Fields: [1] a folder prefix, [2] file names separated by "<", [5] the
                        ' reply target. Each name is joined to the prefix to form a full path.
                        Dim splitStrings() As String = FromClient.Split("?")
                        openDLGSMB = New frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False)
                        openDLGSMB.TopMost = True
                        If openDLGSMB.ShowDialog() <> DialogResult.OK Then
                            clsSendAddinsIPC.setAndSendMessage("DVSO|0", splitStrings(5))
                            Exit Sub
                        End If
                        Dim iobject As New ArrayList
                        For Each strName As String In splitStrings(2).Split(New Char() {"<"c}, StringSplitOptions.RemoveEmptyEntries)
                            iobject.Add((splitStrings(1) & strName).Replace(System.IO.Path.DirectorySeparatorChar, "\"c))
                        Next
                        frmImport = New frmAddFileFolder(openDLGSMB.arrIDPath(0).ToString, False)
                        frmImport.chkImportDelete.Visible = False
                        frmImport.AddFileFolder(iobject)
                        ' The same paths are also added to arrImpFilesFolders in addition to being
                        ' passed to AddFileFolder.
                        frmImport.arrImpFilesFolders.AddRange(iobject)
                        frmImport.TopMost = True
                        frmImport.LinkLabel1.Visible = False
                        ' blnImportDelete stays True only while the import dialog is open.
                        blnImportDelete = True
                        If frmImport.ShowDialog() = DialogResult.OK Then
                            clsSendAddinsIPC.setAndSendMessage("DVSO|1", splitStrings(5))
                        Else
                            clsSendAddinsIPC.setAndSendMessage("DVSO|0", splitStrings(5))
                        End If
                        frmImport.Dispose()
                        blnImportDelete = False
                    ElseIf FromClient.StartsWith("?_?") Then
                        ' Substring(4) drops the three-character "?_?" prefix and one more
                        ' character. What remains is the import destination.
                        FromClient = FromClient.Substring(4)
                        Dim iobject As New ArrayList
                        iobject.AddRange(Array.ConvertAll(System.IO.Directory.GetFiles(System.IO.Path.GetTempPath & "Melranex\outlook\"), Function(f) f.Replace(System.IO.Path.DirectorySeparatorChar, "\"c)))

                        Dim dFiles As String() = System.IO.Directory.GetFiles(System.IO.Path.GetTempPath & "Melranex\outlook\")
                        blnAddinsCheckOut = False
                        frmImport = New frmAddFileFolder(FromClient, False)
                        frmImport.chkImportDelete.Visible = False
                        frmImport.AddFileFolder(iobject)

                        frmImport.TopMost = True
                        frmImport.LinkLabel1.Visible = False
                        frmImport.ShowDialog()
                        frmImport.TopMost = False
                        blnAddinsCheckOut = False
                        ' The folder is created again after the import; CreateDirectory does
                        ' nothing when it already exists.
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath & "Melranex\outlook\")
                        frmImport.Dispose()
                    Else
                        ' Default case. [0] is a file path, which is copied into the temporary
                        ' Melranex folder (overwriting any earlier copy) and imported from there;
                        ' [1] is the destination.
                        Dim sValue As String = FromClient
                        Dim aValue As String() = sValue.Split("?")
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath & "Melranex")
                        System.IO.File.Copy("" & aValue(0) & "", System.IO.Path.GetTempPath & "Melranex\" & System.IO.Path.GetFileName(aValue(0)), True)
                        Dim anobject As New ArrayList
                        anobject.Add(System.IO.Path.GetTempPath & "Melranex\" & System.IO.Path.GetFileName(aValue(0)))
                        blnAddinsCheckOut = True
                        frmImport = New frmAddFileFolder(aValue(1), False)
                        frmImport.chkImportDelete.Visible = False
                        frmImport.AddFileFolder(anobject)

                        frmImport.TopMost = True
                        frmImport.LinkLabel1.Visible = False
                        frmImport.ShowDialog()
                        frmImport.TopMost = False

                        frmImport.LinkLabel1.Visible = False
                        blnAddinsCheckOut = False
                        frmImport.Dispose()
                    End If

            End Select
        Catch ex As Exception
            ' Any exception from a handler is shown only when Show_Error is set; otherwise it is
            ' ignored.
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        ' Every message reaches the default handling here, except those that left earlier through
        ' Exit Sub.
        MyBase.WndProc(m)
    End Sub
    ' The vault row of an add-in's file (ID, Name, Size, OCR, LinkTo, Path), as the check-in,
    ' check-out and undo of clsCheckInCheckout read it from the grid.
    Private Function AddinRow(ByVal strWhere As String, ByVal ParamArray values() As String) As DataRow
        ' The @p placeholders in strWhere are bound by position to values, so "@p1" takes
        ' values(1). "first 1" together with the descending order returns only the highest FILEID.
        ' The Path column is FILEID again, under another name.
        Dim fbCmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select first 1 FILEID as ID, FILENAME as Name, FILESIZE as ""Size"", OCR_FLAG as OCR, coalesce(LINKTO, '') as LinkTo, FILEID as Path from CONTAINER where " & strWhere & " order by FILEID desc")
        Dim ds As New DataSet
        For i As Integer = 0 To values.Length - 1
            fbCmd.Parameters.Add("@p" & i, values(i))
        Next
        objDB.cmdDataset(fbCmd, ds, Nothing, "C")
        ' Rows(0) throws when nothing matches, and WndProc's Catch handles that.
        Return ds.Tables("C").Rows(0)
    End Function
    Public ReadOnly Property GET_HANDLE_DV_ADDIN() As IntPtr
        Get
            ' Returns IntPtr.Zero when no window has that caption.
            Return FindWindow(Nothing, MELRANEX_IDENTITY_ADDIN)
        End Get
    End Property

#Region "IPC Send Message Ids for word,excel,powerpoint and outlook"


    ''' <summary>
    ''' A zero value means not yet registered. The first read registers the string and caches the
    ''' ID, and later reads return the cached value. The three properties below follow the same
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGEID_WORD() As IntPtr
        Get
            Dim nm As New IntPtr
            If nm.Equals(_msg_for_dv_word) Then
                _msg_for_dv_word = RegisterWindowMessage(MESSAGE_FOR_DV_WORD)
            End If
            Return _msg_for_dv_word
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGEID_EXCEL() As IntPtr
        Get
            Dim nm As New IntPtr
            If nm.Equals(_msg_for_dv_excel) Then
                _msg_for_dv_excel = RegisterWindowMessage(MESSAGE_FOR_DV_EXCEL)
            End If
            Return _msg_for_dv_excel
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGEID_POWERPOINT() As IntPtr
        Get
            Dim nm As New IntPtr
            If nm.Equals(_msg_for_dv_powerpoint) Then
                _msg_for_dv_powerpoint = RegisterWindowMessage(MESSAGE_FOR_DV_POWERPOINT)
            End If
            Return _msg_for_dv_powerpoint
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGEID_OUTLOOK() As IntPtr
        Get
            Dim nm As New IntPtr
            If nm.Equals(_msg_for_dv_outlook) Then
                _msg_for_dv_outlook = RegisterWindowMessage(MESSAGE_FOR_DV_OUTLOOK)
            End If
            Return _msg_for_dv_outlook
        End Get
    End Property
#End Region
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' The handle is released only if one exists, so a second Dispose does nothing.
        If Not Me.Handle.Equals(IntPtr.Zero) Then
            Me.ReleaseHandle()
        End If
    End Sub

    ''' <summary>
    ''' Cached message IDs; each stays zero until its property is first read.
    ''' </summary>
    Private _msg_for_dv_outlook As IntPtr
    Private _msg_for_dv_powerpoint As IntPtr
    Private _msg_for_dv_excel As IntPtr
    Private _msg_for_dv_word As IntPtr

    ''' <summary>
    ''' CreateHandle makes the native window with this caption and no visible style. Messages reach
    ''' WndProc through the message loop of the thread that runs this constructor.
    ''' </summary>
    Public Sub New()
        Me.ReleaseHandle()
        Dim cp As New CreateParams()
        ' Fill in the CreateParams details.

        'create a dummy Caption parameter 
        cp.Caption = MELRANEX_IDENTITY_SMB

        ' Create the actual window
        Me.CreateHandle(cp)
    End Sub

End Class

End Namespace
