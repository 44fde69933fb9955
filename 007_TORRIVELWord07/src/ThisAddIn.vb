' Connects Word to an external desktop client through window-message IPC and registry values, so
' the user can save, check out, check in, undo a check-out or view documents held by that client.
' Each ribbon action first runs check_DV_Before, which makes sure the client window exists and
' that its "LIn" registry value reads "True". If needed it starts the client or waits for its
' login, then sends one "?"-separated command string to the client window. Two shared tables track
' documents: ArrCheckOutDocument maps a checked-out file's full path to its check-out data, and
' ArrOpenDocument holds a state string per path. Word events fill these tables on open, clear them
' on close, turn a close of a checked-out document into a check-in, and switch the ribbon buttons
' between the checked-out and normal sets.
Imports GalbeRio.ModMain
Imports DVProIPC
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.threading
''' <summary>
''' Marked as the add-in's startup object and demands full trust from its callers.
''' </summary>
<Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 Global.System.Security.Permissions.PermissionSetAttribute(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddIn
    Implements Microsoft.VisualStudio.Tools.Office.IOfficeEntryPoint

    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents VstoSmartTags As Microsoft.Office.Tools.SmartTagCollection
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
    Friend WithEvents Application As Microsoft.Office.Interop.Word.Application

    ''' <summary>
    ''' Used by check_DV_Before to bring up the client's window, whose handle is read from the
    ''' registry.
    ''' </summary>
    Public Declare Function ShowWindow Lib "user32" Alias "ShowWindow" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    ''' <summary>
    ''' Sends command strings to the window registered as "MELRANEX_IDENTITY_PROF".
    ''' </summary>
    Public clsSendDVIPC As clsDVIPC = New clsDVIPC
    Public clsRecieveIpc As clsReceiveIPC = New clsReceiveIPC
    ''' <summary>
    ''' Show command 3 maximizes the window it is passed to.
    ''' </summary>
    Private Const SW_SHOWMAXIMIZED As Short = 3
    ''' <summary>
    ''' Shared flag: while it is True, DocumentBeforeClose does not start a check-in. CheckInFile,
    ''' UndoCheckoutFile and DocumentBeforeClose each set it around their own Close calls.
    ''' </summary>
    Public blnCheckinClose As Boolean

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New("AddIn", "ThisAddIn")
    End Sub

    ''' <summary>
    ''' Runs in a fixed order. The Word Application must be fetched and Globals.ThisAddIn set before
    ''' handlers or module code reach them. InitializeControls creates the task pane and smart tag
    ''' collections, which the Begin/End initialization and shutdown methods use without a Nothing
    ''' check.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Assigning the WithEvents field also hooks up the DocumentOpen, DocumentBeforeClose and
        ' WindowActivate handlers below.
        Me.Application = Me.GetHostItem(Of Microsoft.Office.Interop.Word.Application)(GetType(Microsoft.Office.Interop.Word.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FinishInitialization()
        Me.OnStartup()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub InitializeDataBindings()
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeCachedData()
        ' With no data host there is no cache to restore; otherwise cached members are filled only
        ' once the host reports its cache is ready.
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
    Private Sub BindToData()
    End Sub

    ''' <summary>
    ''' StartCaching, StopCaching and IsCached pass this add-in and a member name straight to
    ''' DataHost, which must not be Nothing when they are called.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub StartCaching(ByVal MemberName As String)
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    ''' <summary>
    ''' BeginInit runs on the add-in, then the panes, then the tags; EndInitialization ends them in
    ''' reverse order, so the innermost closes first.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
        Me.VstoSmartTags.BeginInit()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub EndInitialization()
        Me.VstoSmartTags.EndInit()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeControls()
        ' Both collections are tied to this add-in's host provider and context under their own
        ' member names; every later use of them depends on this having run.
        Me.CustomTaskPanes = New Microsoft.Office.Tools.CustomTaskPaneCollection(CType(Me.ItemProvider, Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider), Me.HostContext, "CustomTaskPanes", Me, "CustomTaskPanes")
        Me.VstoSmartTags = New Microsoft.Office.Tools.SmartTagCollection(CType(Me.ItemProvider, Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider), Me.HostContext, "VstoSmartTags", Me, "VstoSmartTags")
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
    Private Sub InitializeComponents()
    End Sub

    ''' <summary>
    ''' Like the caching helpers above, this passes straight to DataHost and needs it to be set.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        ' Both collections are released before the base class shuts down.
        Me.VstoSmartTags.Dispose()
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub

    ''' <summary>
    ''' appVersion keeps the first two characters of Word's version. For example, "12.0" gives "12",
    ''' which SavetoMelranex compares with 11 to pick .docx or .doc, and which the command strings
    ''' carry. objApplication shares this Application with module code.
    ''' </summary>
    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        appVersion = Mid(Application.Version.ToString, 1, 2)
        objApplication = Application
    End Sub

#Region "Function"
    Private Declare Function DestroyWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    ''' <summary>
    ''' Blocks until the client writes "True" to the "LIn" registry value, or gives up with False
    ''' once it reads "2". Each loop pumps pending window messages and then sleeps five seconds, so
    ''' the wait advances in 5-second steps. An exception, such as from a missing key, is logged and
    ''' the function returns its default False.
    ''' </summary>
    Private Function manual_IsLoggedIn() As Boolean
        Try
            While Not Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True"
                System.Windows.Forms.Application.DoEvents()
                If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "2" Then
                    Return False
                Else
                    Thread.Sleep(5000)
                End If
            End While
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())

        Finally
        End Try

    End Function
    ''' <summary>
    ''' With BlnCon True this only reports whether the client window exists and is logged in, and it
    ''' never prompts; DocumentOpen uses this form. With BlnCon False it brings the client forward
    ''' and waits for login, or offers to start the client, so the user's command can go ahead once
    ''' login completes. Any exception is logged and gives False.
    ''' </summary>
    Private Function check_DV_Before(Optional ByVal BlnCon As Boolean = False) As Boolean
        Try
            check_DV_Before = False

            '==============DV rùi thì CHeckin hay 
            '==============DV chưa mở và chưa Login thì bắt login
            If BlnCon Then
                If clsSendDVIPC.MELRANEX_exists("MELRANEX_IDENTITY_PROF") Then
                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True" Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                If clsSendDVIPC.MELRANEX_exists("MELRANEX_IDENTITY_PROF") Then
                    If Not (Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True") Then
                        ' The client's window is maximized so the user can log in there. "LIn" is
                        ' then reset to "False", so the wait below ends only on a fresh "True" or
                        ' "2".
                        ShowWindow(Registry.LocalMachine.OpenSubKey("SOFTWARE\Melranex\DVPRO", False).GetValue("DVHandle"), SW_SHOWMAXIMIZED)
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", True).SetValue("LIn", "False")
                    End If
                    Return manual_IsLoggedIn()
                Else
                    If MsgBox("The Melranex Professional needs to be started to perform this action. Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, strDVTitleClient) = MsgBoxResult.Yes Then
                        Dim keyDV As RegistryKey
                        keyDV = Registry.LocalMachine.OpenSubKey("SOFTWARE\Melranex\DVPRO", False)
                        ' "AppPath" must end with a path separator because "DVPro.exe" is appended
                        ' directly.
                        Process.Start(keyDV.GetValue("AppPath").ToString & "DVPro.exe", "A")
                        ' The newly started client still has to start up and log in, so this waits
                        ' just as in the running case.
                        Return manual_IsLoggedIn()
                    Else
                        Return False
                    End If

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try

    End Function
    ''' <summary>
    ''' Sends the active document's path to the client with an action code in param ("SN" from
    ''' SaveasNewFile). A document never saved to disk is first saved under the temp folder so that
    ''' the client has a file to read. For example, on version "12" an unsaved "Document1" becomes
    ''' Document1.docx in the add-in's source folder. Returns True once the message is sent; an
    ''' early exit returns False.
    ''' </summary>
    Public Function SavetoMelranex(ByVal param As String) As Boolean
        Dim strDir As Object = ""
        Try
            If check_DV_Before(False) = False Then Exit Function

            If objApplication.Documents.Count = 0 Then
                MsgBox("Melranex did not find any open file to save.", MsgBoxStyle.Information, strDVTitleClient)
                Exit Function
            End If
            ' An empty Path means the document has never been saved to disk.
            If Application.ActiveDocument.Path = "" Then

                If strDir = "" Then
                    ' CreateDirectory does nothing when the folder already exists, so repeated
                    ' saves reuse it.
                    Directory.CreateDirectory(Path.GetTempPath & "Melranex\Addins\Src")
                    strDir = Path.GetTempPath & "Melranex\Addins\Src\" & Application.ActiveDocument.Name
                End If


                ' Versions above 11 save as .docx, others as .doc. The suffix is added only when
                ' the name lacks it, so a name already ending in it is kept as is.
                If appVersion > 11 Then
                    If Not strDir.EndsWith(".docx") Then
                        strDir = strDir & ".docx"
                    End If
                    Application.ActiveDocument.saveAS(strDir)
                Else
                    If Not strDir.EndsWith(".doc") Then
                        strDir = strDir & ".doc"
                    End If
                    Application.ActiveDocument.saveAS(strDir)
                End If

            Else
                strDir = Application.ActiveDocument.FullName
            End If
            ' Layout: ADSV, file path, version, param and the closing tag, separated by "?"; the
            ' client reads the file from that path.
            clsSendDVIPC.setAndSendMessage(("ADSV?" & strDir & "?" & appVersion & "?" & param & "?" & "ZENVAVAN_TO_WORD"), "MELRANEX_IDENTITY_PROF")
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Saves the document, closes it and asks the client to check it in with the check-out data
    ''' stored for its path. blnClose is copied to blnCheckinClose only when True, so the
    ''' DocumentBeforeClose raised by Doc.Close skips its own check-in. Returns True after sending;
    ''' an early exit or exception gives False, which DocumentBeforeClose uses to let the user's
    ''' close go ahead.
    ''' </summary>
    Public Function CheckInFile(Optional ByVal blnClose As Boolean = True, Optional ByVal Doc As Microsoft.Office.Interop.Word.Document = Nothing) As Boolean
        Dim strPara As String, strpathToCheckOut As String
        Try
            If check_DV_Before() = False Then Exit Function
            If objApplication.Documents.Count = 0 Then
                MsgBox("Melranex did not find any open file to save.", MsgBoxStyle.Information, strDVTitleClient)
                Exit Function
            End If
            ' The close handler passes the document being closed, which need not be the active
            ' one; the ribbon's Check In passes none and the active document is checked in.
            If Doc Is Nothing Then Doc = Application.ActiveDocument
            ' Saved first so the file the client picks up holds the latest edits.
            Doc.Save()
            ' The check-out data and path are read before Close, while Doc can still be queried.
            strPara = ArrCheckOutDocument.Item(Doc.FullName)
            strpathToCheckOut = Doc.FullName
            If blnClose Then
                blnCheckinClose = blnClose
            End If
            Doc.Close()
            ' Cleared right after the close, so a later user close of another checked-out document
            ' triggers its own check-in.
            blnCheckinClose = False
            ' Layout: ADCI, path, check-out data, SV, closing tag.
            clsSendDVIPC.setAndSendMessage(("ADCI?" & strpathToCheckOut & "?" & strPara & "?SV?" & "ZENVAVAN_TO_WORD"), "MELRANEX_IDENTITY_PROF")
            Return True
        Catch ex As Exception
            CheckInFile = False
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try

    End Function
    ''' <summary>
    ''' Drops the active document's edits and asks the client to cancel its check-out, using the
    ''' check-out data stored under the document's path. It always works on the active document.
    ''' </summary>
    Public Function UndoCheckoutFile() As Boolean
        Dim strPara As String, strpathToCheckOut As String
        Try
            If check_DV_Before() = False Then Exit Function
            strPara = ArrCheckOutDocument.Item(Application.ActiveDocument.FullName)
            strpathToCheckOut = Application.ActiveDocument.FullName
            ' Set before Close so DocumentBeforeClose does not turn the undo into a check-in. No
            ' save is made, so edits are dropped.
            blnCheckinClose = True
            Application.ActiveDocument.Close(SaveChanges:=Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
            blnCheckinClose = False
            ' Layout: ADUC, path, check-out data, closing tag.
            clsSendDVIPC.setAndSendMessage(("ADUC?" & strpathToCheckOut & "?" & strPara & "?" & "ZENVAVAN_TO_WORD"), "MELRANEX_IDENTITY_PROF")
            Return True
        Catch ex As Exception
            UndoCheckoutFile = False
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try

    End Function
    ''' <summary>
    ''' Checks the client, then hands off to SavetoMelranex with the "SN" action code, which runs
    ''' the same client check again.
    ''' </summary>
    Public Function SaveasNewFile() As Boolean
        Try
            If check_DV_Before() = False Then Exit Function
            SavetoMelranex("SN")
        Catch ex As Exception
            SaveasNewFile = False
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try

    End Function
    ''' <summary>
    ''' Asks the client to start a check-out, passing a state string and the active document's path
    ''' when that document qualifies. With no open document, or an active document already checked
    ''' out, it sends state "0" and an empty path.
    ''' </summary>
    Public Function CheckOutToEdit() As Boolean
        Dim strTrangThai As String, strPath As String
        Try
            If check_DV_Before() = False Then Exit Function
            If Application.Documents.Count = 0 Then
                strTrangThai = "0"
                strPath = ""
            ElseIf ArrCheckOutDocument.ContainsKey(Application.ActiveDocument.FullName) Then '================Kiểm tra đã checkout chưa
                strTrangThai = "0"
                strPath = ""
            Else
                ' Documents under the temp Melranex folder take their state from ArrOpenDocument
                ' as it stands. Elsewhere a missing entry falls back to "0" and an empty path.
                If Application.ActiveDocument.FullName.ToString.Contains(Path.GetTempPath & "Melranex") Then

                    strTrangThai = ArrOpenDocument.Item(Application.ActiveDocument.FullName)
                    strPath = Application.ActiveDocument.FullName
                Else
                    If ArrOpenDocument.Item(Application.ActiveDocument.FullName) Is Nothing Then
                        strTrangThai = "0"
                        strPath = ""
                    Else
                        strTrangThai = ArrOpenDocument.Item(Application.ActiveDocument.FullName)
                        strPath = Application.ActiveDocument.FullName
                    End If

                End If
            End If
            ' Layout: ADCO, fixed label, version, state, path, closing tag; the path field is
            ' empty in the "0" cases above.
            clsSendDVIPC.setAndSendMessage(("ADCO?" & "Check out File Path?" & appVersion & "?" & strTrangThai & "?" & strPath & "?" & "ZENVAVAN_TO_WORD"), "MELRANEX_IDENTITY_PROF")
            Return True

        Catch ex As Exception
            CheckOutToEdit = False
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try

    End Function
    ''' <summary>
    ''' Only checks the client, then sends ADVF with a fixed label and the version. No document data
    ''' is sent, so it works with no document open.
    ''' </summary>
    Public Function ViewFile() As Boolean
        Dim strPath As String, strTrangThai As String
        Try
            If check_DV_Before() = False Then Exit Function
            clsSendDVIPC.setAndSendMessage(("ADVF?" & "View File Path?" & appVersion & "?" & "ZENVAVAN_TO_WORD"), "MELRANEX_IDENTITY_PROF")
            Return True
        Catch ex As Exception
            ViewFile = False
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try

    End Function
#End Region
    Private Sub Application_DocumentBeforeClose(ByVal Doc As Microsoft.Office.Interop.Word.Document, ByRef Cancel As Boolean) Handles Application.DocumentBeforeClose
        ' The path is captured first because the check-in below closes Doc, and its name is still
        ' needed for the table clean-up.
        Dim en As String = Doc.FullName()
        Try

            ' A user closing a checked-out document starts a check-in instead. The original close
            ' is cancelled when CheckInFile closed the document itself; when the check-in is
            ' declined or fails, the close goes ahead. The flag stops that inner close from
            ' repeating the check-in, and is cleared after it, so later closes check in again.
            If Not ArrCheckOutDocument.Item(Doc.FullName) Is Nothing Then
                If blnCheckinClose = False Then
                    blnCheckinClose = True
                    Cancel = CheckInFile(blnCheckinClose, Doc)
                    blnCheckinClose = False
                End If
            End If

            ' With no documents left (the check-in closed the last one, and its close removed its
            ' entries), the ribbon is reset and the table clean-up below is skipped.
            If Application.Documents.Count = 0 Then
                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                Exit Sub
            End If
            ' Both tables drop this path, so it is no longer treated as checked out or open.
            RemoveHashTableData(ArrCheckOutDocument, en)
            RemoveHashTableData(ArrOpenDocument, en)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Each time a window gains focus, the ribbon switches between two button sets based only on
    ''' whether the document's path is in ArrCheckOutDocument. The checked-out set has Check In,
    ''' Undo and Save as New on and Save off; the normal set is the reverse.
    ''' </summary>
    Private Sub Application_WindowActivate(ByVal Doc As Microsoft.Office.Interop.Word.Document, ByVal Wn As Microsoft.Office.Interop.Word.Window) Handles Application.WindowActivate
        If Application.Documents.Count > 0 Then Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True

        If ArrCheckOutDocument.Contains(Doc.FullName) Then
            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True

        Else
            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' A document counts as checked out when FindXMlText returns a value for its path. That value
    ''' is stored as the check-out data later sent by CheckInFile and UndoCheckoutFile. Nothing is
    ''' recorded unless the client is already running and logged in, no prompt is shown here, and
    ''' exceptions are ignored without logging.
    ''' </summary>
    Private Sub Application_DocumentOpen(ByVal Doc As Microsoft.Office.Interop.Word.Document) Handles Application.DocumentOpen
        Dim en As String = Doc.FullName()
        Try
            If check_DV_Before(True) = False Then Exit Sub
            If en <> "" Then
                Dim str As String = FindXMlText(en)

                If str IsNot Nothing Then
                    AddHashTableData(ArrCheckOutDocument, en, str)
                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
                Else
                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub



End Class
