' Links Excel workbooks to a separate document-management desktop application, which it drives by
' sending it command strings through clsSendDVIPC. Each ribbon action first calls check_DV_Before,
' which makes sure that application is running and logged in (its registry value LIn reads
' "True"), then builds a "?"-separated command and sends it. Excel events keep the ribbon's four
' buttons in step with whether the active workbook is checked out, as recorded in the shared
' tables ArrCheckOutDocument and ArrOpenDocument keyed by full path. Startup must set appVersion
' and objApplication before any action runs, and blnCheckinClose is shared between CheckInFile and
' WorkbookBeforeClose so a close started by a check-in does not check in again.
Option Strict Off
Option Explicit On
Imports office = Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports DVProIPC.clsDVIPC
Imports Microsoft.Win32
Imports GalbeRio.ModMain

<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 Global.System.Security.Permissions.PermissionSetAttribute(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public NotInheritable Class ThisAddIn
    Inherits Global.Microsoft.Office.Tools.AddIn
    Implements Global.Microsoft.VisualStudio.Tools.Office.IOfficeEntryPoint

    ''' <summary>
    ''' Created in InitializeControls and disposed in OnShutdown; BeginInitialization and
    ''' EndInitialization also use it, so it must exist before either of them runs.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection

    Friend WithEvents VstoSmartTags As Global.Microsoft.Office.Tools.SmartTagCollection

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
    Friend WithEvents Application As Global.Microsoft.Office.Interop.Excel.Application

    ''' <summary>
    ''' Win32 call used by check_DV_Before to restore the companion application's window from the
    ''' handle stored in the registry value DVHandle.
    ''' </summary>
    Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    ''' <summary>
    ''' Every outgoing command goes through this object, and check_DV_Before uses its
    ''' DOCSVAULT_exists test to decide whether the receiving side is running.
    ''' </summary>
    Public clsSendDVIPC As New DVProIPC.clsDVIPC
    Public clsRecieveIpc As New clsReceiveIPC
    ''' <summary>
    ''' Show-normal command passed to ShowWindow, which restores and displays the window.
    ''' </summary>
    Private Const SW_SHOWNORMAL As Short = 1

    ''' <summary>
    ''' True only while the add-in itself is closing a workbook (CheckInFile or UndoCheckoutFile),
    ''' so that WorkbookBeforeClose does not start a second check-in for that same close; it is
    ''' reset to False right after each such close.
    ''' </summary>
    Public blnCheckinClose As Boolean

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub New()
        MyBase.New("AddIn", "ThisAddIn")
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub Initialize()
        ' The host Application must be fetched first, because Globals.ThisAddIn and every event
        ' handler depend on it; the controls are created next, before data binding dereferences
        ' them.
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.Excel.Application)(GetType(Global.Microsoft.Office.Interop.Excel.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub FinishInitialization()
        ' OnStartup raises the Startup event, so ThisAddIn_Startup, which sets appVersion and
        ' objApplication, runs only at this point.
        Me.OnStartup()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub InitializeDataBindings()
        ' BindToData is bracketed by begin and end calls so that the add-in, its task panes and
        ' its smart tags are in initialization mode while binding happens.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeCachedData()
        ' DataHost may be absent, and then there is no cached data to restore.
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeData()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BindToData()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StartCaching(ByVal MemberName As String)
        ' This helper and the three like it below forward to DataHost, passing Me so the cache
        ' entry belongs to this add-in instance.
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BeginInitialization()
        ' Initialization starts on the add-in first and then on its collections; EndInitialization
        ' finishes them in reverse order.
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
        Me.VstoSmartTags.BeginInit()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        Me.VstoSmartTags.EndInit()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeControls()
        ' Both collections share the add-in's ItemProvider and HostContext, which ties them to
        ' this host.
        Me.CustomTaskPanes = New Global.Microsoft.Office.Tools.CustomTaskPaneCollection(Me.ItemProvider, Me.HostContext, "CustomTaskPanes", Me, "CustomTaskPanes")
        Me.VstoSmartTags = New Global.Microsoft.Office.Tools.SmartTagCollection(Me.ItemProvider, Me.HostContext, "VstoSmartTags", Me, "VstoSmartTags")
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeComponents()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        ' The collections are disposed before the base shutdown runs, the reverse of their
        ' creation order.
        Me.VstoSmartTags.Dispose()
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub

    ''' <summary>
    ''' Blocks until the companion application reports a login result by polling the registry value
    ''' LIn every five seconds. It returns True on "True" and False on "2"; any other value keeps it
    ''' waiting. For example, if LIn reads "False" and turns "True" at 12 s, the checks at 0, 5 and
    ''' 10 s fail and the check at 15 s returns True. On an exception the result is never assigned,
    ''' so it returns False.
    ''' </summary>
    Private Function manual_IsLoggedIn() As Boolean

        Try
            ' The key is reopened on every pass so that a value newly written by the other process
            ' is read.
            While Not Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True"

                ' Pumps Windows messages so Excel keeps painting and responding between polls.
                System.Windows.Forms.Application.DoEvents()

                If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "2" Then
                    manual_IsLoggedIn = False
                    Exit Function
                End If

                ' Sleeps on Excel's UI thread, so Excel is unresponsive for up to five seconds per
                ' pass.
                System.Threading.Thread.Sleep(5000)
            End While
            manual_IsLoggedIn = True

        Catch ex As Exception
            ' Errors are always logged; show_error decides whether the user also sees them.
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Has two modes. With BlnCon True (used by WorkbookOpen) it only checks: it returns True when
    ''' the receiver exists and LIn is "True", and never prompts, launches or waits. With BlnCon
    ''' False (used by the ribbon actions) it brings the application forward or asks to start it,
    ''' then waits in manual_IsLoggedIn. The user's No and any exception both yield False.
    ''' </summary>
    Private Function check_DV_Before(Optional ByVal BlnCon As Boolean = False) As Boolean

        Try
            check_DV_Before = False


            If BlnCon Then


                If clsSendDVIPC.DOCSVAULT_exists("MELRANEX_IDENTITY_PROF") Then
                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True" Then
                        check_DV_Before = True
                    Else
                        Return False
                    End If
                Else
                    check_DV_Before = False
                    Exit Function
                End If
            Else

                If clsSendDVIPC.DOCSVAULT_exists("MELRANEX_IDENTITY_PROF") Then

                    If Not Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True" Then
                        ' DVHandle is read from the registry as an Object; with Option Strict Off
                        ' it is converted to Integer for ShowWindow at run time.
                        ShowWindow(Registry.LocalMachine.OpenSubKey("SOFTWARE\Melranex\DVPRO", False).GetValue("DVHandle"), SW_SHOWNORMAL)
                        ' Overwriting LIn with "False" clears a "2" left by an earlier failed
                        ' login; without this, manual_IsLoggedIn would return False at once
                        ' instead of waiting.
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", True).SetValue("LIn", "False")
                    End If
                    check_DV_Before = manual_IsLoggedIn()

                Else

                    If MsgBox("The Docsvault Professional needs to be started to perform this action. Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, strDVTitleClient) = MsgBoxResult.Yes Then
                        Dim areg As RegistryKey

                        areg = Registry.LocalMachine.OpenSubKey("SOFTWARE\Melranex\DVPRO", False)

                        ' AppPath is joined directly to the executable name, so the stored value
                        ' must end with a path separator. The argument "A" is passed as it stands.
                        Diagnostics.Process.Start(areg.GetValue("AppPath").ToString() & "DVPro.exe", "A")

                        ' Like the branch above, this waits until LIn reads "True" or "2".
                        check_DV_Before = manual_IsLoggedIn()
                    Else
                        check_DV_Before = False
                    End If

                End If
            End If


        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends the active workbook to the vault, with param carried as the fourth field;
    ''' SaveasNewFile passes "SN". A workbook that has never been saved (empty Path) is first saved
    ''' under the temp folder. For example, with Excel version "12", Book1 becomes
    ''' &lt;temp&gt;\Melranex\Addins\Src\Book1.xlsx, while version "11" gives Book1.xls. An already
    ''' saved workbook is sent by FullName without saving it again. When no workbook is open, it
    ''' shows a message and returns False.
    ''' </summary>
    Public Function SavetoDocsvault(ByVal param As String) As Boolean
        Dim strFileSavePath As String = ""
        Try
            If check_DV_Before() = False Then
                Return False
            End If
            If objApplication.Workbooks.Count = 0 Then
                MsgBox("Docsvault did not find any open file to save.", MsgBoxStyle.Information, strDVTitleClient)
                Exit Function
            End If


            If Application.ActiveWorkbook.Path = "" Then
                If strFileSavePath = "" Then
                    ' CreateDirectory does nothing if the folder already exists, so repeated saves
                    ' need no check.
                    IO.Directory.CreateDirectory(IO.Path.GetTempPath() & "Melranex\Addins\Src")
                    strFileSavePath = IO.Path.GetTempPath() & "Melranex\Addins\Src\" & Application.ActiveWorkbook.Name

                    ' appVersion holds the first two characters of the version string and is
                    ' compared to 11 by late binding; above 11 the newer .xlsx format is used.
                    If appVersion > 11 Then

                        If strFileSavePath.EndsWith(".xlsx") = False Then
                            strFileSavePath = strFileSavePath + ".xlsx"
                        End If
                        ' After SaveAs the workbook's FullName points into the temp folder;
                        ' CheckOutToEdit later uses that prefix to recognise such workbooks.
                        Application.ActiveWorkbook.SaveAs(strFileSavePath, , , , , , Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange)

                    Else
                        If strFileSavePath.EndsWith(".xls") = False Then
                            strFileSavePath = strFileSavePath + ".xls"
                        End If
                        Application.ActiveWorkbook.SaveAs(strFileSavePath, , , , , , Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange)

                    End If

                End If

            Else
                strFileSavePath = Application.ActiveWorkbook.FullName
            End If

            ' Fields are joined with "?". Windows file names cannot contain "?", so the path never
            ' adds an extra field.
            clsSendDVIPC.setAndSendMessage("ADSV?" & strFileSavePath & "?" & appVersion & "?" & param & "?" & "ZENVAVAN_TO_EXCEL", "MELRANEX_IDENTITY_PROF")
            ' With Save As New enabled, Application_WindowActivate no longer turns Save back on
            ' for this session.
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
            SavetoDocsvault = True
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            SavetoDocsvault = False
        End Try


    End Function

    ''' <summary>
    ''' Checks in one workbook. It saves the workbook, records its path and the vault id stored when
    ''' it was opened, closes it, and then sends "ADCI?path?id?SV?...". The path and id are read
    ''' before Close because the message needs them after the workbook is gone. It returns True only
    ''' when every step succeeds, and that value becomes the Cancel result in
    ''' Application_WorkbookBeforeClose.
    ''' </summary>
    Public Function CheckInFile(Optional ByVal blnClose As Boolean = True, Optional ByVal Wb As Microsoft.Office.Interop.Excel.Workbook = Nothing) As Boolean
        Try
            If check_DV_Before() = False Then
                Return False
            End If
            If objApplication.Workbooks.Count() = 0 Then
                MsgBox("Docsvault did not find any open file to save.", MsgBoxStyle.Information, strDVTitleClient)
                Exit Function
            End If
            ' The close handler passes the workbook being closed, which need not be the active
            ' one; the ribbon's Check In passes none and the active workbook is checked in.
            If Wb Is Nothing Then Wb = Application.ActiveWorkbook
            Wb.Save()
            Dim strdvid, strdoclpath As String
            ' The id comes from the entry that Application_WorkbookOpen added for this full path.
            strdvid = ArrCheckOutDocument.Item(Wb.FullName)
            strdoclpath = Wb.FullName
            ' A False blnClose leaves the flag as the caller set it; the close handler has already
            ' set it to True before calling.
            If blnClose Then
                blnCheckinClose = blnClose
            End If
            ' Closing raises WorkbookBeforeClose again for this workbook, and the flag set above
            ' makes that handler skip its check-in.
            Wb.Close()
            ' Cleared so that the next close by the user of a checked-out workbook starts a
            ' check-in again.
            blnCheckinClose = False
            clsSendDVIPC.setAndSendMessage("ADCI?" & strdoclpath & "?" & strdvid & "?SV?" & "ZENVAVAN_TO_EXCEL", "MELRANEX_IDENTITY_PROF")
            CheckInFile = True
        Catch ex As Exception
            CheckInFile = False
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Discards the edits to the active checked-out workbook. It closes the workbook without
    ''' saving, with the flag set so no check-in starts, and then sends "ADUC?path?id?...". The path
    ''' and id are captured before the close for the same reason as in CheckInFile.
    ''' </summary>
    Public Function UndoCheckoutFile() As Boolean
        Try
            If check_DV_Before() = False Then
                Return False
            End If
            Dim strdvid, strdoclpath As String
            strdvid = ArrCheckOutDocument.Item(Application.ActiveWorkbook.FullName)
            strdoclpath = Application.ActiveWorkbook.FullName
            blnCheckinClose = True
            Application.ActiveWorkbook.Close(SaveChanges:=False)
            blnCheckinClose = False
            clsSendDVIPC.setAndSendMessage("ADUC?" & strdoclpath & "?" & strdvid & "?" & "ZENVAVAN_TO_EXCEL", "MELRANEX_IDENTITY_PROF")
            UndoCheckoutFile = True
        Catch ex As Exception
            UndoCheckoutFile = False
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs the readiness check and then hands off to SavetoDocsvault with "SN", which repeats that
    ''' check before sending.
    ''' </summary>
    Public Function SaveasNewFile() As Boolean
        Try
            If check_DV_Before() = False Then
                Return False
            End If
            SavetoDocsvault("SN")

        Catch ex As Exception
            SaveasNewFile = False
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends a check-out request whose id and path fields depend on the active workbook. With no
    ''' workbook open, or with one already checked out, it sends "0" and an empty path. A workbook
    ''' under the temp folder, or any workbook listed in ArrOpenDocument, sends its recorded id and
    ''' full path. For example, id "57" with version "12" gives "ADCO?Check out File
    ''' Path?12?57?&lt;path&gt;?...".
    ''' </summary>
    Public Function CheckOutToEdit() As Boolean
        Try

            Dim strdvid, strdoclpath As String

            If check_DV_Before() = False Then
                Return False
            End If

            If Application.Workbooks.Count = 0 Then
                strdvid = "0"
                strdoclpath = ""
            ElseIf ArrCheckOutDocument.ContainsKey(Application.ActiveWorkbook.FullName) = True Then
                strdvid = "0"
                strdoclpath = ""
            ElseIf Application.ActiveWorkbook.FullName.ToString.Contains(IO.Path.GetTempPath() & "Melranex") Then
                strdvid = ArrOpenDocument.Item(Application.ActiveWorkbook.FullName)
                strdoclpath = Application.ActiveWorkbook.FullName
            Else
                If ArrOpenDocument.Item(Application.ActiveWorkbook.FullName) Is Nothing Then
                    strdvid = "0"
                    strdoclpath = ""
                Else
                    strdvid = ArrOpenDocument.Item(Application.ActiveWorkbook.FullName)
                    strdoclpath = Application.ActiveWorkbook.FullName
                End If

            End If


            clsSendDVIPC.setAndSendMessage("ADCO?Check out File Path?" & appVersion & "?" & strdvid & "?" & strdoclpath & "?" & "ZENVAVAN_TO_EXCEL", "MELRANEX_IDENTITY_PROF")
            CheckOutToEdit = True
        Catch ex As Exception
            CheckOutToEdit = False
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Asks the companion application to show a file; only the Excel version is sent, with nothing
    ''' about the open workbooks.
    ''' </summary>
    Public Function ViewFile() As Boolean
        Try
            If check_DV_Before() = False Then
                Return False
            End If
            clsSendDVIPC.setAndSendMessage("ADVF?View File Path?" & appVersion & "?" & "ZENVAVAN_TO_EXCEL", "MELRANEX_IDENTITY_PROF")
            ViewFile = True
        Catch ex As Exception
            ViewFile = False
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Save is turned back on only while Save As New is off; a checked-out workbook keeps Save As
    ''' New on, so its Save button stays disabled.
    ''' </summary>
    Private Sub Application_WindowActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Wn As Microsoft.Office.Interop.Excel.Window) Handles Application.WindowActivate

        If Application.Workbooks.Count > 0 Then
            If Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False Then
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' strFileName is captured before any check-in, because the workbook may already be closed by
    ''' the time the cleanup below runs.
    ''' </summary>
    Private Sub Application_WorkbookBeforeClose(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Handles Application.WorkbookBeforeClose
        Dim strFileName As String = Wb.FullName
        Try
            ' When the user closes a checked-out workbook, it is checked in instead. This close is
            ' cancelled when CheckInFile closed the workbook itself; when the check-in is declined
            ' or fails, the close goes ahead. The flag is cleared after it, so later closes check in.
            If ArrCheckOutDocument.Item(Wb.FullName) Is Nothing = False Then
                If blnCheckinClose = False Then
                    blnCheckinClose = True
                    ' True means CheckInFile has already closed the workbook itself, so Excel's
                    ' own pending close is cancelled.
                    Cancel = CheckInFile(blnCheckinClose, Wb)
                    blnCheckinClose = False
                End If
            End If

            ' When no workbook remains, all four buttons are turned off; otherwise this path's
            ' entries are removed from both tables, so a later workbook at the same path starts
            ' with no recorded id.
            If Application.Workbooks.Count() = 0 Then
                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
            Else
                RemoveHashTableData(ArrCheckOutDocument, strFileName)
                RemoveHashTableData(ArrOpenDocument, strFileName)
            End If

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub Application_WorkbookActivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles Application.WorkbookActivate

        Try
            ' The ribbon has two states: a checked-out workbook enables Check In, Undo Checkout
            ' and Save As New and disables Save, and any other workbook gets the reverse.
            If ArrCheckOutDocument.Contains(Wb.FullName) = True Then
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

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub Application_WindowDeactivate(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Wn As Microsoft.Office.Interop.Excel.Window) Handles Application.WindowDeactivate
        ' With a single workbook open, losing its window leaves no active workbook, so every
        ' button is turned off until a workbook is activated again.
        If Application.Workbooks.Count = 1 Then
            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
        End If
    End Sub

    Private Sub Application_WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles Application.WorkbookOpen
        Dim strFileName As String = Wb.FullName
        Try
            ' The silent mode is used so that opening a file never prompts, launches anything or
            ' waits; if the companion application is not ready, the workbook is not tracked.
            If (check_DV_Before(True) = False) Then
                Exit Sub
            End If

            If strFileName = "" Then
                Exit Sub
            Else
                Dim strdvid As String
                ' FindXMlText yields the vault id for this path, or Nothing when the file is not a
                ' checked-out document.
                strdvid = GalbeRio.ModMain.FindXMlText(strFileName)
                If strdvid Is Nothing Then
                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                Else
                    ' This entry is what later marks the workbook as checked out for activation,
                    ' check-in and close handling.
                    AddHashTableData(ArrCheckOutDocument, strFileName, strdvid)
                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' The first two characters of the version string are kept, so "14.0" becomes "14", the
        ' value that SavetoDocsvault compares to 11 and that the messages carry.
        appVersion = Mid(Me.Application.Version.ToString, 1, 2)
        ' objApplication is the instance that SavetoDocsvault and CheckInFile use to count open
        ' workbooks.
        objApplication = Me.Application
    End Sub

End Class
