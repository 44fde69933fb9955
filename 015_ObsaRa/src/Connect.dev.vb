' Adds save commands to Outlook, Word, Excel and PowerPoint, and passes the saved files to a
' separate desktop client through clsDVIPC. The host first calls OnConnection, which only stores
' the application object. It then calls OnStartupComplete, which reads the version and calls
' DocsvaultButton to build either an explorer popup (Outlook) or a File-menu and toolbar button
' (the other hosts). Every click handler runs the same chain: IsConneted tests the database and
' loads strDBLocation, check_DV_Before makes sure the client is running, and a vault picker form
' returns the target. The handler then writes files to a checkout folder or a shared temp folder,
' and setAndSendMessage notifies the client. Buttons are WithEvents fields, so only the control a
' field currently holds raises Click into its handler.
Imports Extensibility
Imports System.Runtime.InteropServices
Imports Redemption
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports MSO = Microsoft.Office.Core
Imports Microsoft.Win32
Imports System.IO
Imports System.Reflection
Imports stdole
Imports DevExpress.XtraEditors

#Region "Read me for Add-in installation and setup information."
' When run, the Add-in wizard prepared the registry for the Add-in.
' At a later time, if the Add-in becomes unavailable for reasons such as:
'   1) You moved this project to a computer other than which is was originally created on.
'   2) You chose 'Yes' when presented with a message asking if you wish to remove the Add-in.
'   3) Registry corruption.
' you will need to re-register the Add-in by building the DocsvaultAddinSetup project, 
' right click the project in the Solution Explorer, then choose install.
#End Region

''' <summary>
'''     The object for implementing an Add-in.
''' </summary>
''' <seealso class='IDTExtensibility2' />
<Guid("1254FFE6-706D-4A97-945A-56CE9C690B66"), ProgId("ObsaRa.Connect")> Public Class Connect

    Implements Extensibility.IDTExtensibility2

    ''' <summary>
    ''' Host application object stored by OnConnection and typed As Object, so every call on it
    ''' (name, version, ActiveExplorer, Workbooks, Documents and so on) is late-bound and resolved
    ''' at run time against whichever host loaded the add-in.
    ''' </summary>
    Public applicationObject As Object
    ''' <summary>
    ''' objInspector is overwritten by each NewInspector event and only ever refers to the most
    ''' recently opened item window.
    ''' </summary>
    Private objInspector, addInInstance As Object
    ''' <summary>
    ''' Passed to ShowWindow in check_DV_Before so the running client's window is shown maximized.
    ''' </summary>
    Private Const SW_SHOWMAXIMIZED As Short = 3

    ''' <summary>
    ''' ANSI Win32 MessageBox declaration; the strings are marshalled as ANSI because of the
    ''' MessageBoxA alias.
    ''' </summary>
    Declare Function MessageBox Lib "user32"  _
    Alias "MessageBoxA" _
    (ByVal hwnd As Integer, ByVal lpText As String, ByVal _
    lpCaption As String, ByVal wType As Integer) As Integer

    Private Const MB_ICONQUESTION As Long = &H20&
    Public Const MB_YESNO As Long = &H4&
    Private Const MB_TASKMODAL As Long = &H2000
    Declare Function GetForegroundWindow Lib "user32" () As Integer

    ''' <summary>
    ''' Used by check_DV_Before with a window handle read from the registry, not one obtained
    ''' through GetForegroundWindow.
    ''' </summary>
    Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    ''' <summary>
    ''' Shared Redemption mail wrapper: each Outlook handler assigns a fresh instance before setting
    ''' Item, so no value carries over between clicks; btnSaveMailInspector_Click declares a local
    ''' of the same name instead.
    ''' </summary>
    Public myMailSafe As SafeMailItem
    Private objSelection As Outlook.Selection
    ''' <summary>
    ''' One Redemption wrapper per non-mail item type, used only inside btnSaveMail_Click and set
    ''' back to Nothing after each SaveAs.
    ''' </summary>
    Private myNoteSafe As SafePostItem
    Private myTaskSafe As Redemption.SafeTaskItem
    Private myContactSafe As Redemption.SafeContactItem
    Private myJournalSafe As Redemption.SafeJournalItem
    Private myCalendarSafe As Redemption.SafeAppointmentItem

    Private barr As MSO.CommandBar

    ''' <summary>
    ''' Explorer command bars, assigned in DocsvaultButton and set to Nothing on shutdown and
    ''' disconnection so the add-in drops this COM reference.
    ''' </summary>
    Dim WithEvents _cmdbars As MSO.CommandBars
    ''' <summary>
    ''' Field for the explorer popup; DocsvaultButton declares a local with the same name, so it
    ''' writes this field through Me.oPopup.
    ''' </summary>
    Private oPopup As MSO.CommandBarPopup
    Private _cntxDVMenu As MSO.CommandBarPopup
    Dim WithEvents _cntxSaveMail As MSO.CommandBarButton
    Dim WithEvents _cntxSaveAttachments As MSO.CommandBarButton
    ''' <summary>
    ''' Menu and toolbar copies of each Outlook button share one handler through their Handles
    ''' clauses, so both copies behave identically.
    ''' </summary>
    Dim WithEvents btnSaveMail As MSO.CommandBarButton
    Dim WithEvents btnSaveAttachments As MSO.CommandBarButton
    ''' <summary>
    ''' DocsSMBSave and DocsSMBSave_tlb are the Word, Excel and PowerPoint buttons; both route to
    ''' DocsSMBSave_Click, which branches on the host name.
    ''' </summary>
    Dim WithEvents DocsSMBSave As MSO.CommandBarButton
    Dim WithEvents DocsSMBSave_tlb As MSO.CommandBarButton
    Private oPopup_tlb As MSO.CommandBarPopup
    Dim WithEvents btnSaveMail_tlb As MSO.CommandBarButton
    Dim WithEvents btnSaveAttachments_tlb As MSO.CommandBarButton

    Dim WithEvents btnSaveMailInspector As MSO.CommandBarButton
    Dim WithEvents btnSaveAttachmentsInspector As MSO.CommandBarButton
    Private oPopupInspector As MSO.CommandBarPopup
    Private tempBar As MSO.CommandBarPopup


    ''' <summary>
    ''' Kept in a field so the current inspector's command bars stay referenced while its popup
    ''' exists.
    ''' </summary>
    Dim WithEvents inspectorCmdBars As MSO.CommandBars
    ''' <summary>
    ''' Assigned only for Word with a version prefix of 10 or more; while it is set, wordapp_Quit
    ''' runs when Word closes.
    ''' </summary>
    Dim WithEvents wordapp As Word.Application
    Dim WithEvents outApp As Outlook.Application
    ''' <summary>
    ''' Filled at Outlook startup from Redemption's current-user object.
    ''' </summary>
    Dim strOlUserName As String

    Private WithEvents my_inspector As Outlook.Inspector
    ''' <summary>
    ''' Supplies NewInspector, which adds the popup to every item window opened after startup.
    ''' </summary>
    Private WithEvents allInspectors As Outlook.Inspectors
    ''' <summary>
    ''' Supplies SelectionChange, which enables or disables the four explorer buttons; it stays
    ''' Nothing when no explorer existed at startup.
    ''' </summary>
    Private WithEvents myexplorer As Microsoft.Office.Interop.Outlook.Explorer

    ''' <summary>
    ''' Major host version: the first two characters of the version string converted to Double, so
    ''' "12.0" gives 12. The save handlers treat any value above 11 as a host that writes the newer
    ''' x-suffixed formats.
    ''' </summary>
    Dim appVersion As Double

    ''' <summary>
    ''' Only Outlook has anything to release here; other hosts keep their references until
    ''' disconnection.
    ''' </summary>
    Sub OnBeginShutdown(ByRef custom As System.Array) Implements _
    Extensibility.IDTExtensibility2.OnBeginShutdown
        If applicationObject.name.ToString() = "Outlook" Then
            _cmdbars = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Required by IDTExtensibility2 and intentionally empty.
    ''' </summary>
    Sub OnAddInsUpdate(ByRef custom As System.Array) Implements _
    Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    ''' <summary>
    ''' Builds the UI here rather than in OnConnection, because this runs once the host has loaded
    ''' and its explorer and command bars can be read. Host names other than the four listed build
    ''' nothing.
    ''' </summary>
    Sub OnStartupComplete(ByRef custom As System.Array) Implements _
    Extensibility.IDTExtensibility2.OnStartupComplete
        Try
            ' Mid takes characters 1–2, so a version "16.0" yields "16" and appVersion 16;
            ' assigning the string to a Double converts it at run time.
            appVersion = Mid(applicationObject.version.ToString(), 1, 2)
            Select Case applicationObject.name.ToString()
                Case "Outlook"
                    DocsvaultButton(True, False)
                Case "Microsoft Excel"
                    DocsvaultButton(False, False)
                Case "Microsoft Word"
                    ' Comparing the two-character string with the number 10 converts the string to
                    ' a number, so "11" passes and "9." does not; only a passing Word gets its
                    ' Quit event wired.
                    If applicationObject.version.ToString().Substring(0, 2) >= 10 Then
                        wordapp = applicationObject
                    End If
                    DocsvaultButton(False, False)

                Case "Microsoft PowerPoint"
                    DocsvaultButton(False, False)
            End Select


        Catch ex As Exception
            ' Every error in this class is written by WriteLog, and it is also shown in a message
            ' box only while show_error is True.
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' The disconnect mode is ignored: in Outlook the explorer command bars reference is dropped
    ''' whatever the reason.
    ''' </summary>
    Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        If applicationObject.name.ToString().CompareTo("Outlook") = 0 Then

            _cmdbars = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Stores only the host object; all UI work waits for OnStartupComplete, and any failure here
    ''' is logged.
    ''' </summary>
    Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        Try
            applicationObject = application


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' blnOutlook picks the branch: True builds the explorer popup and toolbar copy with the two
    ''' Outlook buttons, and False adds one save button to the File menu and one to the Standard
    ''' toolbar. Failures in either branch are logged, and oMenu is released in Finally.
    ''' </summary>
    Sub DocsvaultButton(ByVal blnOutlook As Boolean, Optional ByVal blnInspector As Boolean = False)

        Dim oMenu As MSO.CommandBar
        Try
            If blnOutlook Then

                ' Read before anything is built; if Redemption throws here, the outer Catch logs
                ' it and no Outlook buttons are created.
                strOlUserName = New Redemption.SafeCurrentUser().Name
                Try
                    ' A failed typed assignment is only shown in a message box and does not stop
                    ' the menu from being built.
                    outApp = applicationObject
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try

                ' With no explorer window at startup, nothing is built and myexplorer stays
                ' Nothing, so the selection handler is never wired in this session.
                If applicationObject.ActiveExplorer Is Nothing Then

                Else

                    ' Hooked before the buttons are built, so item windows opened later get their
                    ' own popup from allInspectors_NewInspector.
                    allInspectors = applicationObject.Inspectors

                    _cmdbars = applicationObject.ActiveExplorer.CommandBars
                    ' The local oPopup is the explorer control found by id 30002, cast to a popup;
                    ' it hides the field of the same name, which is why Me.oPopup is used below.
                    Dim oPopup As Microsoft.Office.Core.CommandBarPopup = CType(applicationObject.ActiveExplorer.CommandBars.FindControl(, 30002), Microsoft.Office.Core.CommandBarPopup)
                    ' Removes a "&ZenvaVan" popup left from an earlier session so the
                    ' menu is not added twice. Only the first match is removed.
                    For i As Integer = 1 To oPopup.Controls.Count
                        If oPopup.Controls.Item(i).Caption = "&ZenvaVan" Then
                            oPopup.Controls.Item(i).Delete()
                            Exit For
                        End If
                    Next

                    ' CommandBarControls.Add takes Type, Id, Parameter, Before and Temporary: the
                    ' popup goes in at position 6, and Temporary True means Office does not keep
                    ' it after the host closes.
                    Me.oPopup = oPopup.Controls.Add(MSO.MsoControlType.msoControlPopup, 1, "", 6, True)
                    Me.oPopup.BeginGroup = True
                    With Me.oPopup
                        .Caption = "&ZenvaVan"
                        .Visible = True
                        .Tag = "ZenvaVan"
                        .TooltipText = "Docsvault-Addin"
                    End With
                    ' The explorer is stored only after the popup exists, and its SelectionChange
                    ' later enables the buttons that start disabled below.
                    myexplorer = applicationObject.ActiveExplorer

                    btnSaveMail = Me.oPopup.CommandBar.Controls.Add(MSO.MsoControlType.msoControlButton)
                    With btnSaveMail
                        .Caption = "Save &Items"
                        .Visible = True
                        .Style = MSO.MsoButtonStyle.msoButtonIconAndCaption
                        .Tag = "ZenvaVan Save Mail"
                        .OnAction = "!<DocsvaultAddin.Connect>"
                        .FaceId = 12

                        ' A missing or unreadable icon leaves FaceId as the image, because the
                        ' Picture failure is swallowed.
                        Try
                            .Picture = getImage("icoSaveItem.png")
                        Catch icoex As Exception
                        End Try
                        .TooltipText = "Save Mail to Docsvault"
                        ' Starts disabled; myexplorer_SelectionChange turns it on once at least
                        ' one item is selected.
                        .Enabled = False

                    End With

                    ' Before 2 puts the attachments button after the save button in the popup.
                    btnSaveAttachments = Me.oPopup.CommandBar.Controls.Add(MSO.MsoControlType.msoControlButton, 1, "", 2, True)
                    With btnSaveAttachments
                        .Caption = "Save &Attachments"
                        .Visible = True
                        .Style = MSO.MsoButtonStyle.msoButtonIconAndCaption
                        .Tag = "ZenvaVan Save Attachment"
                        .Enabled = False
                        .TooltipText = "Save Attachment to Docsvault"
                        Try
                            .Picture = getImage("icoSaveAtt.png")
                        Catch icoex As Exception

                        End Try
                    End With

                    Dim mScomCmdbarStd As MSO.CommandBar
                    ' Only the first command bar named "Standard" gets the toolbar copy; Exit For
                    ' stops the search there. If no bar has that name, the _tlb fields stay
                    ' Nothing.
                    For Each mScomCmdbarStd In applicationObject.ActiveExplorer.CommandBars
                        If mScomCmdbarStd.Name = "Standard" Then

                            ' No Before argument, so the toolbar popup is appended at the end of
                            ' the Standard bar, and it is also temporary.
                            oPopup_tlb = mScomCmdbarStd.Controls.Add(MSO.MsoControlType.msoControlPopup, , "", , True)
                            oPopup_tlb.BeginGroup = True
                            With oPopup_tlb
                                .Caption = "&ZenvaVan"
                                .Visible = True
                                .Tag = "ZenvaVan Toolbar"
                                .TooltipText = "Docsvault-Addin"
                            End With
                            btnSaveMail_tlb = oPopup_tlb.Controls.Add(MSO.MsoControlType.msoControlButton, , "", , True)
                            With btnSaveMail_tlb
                                .Caption = "Save &Items"
                                .Visible = True
                                .Style = MSO.MsoButtonStyle.msoButtonIconAndCaption
                                .Tag = "Save Mail Pro"
                                .FaceId = 12
                                .TooltipText = "Save Mail to Docsvault"
                                .Enabled = False
                                Try
                                    .Picture = getImage("icoSaveItem.png")
                                Catch err As Exception

                                End Try

                            End With
                            ' oPopup_tlb.CommandBar.Controls is the same collection as
                            ' oPopup_tlb.Controls used for the save button, so both buttons end up
                            ' in one popup.
                            btnSaveAttachments_tlb = oPopup_tlb.CommandBar.Controls.Add(MSO.MsoControlType.msoControlButton, 1, "", , True)
                            With btnSaveAttachments_tlb

                                .Caption = "Save &Attachments"
                                .Visible = True
                                .Style = MSO.MsoButtonStyle.msoButtonIconAndCaption
                                .Tag = "Save Attachment Pro"
                                .Enabled = False
                                .TooltipText = "Save Attachment to Docsvault"
                                Try
                                    .Picture = getImage("icoSaveAtt.png")
                                Catch err As Exception

                                End Try
                            End With

                            Exit For
                        End If
                    Next
                End If


            Else
                ' Non-Outlook hosts: a File-menu button from an earlier session, found by its Tag,
                ' is deleted first. Only one match is removed here, unlike the toolbar loop below.
                oMenu = applicationObject.CommandBars.item("File")

                If oMenu.FindControl(MSO.MsoControlType.msoControlButton, Type.Missing, "ZenvaVan_Office", , ) IsNot Nothing Then
                    oMenu.FindControl(MSO.MsoControlType.msoControlButton, Type.Missing, "ZenvaVan_Office", , ).Delete()

                End If

                ' OnStartupComplete passes False only for non-Outlook hosts, so this return
                ' protects the branch if it is ever called from Outlook.
                If applicationObject.Name = "Outlook" Then
                    Exit Sub
                End If
                Try
                    ' Word skips both buttons when ActiveDocument.Kind equals 2. If reading
                    ' ActiveDocument throws, for example with no document open, the error is
                    ' swallowed and the buttons are still added.
                    If applicationObject.name = "Microsoft Word" Then


                        If applicationObject.ActiveDocument.Kind = 2 Then
                            Exit Sub
                        End If
                    End If


                Catch ex As Exception

                End Try

                ' Inserted at position 6 of the File menu as a temporary control, with BeginGroup
                ' drawing a separator above it.
                DocsSMBSave = oMenu.Controls.Add(MSO.MsoControlType.msoControlButton, 1, "", 6, True)
                DocsSMBSave.BeginGroup = True

                With DocsSMBSave
                    .Caption = "Save to &ZenvaVan"
                    .Style = MSO.MsoButtonStyle.msoButtonIconAndCaption
                    .Tag = "ZenvaVan_Office"
                    .OnAction = "!<DocsvaultAddin.Connect>"
                    .FaceId = 12
                    .Visible = True

                    Try
                        .Picture = getImage("icoSaveItem.png")
                    Catch icoex As Exception

                    End Try

                End With

                Dim mScomCmdbarStd As MSO.CommandBar
                For Each mScomCmdbarStd In applicationObject.CommandBars
                    If mScomCmdbarStd.Name = "Standard" Then

                        ' The While loop keeps deleting until FindControl finds no button with
                        ' this Tag, so repeated startups never stack duplicate toolbar buttons.
                        While Not mScomCmdbarStd.FindControl(MSO.MsoControlType.msoControlButton, Type.Missing, "ZenvaVan_Office_Toolbar", , ) Is Nothing
                            mScomCmdbarStd.FindControl(MSO.MsoControlType.msoControlButton, Type.Missing, "ZenvaVan_Office_Toolbar", , ).Delete()
                        End While

                        ' Appended to the end of the first "Standard" bar and marked temporary,
                        ' like the menu button.
                        DocsSMBSave_tlb = mScomCmdbarStd.Controls.Add(MSO.MsoControlType.msoControlButton, , "", , True)
                        DocsSMBSave_tlb.BeginGroup = True

                        With DocsSMBSave_tlb
                            .Caption = "Save to &ZenvaVan"
                            .Style = MSO.MsoButtonStyle.msoButtonIconAndCaption
                            .Tag = "ZenvaVan_Office_Toolbar"
                            .OnAction = "!<DocsvaultAddin.Connect>"
                            .FaceId = 12
                            .Visible = True
                            Try
                                .Picture = getImage("icoSaveItem.png")
                            Catch icoex As Exception

                            End Try
                        End With

                        Exit For
                    End If
                Next
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Only the Office branch assigns oMenu, so in Outlook nothing is released here.
            ' GC.Collect then runs so the runtime wrappers released above are finalized promptly.
            If (Not (oMenu) Is Nothing) Then
                Marshal.ReleaseComObject(oMenu)
            End If
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Loads an embedded resource whose name is the assembly prefix "ObsaRa." plus strLoadMe, so
    ''' "icoSaveAtt.png" becomes "ObsaRa.icoSaveAtt.png". It returns the picture converted by
    ''' ConvertImage.Convert, or Nothing after any failure. If the resource is missing, the stream
    ''' is Nothing and the Bitmap constructor throws into the Catch.
    ''' </summary>
    Private Function getImage(ByVal strLoadMe As String) As stdole.IPictureDisp
        Dim oImage As stdole.IPictureDisp = Nothing

        Try

            Using stm As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("ObsaRa." & strLoadMe)
                Using bmp As New System.Drawing.Bitmap(stm)
                    oImage = ConvertImage.Convert(bmp)
                End Using
            End Using

        Catch ex As Exception
            If show_error Then
                MsgBox(ex.Message)
            End If
        Finally

        End Try

        Return oImage
    End Function
    ''' <summary>
    ''' Treats the database as reachable if a Firebird connection to this machine's host name can be
    ''' opened and closed. It also sets strDBLocation from the registry, which IsCheckOut reads
    ''' later, so it must run first in every handler. A missing registry key or any connection error
    ''' returns False after logging, with no message, and the caller then exits silently.
    ''' </summary>
    Private Function IsConneted() As Boolean

        Try
            Dim strName As String
            strName = System.Net.Dns.GetHostName()
            ' The database path is the DocsLocation registry value with a fixed relative file path
            ' appended; the value is expected to end with a backslash, because none is added.
            strDBLocation = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "Tab\DVPro.fdb"
            Dim fireConnection As New FirebirdSql.Data.FirebirdClient.FbConnection( _
                "Server=" & strName & ";Database=" & strDBLocation & ";User=SYSDBA;Password=" & dbPwd)
            fireConnection.Open()
            fireConnection.Close()
            Return True

        Catch ex As Exception
            WriteLog(ex.ToString())
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the client is already running or the user agrees to start it. If it is
    ''' running, its stored window handle is shown maximized. If not, the user is asked first: on
    ''' Yes, the client is launched from AppPath with argument "A", and the thread blocks for 5000
    ''' ms before True is returned with no further check. No, or any exception, returns False.
    ''' </summary>
    Private Function check_DV_Before() As Boolean
        Try
            Dim objDV As clsDVIPC
            objDV = New clsDVIPC

            Dim strValue As Object
            Dim obj As Microsoft.Win32.RegistryKey
            check_DV_Before = False
            If (objDV.DOCSVAULT_exists) Then
                obj = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                strValue = obj.GetValue("DVHandle")
                ' DVHandle comes back from the registry as Object and is converted at run time to
                ' the Integer handle ShowWindow expects.
                ShowWindow(strValue, SW_SHOWMAXIMIZED)
                check_DV_Before = True
            Else
                If MsgBox("The Docsvault Professional needs to be started to perform this action. Do you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Docsvault") = MsgBoxResult.Yes Then
                    Dim Key As Microsoft.Win32.RegistryKey

                    Key = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)

                    Process.Start(Key.GetValue("AppPath").ToString() & "DVPro.exe", "A")
                    Threading.Thread.Sleep(5000)
                    check_DV_Before = True
                Else
                    check_DV_Before = False
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Asks the database whether a file is checked out: it reads CHECKOUTFLG for the row matching
    ''' the folder id and file name, and True only when the value is exactly 1. strDBLocation must
    ''' already have been set by IsConneted. Any exception is logged and the result stays False, and
    ''' the connection is closed in Finally whether or not the query ran.
    ''' </summary>
    Private Function IsCheckOut(ByVal folder As String, ByVal fname As String) As Boolean
        Dim chk As Short = 0
        Try
            Dim strName As String
            strName = System.Net.Dns.GetHostName()
            objDBOperation = New DBOperation.clsDBOperation("Server=" & strName & ";Database=" & strDBLocation & ";User=SYSDBA;Password=" & dbPwd)

            ' Single quotes in both values are doubled before being placed in the SQL text, so a
            ' file named O'Neil.docx is sent as O''Neil.docx.
            chk = CShort(objDBOperation.cmdExecuteScalar("select CHECKOUTFLG from container where container.folderid = '" & Replace(folder, "'", "''") & "' and container.filename = '" & Replace(fname, "'", "''") & "'", False))
            If (chk = 1) Then
                IsCheckOut = True
            Else
                IsCheckOut = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            objDBOperation.fbcon.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves the active workbook, document or presentation into a local checkout mirror of the
    ''' chosen vault folder, then sends the client "fullpath?arrIDPath(0)". All three hosts follow
    ''' the same order: connection test, client check, open-file check, picker, checkout path,
    ''' length limit, extension, checkout flag, SaveAs, message. Excel alone forces the culture,
    ''' deletes an existing file and collapses double backslashes.
    ''' </summary>
    Private Sub DocsSMBSave_Click(ByVal Ctrl As MSO.CommandBarButton, ByRef CancelDefault As Boolean) Handles DocsSMBSave.Click, DocsSMBSave_tlb.Click
        Dim strFileName As String
        Dim strFolderPath As String
        Dim strPath As String
        Dim objDV As clsDVIPC
        objDV = New clsDVIPC
        ' Each handler creates a new clsDVIPC and calls CreateWindowParam on it before anything
        ' else; setAndSendMessage is only called later on the same instance.
        objDV.CreateWindowParam()
        Dim frm As Openvault.frmOpenvault
        Dim thisculture As Globalization.CultureInfo
        Try
            Dim appname As String
            ' Must run before IsCheckOut below, because it is what loads strDBLocation.
            If Not IsConneted() Then
                Exit Sub
            End If
            appname = applicationObject.name.ToString()

            If appname = "Microsoft Excel" Then
                'check DV before open    
                If Not check_DV_Before() Then Exit Sub

                ' With no open workbook there is nothing to save, so the handler stops before
                ' showing the picker.
                If (applicationObject.Workbooks.count = 0) Then
                    XtraMessageBox.Show("Docsvault did not find any open file to save.", "DranoLia", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim objReg As Microsoft.Win32.RegistryKey
                Dim tempPath As String
                objReg = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)

                ' Picker arguments: registry user id, mode "ADDINS", and the active workbook name
                ' as default file name. After OK the handler reads frm.strFileName,
                ' frm.arrNamePath(0) and frm.arrIDPath(0).
                frm = New Openvault.frmOpenvault(objReg.GetValue("UserID").ToString(), "ADDINS", applicationObject.activeworkbook.Name, False, "*.msg", "DV", False)
                If (frm.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If

                If (getXml("checkoutpath") = "") Then
                    MsgBox("The checkout path specified in your settings could not be found on this computer. " & vbCrLf & "Please select a checkout path from the Tools>Options>CheckIn/Out dialog box in" & vbCrLf & "the main Docsvault window.", MsgBoxStyle.Information, "DranoLia")
                    Exit Sub
                End If

                strPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\"
                ' The folder is the checkout path up to and including its last backslash, plus the
                ' vault name path, plus a backslash. TrimStart with a character array strips every
                ' leading character in that set, not the literal prefix. If the name path is those
                ' letters followed by "\Finance" and the checkout path is "C:\Work\Out", the
                ' result is "C:\Work\\Finance\".
                strFolderPath = getXml("checkoutpath").Substring(0, getXml("checkoutpath").LastIndexOf("\") + 1) + "" + frm.arrNamePath(0).ToString.TrimStart("Docsvault".ToCharArray) & "\"

                ' The 255 check is made on the name before any extension is added, with an extra
                ' backslash counted.
                If (strFolderPath & "\" & frm.strFileName).Length > 255 Then
                    MsgBox("The specified path, file name, or both are too long. the fully qualified file name must be less than 260 characters, and the directory name must be less than 248 characters.", MsgBoxStyle.Critical, "DranoLia")
                    Exit Sub
                End If

                If Not System.IO.Directory.Exists(strFolderPath) Then
                    System.IO.Directory.CreateDirectory(strFolderPath)
                End If
                ' Above version 11, a name without ".xlsx" or ".xls" gets ".xlsx", so "Budget"
                ' becomes "Budget.xlsx" while "Budget.xls" is kept. On older hosts, anything not
                ' ending in ".xls" gets ".xls".
                If appVersion > 11 Then
                    If (Not frm.strFileName.EndsWith(".xlsx")) AndAlso (Not frm.strFileName.EndsWith(".xls")) Then
                        strFileName = frm.strFileName & ".xlsx"
                    Else
                        strFileName = frm.strFileName
                    End If
                Else
                    If (Not frm.strFileName.EndsWith(".xls")) Then
                        strFileName = frm.strFileName & ".xls"
                    Else
                        strFileName = frm.strFileName
                    End If
                End If
                thisculture = System.Threading.Thread.CurrentThread.CurrentCulture
                ' The culture is forced to en-US for the check-out lookup and the save. The
                ' previous culture is put back in Finally, on every exit.
                System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                ' The folder id is the last 10 characters of arrIDPath(0); for "F0000012345" (11
                ' characters) that is "0000012345". A shorter id makes Substring throw, which is
                ' logged.
                If IsCheckOut(frm.arrIDPath(0).ToString.Substring(frm.arrIDPath(0).ToString.Length - 10, 10), strFileName) Then
                    MsgBox("The file you are trying to overwrite is currently checked out and hence cannot be overwritten.", MsgBoxStyle.Information, "DranoLia")
                    Exit Sub
                End If
                tempPath = strFolderPath & strFileName

                ' Full paths of 218 characters or more are cut to their first 212, and then an
                ' extension is appended again. A 230-character path becomes 212 characters plus
                ' ".xlsx", 217 in all. The message then carries this shortened path.
                If (tempPath.Length >= 218) Then
                    tempPath = tempPath.Substring(0, 212)
                    If appVersion > 11 Then
                        tempPath = IIf(strFileName.EndsWith(".xlsx"), tempPath + ".xlsx", tempPath + ".xls")
                    Else
                        tempPath = tempPath + ".xls"
                    End If

                    ' In this branch the delete runs before alerts are turned off, so a failing
                    ' delete leaves DisplayAlerts unchanged; both steps' errors are swallowed.
                    Try
                        If (System.IO.File.Exists(tempPath)) Then
                            System.IO.File.Delete(tempPath)
                        End If
                        applicationObject.DisplayAlerts = False
                    Catch ex As Exception
                    End Try
                    applicationObject.ActiveWorkbook.SaveAs(tempPath)
                    applicationObject.DisplayAlerts = True
                    ' The client message is the saved file path, a "?", and the complete
                    ' arrIDPath(0), not just its 10-character tail.
                    objDV.setAndSendMessage(tempPath & "?" & frm.arrIDPath(0).ToString())
                Else
                    Try
                        applicationObject.DisplayAlerts = False
                        If (System.IO.File.Exists(tempPath)) Then
                            System.IO.File.Delete(tempPath)
                        End If
                    Catch ex As Exception
                    End Try
                    ' Only the part after the first two characters has "\\" collapsed, so a UNC
                    ' prefix such as \\server survives. The doubled separator from the example
                    ' above becomes "C:\Work\Finance\".
                    applicationObject.ActiveWorkbook.SaveAs(tempPath.Substring(0, 2) & tempPath.Substring(2).Replace("\\", "\"))
                    Try
                        applicationObject.DisplayAlerts = True
                    Catch ex As Exception
                    End Try
                    objDV.setAndSendMessage(strFolderPath & strFileName & "?" & frm.arrIDPath(0).ToString())
                End If

            ElseIf (appname = "Microsoft Word") Then
                'check DV before open
                If Not check_DV_Before() Then Exit Sub

                ' Word branch: same flow as Excel, but with no culture change, no delete of an
                ' existing file and no backslash collapse.
                If (applicationObject.Documents.count = 0) Then
                    XtraMessageBox.Show("Docsvault did not find any open file to save.", "DranoLia", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim objReg As Microsoft.Win32.RegistryKey
                objReg = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)

                frm = New Openvault.frmOpenvault(objReg.GetValue("UserID").ToString(), "ADDINS", applicationObject.activedocument.Name, False, "*.msg", "DV", False)

                If (frm.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If
                ' An empty checkout path setting stops the save before any folder is created.
                If (getXml("checkoutpath") = "") Then
                    MsgBox("The checkout path specified in your settings could not be found on this computer. " & vbCrLf & "Please select a checkout path from the Tools>Options>CheckIn/Out dialog box in" & vbCrLf & "the main Docsvault window.", MsgBoxStyle.Information, "DranoLia")
                    Exit Sub

                End If
                ' Built the same way as in the Excel branch, including the character-set trim of
                ' the vault name path.
                strFolderPath = getXml("checkoutpath").Substring(0, getXml("checkoutpath").LastIndexOf("\") + 1) + "" + frm.arrNamePath(0).ToString.TrimStart("Docsvault".ToCharArray) & "\"
                If (strFolderPath & "\" & frm.strFileName).Length > 255 Then
                    MsgBox("Character limit exceeded.", MsgBoxStyle.Critical, "ZenvaVan")
                    Exit Sub
                End If
                If Not System.IO.Directory.Exists(strFolderPath) Then
                    System.IO.Directory.CreateDirectory(strFolderPath)

                End If
                ' Above version 11, ".docx" is appended unless the name already ends in ".docx" or
                ' ".doc"; older hosts append ".doc" unless it is already present.
                If appVersion > 11 Then
                    If (Not frm.strFileName.EndsWith(".docx")) AndAlso (Not frm.strFileName.EndsWith(".doc")) Then
                        strFileName = frm.strFileName & ".docx"
                    Else
                        strFileName = frm.strFileName
                    End If
                Else
                    If (Not frm.strFileName.EndsWith(".doc")) Then
                        strFileName = frm.strFileName & ".doc"
                    Else
                        strFileName = frm.strFileName
                    End If
                End If

                ' Same 10-character folder id as in the Excel branch; a checked-out target stops
                ' the save with a message.
                If IsCheckOut(frm.arrIDPath(0).ToString.Substring(frm.arrIDPath(0).ToString.Length - 10, 10), strFileName) Then
                    MsgBox("The file you are trying to overwrite is currently checked out and hence cannot be overwritten.", MsgBoxStyle.Information, "DranoLia")
                    Exit Sub
                End If

                Dim tempName As String
                tempName = strFolderPath & strFileName
                ' Paths of 218 characters or more keep their first 212 and get ".docx" or ".doc"
                ' back, chosen by the ending of strFileName.
                If (tempName.Length >= 218) Then
                    tempName = tempName.Substring(0, 212)
                    If appVersion > 11 Then
                        tempName = IIf(strFileName.EndsWith(".docx"), tempName + ".docx", tempName + ".doc")
                    Else
                        tempName = tempName + ".doc"
                    End If
                    ' Alerts are off only around SaveAs, so an existing file with the same name is
                    ' replaced without a prompt.
                    applicationObject.DisplayAlerts = False

                    applicationObject.ActiveDocument.SaveAs(tempName)
                    applicationObject.DisplayAlerts = True
                    objDV.setAndSendMessage(tempName & "?" & frm.arrIDPath(0).ToString())

                Else
                    applicationObject.DisplayAlerts = False

                    applicationObject.ActiveDocument.SaveAs(strFolderPath & strFileName)
                    applicationObject.DisplayAlerts = True
                    objDV.setAndSendMessage(strFolderPath & strFileName & "?" & frm.arrIDPath(0).ToString())
                End If
                ' Marks the document as having no unsaved changes right after it was written to
                ' the checkout folder.
                CType(applicationObject, Word.Application).ActiveDocument.Saved = True

            ElseIf (appname = "Microsoft PowerPoint") Then
                'check DV before open
                If Not check_DV_Before() Then Exit Sub

                ' PowerPoint branch: same flow, but DisplayAlerts is never toggled and no existing
                ' file is deleted before SaveAs.
                If (applicationObject.Presentations.count = 0) Then
                    XtraMessageBox.Show("Docsvault did not find any open file to save.", "DranoLia", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim objReg As Microsoft.Win32.RegistryKey
                objReg = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)

                frm = New Openvault.frmOpenvault(objReg.GetValue("UserID").ToString(), "ADDINS", applicationObject.activepresentation.Name, False, "*.msg", "DV", False)

                If (frm.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If
                If (getXml("checkoutpath") = "") Then
                    MsgBox("The checkout path specified in your settings could not be found on this computer. " & vbCrLf & "Please select a checkout path from the Tools>Options>CheckIn/Out dialog box in" & vbCrLf & "the main Docsvault window.", MsgBoxStyle.Information, "DranoLia")
                    Exit Sub
                End If
                ' Same checkout-path-plus-trimmed-name-path construction as the other two hosts.
                strFolderPath = getXml("checkoutpath").Substring(0, getXml("checkoutpath").LastIndexOf("\") + 1) + "" + frm.arrNamePath(0).ToString.TrimStart("Docsvault".ToCharArray) & "\"

                If (strFolderPath & "\" & frm.strFileName).Length > 255 Then
                    MsgBox("Character limit exceeded.", MsgBoxStyle.Critical, "DranoLia")
                    Exit Sub
                End If
                If Not System.IO.Directory.Exists(strFolderPath) Then
                    System.IO.Directory.CreateDirectory(strFolderPath)

                End If
                ' Above version 11, ".pptx" is appended unless the name ends in ".pptx" or ".ppt";
                ' older hosts append ".ppt".
                If appVersion > 11 Then
                    If (Not frm.strFileName.EndsWith(".pptx")) AndAlso (Not frm.strFileName.EndsWith(".ppt")) Then
                        strFileName = frm.strFileName & ".pptx"
                    Else
                        strFileName = frm.strFileName
                    End If
                Else
                    If (Not frm.strFileName.EndsWith(".ppt")) Then
                        strFileName = frm.strFileName & ".ppt"
                    Else
                        strFileName = frm.strFileName
                    End If
                End If

                If IsCheckOut(frm.arrIDPath(0).ToString.Substring(frm.arrIDPath(0).ToString.Length - 10, 10), strFileName) Then
                    MsgBox("The file you are trying to overwrite is currently checked out and hence cannot be overwritten.", MsgBoxStyle.Information, "ZenvaVan")
                    Exit Sub
                End If
                Dim tempName As String
                tempName = strFolderPath & strFileName
                ' The same 218/212 cut as the other branches, followed by ".pptx" or ".ppt" from
                ' the ending of strFileName.
                If (tempName.Length >= 218) Then
                    tempName = tempName.Substring(0, 212)
                    If appVersion > 11 Then
                        tempName = IIf(strFileName.EndsWith(".pptx"), tempName + ".pptx", tempName + ".ppt")
                    Else
                        tempName = tempName + ".ppt"
                    End If
                    applicationObject.ActivePresentation.SaveAs(tempName)
                    objDV.setAndSendMessage(tempName & "?" & frm.arrIDPath(0).ToString())

                Else
                    applicationObject.ActivePresentation.SaveAs(strFolderPath & strFileName)
                    objDV.setAndSendMessage(strFolderPath & strFileName & "?" & frm.arrIDPath(0).ToString())
                End If


            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If


        Finally
            ' thisculture is captured only in the Excel branch, so Word and PowerPoint never
            ' change or restore the thread culture.
            If frm IsNot Nothing Then
                frm.Dispose()
            End If
            If thisculture IsNot Nothing Then
                Threading.Thread.CurrentThread.CurrentCulture = thisculture
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Saves chosen attachments of the selected Outlook items into the shared temp folder, then
    ''' sends the client "?_?" plus the target id. All attachments of every selected item go into a
    ''' table shown by frmSelectAttachement. Each chosen row comes back as a ';'-separated string
    ''' read as entry id, file name, attachment index and store id, and the message is reopened from
    ''' that entry id and store id before the attachment is written.
    ''' </summary>
    Private Sub btnSaveAttachments_Click(ByVal Ctrl As MSO.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSaveAttachments.Click, btnSaveAttachments_tlb.Click

        Dim selectedFolder As String = ""
        Dim AttachmentsTemp As New ArrayList
        Dim frm As Openvault.frmOpenvault
        Dim frmUD As frmSelectAttachement
        Dim objDV As clsDVIPC
        objDV = New clsDVIPC
        objDV.CreateWindowParam()
        Dim strTempPath As String
        Dim dt As System.Data.DataTable
        Dim selMailColumn As System.Data.DataColumn
        Dim nameColumn As System.Data.DataColumn
        Dim sizeColumn As System.Data.DataColumn
        Dim entryIDColumn As System.Data.DataColumn
        Dim attIDColumn As System.Data.DataColumn
        Dim mailNameColumn As System.Data.DataColumn
        Dim storeIDColumn As System.Data.DataColumn
        Dim strExtension As System.Data.DataColumn

        Try

            If Not IsConneted() Then
                Exit Sub
            End If
            If Not check_DV_Before() Then Exit Sub
            ' An empty selection stops with a message; otherwise only item 1 is checked to be a
            ' mail item, and the loop below wraps every selected item as mail.
            If (applicationObject.ActiveExplorer.Selection.Count = 0) Then


                MsgBox("Please select mail item to save", MsgBoxStyle.Information, "Docsvault")
                Exit Sub
            Else
                If Not TypeOf (applicationObject.ActiveExplorer.Selection.Item(1)) Is Outlook.MailItem Then

                    MsgBox("Please select mail item", MsgBoxStyle.Information, "Docsvault")
                    Exit Sub
                End If
            End If

            ' Column order matters: the loop fills columns 0 to 5 by index and the last two by
            ' name, and frmSelectAttachement.loadGrid receives this exact table.
            dt = New System.Data.DataTable("AttachmentData")

            selMailColumn = New System.Data.DataColumn("Selected")
            nameColumn = New System.Data.DataColumn("Attachment Name")
            sizeColumn = New System.Data.DataColumn("Size")
            entryIDColumn = New System.Data.DataColumn("EntryID")
            attIDColumn = New System.Data.DataColumn("AttachmentID")
            mailNameColumn = New System.Data.DataColumn("Mail Name")
            storeIDColumn = New System.Data.DataColumn("StoreId")
            strExtension = New System.Data.DataColumn("FileExtension")
            dt.Columns.Add(selMailColumn)
            dt.Columns.Add(nameColumn)
            dt.Columns.Add(sizeColumn)
            dt.Columns.Add(entryIDColumn)
            dt.Columns.Add(attIDColumn)
            dt.Columns.Add(mailNameColumn)
            dt.Columns.Add(storeIDColumn)
            dt.Columns.Add(strExtension)
            Dim mapiUtils As New Redemption.MAPIUtils()
            Dim myMailItems As Redemption.MessageItem

            Dim itmCounter2 As Integer = 1

            ' One row per attachment of every selected item. A single selected item with no
            ' attachments ends the handler silently; with several selected, items without
            ' attachments just add no rows.
            For mailItms As Integer = 1 To applicationObject.ActiveExplorer.Selection.Count
                myMailSafe = New Redemption.SafeMailItem()
                myMailSafe.Item = applicationObject.ActiveExplorer.Selection.Item(mailItms)
                If myMailSafe.Attachments.Count > 0 Then
                    For attCount As Integer = 1 To myMailSafe.Attachments.Count
                        Dim dr As System.Data.DataRow
                        dr = dt.NewRow()
                        dr.Item(0) = True
                        selectedFolder = myMailSafe.Attachments.Item(attCount).FileName
                        ' AttachmentsTemp holds every name seen across all selected items, and one
                        ' counter numbers repeats. Three attachments named "report.pdf" become
                        ' "report.pdf", "report_1.pdf" and "report_2.pdf". A generated name is not
                        ' rechecked against the list.
                        If AttachmentsTemp.Contains(selectedFolder) Then
                            selectedFolder = Path.GetFileNameWithoutExtension(selectedFolder) & "_" & itmCounter2 & Path.GetExtension(selectedFolder)
                            AttachmentsTemp.Add(selectedFolder)
                            itmCounter2 += 1
                        Else
                            AttachmentsTemp.Add(selectedFolder)
                        End If
                        Dim str As String
                        str = myMailSafe.EntryID
                        ' The grid shows the name without extension; the extension is kept
                        ' separately in FileExtension.
                        dr.Item(1) = Path.GetFileNameWithoutExtension(selectedFolder)
                        dr.Item(2) = myMailSafe.Attachments.Item(attCount).Size
                        dr.Item(3) = myMailSafe.EntryID
                        ' The attachment index is 1-based and is later passed back to
                        ' Attachments.Item to pick the same attachment.
                        dr.Item(4) = attCount
                        dr.Item(5) = myMailSafe.subject
                        dr.Item("StoreId") = myMailSafe.Parent.StoreID.ToString()
                        dr.Item("FileExtension") = Path.GetExtension(selectedFolder)
                        dt.Rows.Add(dr)
                    Next
                ElseIf applicationObject.ActiveExplorer.Selection.Count = 1 Then
                    Exit Sub

                End If
            Next


            Dim key As Microsoft.Win32.RegistryKey
            key = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
            Dim itmCounter As Integer = applicationObject.ActiveExplorer.Selection.Count
            selectedFolder = "Docsvault"

            ' Picker opened in mode "SCAN" with the fixed default name set just above and the
            ' multi-item flag True; only frm.arrIDPath(0) is used afterwards.
            frm = New Openvault.frmOpenvault(key.GetValue("UserID").ToString(), "SCAN", selectedFolder, True, "*.msg", "DV", True)
            If (frm.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If

            ' The shared temp folder "%TEMP%\Melranex\outlook\" is deleted and recreated on
            ' every run. When the client is notified it therefore holds only the files written
            ' below. The other Outlook save handlers use and clear the same folder.
            strTempPath = Path.GetTempPath & "Melranex\" & "outlook\"

            If Directory.Exists(strTempPath) Then
                Directory.Delete(strTempPath, True)
                Directory.CreateDirectory(strTempPath)
            Else
                Directory.CreateDirectory(strTempPath)
            End If

            Try
                System.IO.File.SetAttributes(strTempPath, FileAttributes.Normal)
            Catch ex As Exception

            End Try

            ' The attachment picker is shown only after the vault target was chosen and the temp
            ' folder was reset; cancelling it leaves the folder empty.
            frmUD = New frmSelectAttachement()
            frmUD.loadGrid(dt)

            If (frmUD.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If

            Dim myArrList As ArrayList
            myArrList = frmUD.getAttachementList
            If (myArrList.Count = 0) Then

                Exit Sub
            End If


            For i As Integer = 0 To myArrList.Count - 1

                Dim parts() As String = CType(myArrList.Item(i), String).Split(";")

                ' parts(0) is the entry id and parts(3) the store id, so MAPIUtils reopens the
                ' stored message rather than using the Outlook selection object.
                myMailItems = mapiUtils.GetItemFromID(parts(0), parts(3))

                ' A blank name is replaced by "Untitled Mail", which has no extension, so the file
                ' is written without one.
                If parts(1) = "" Then
                    parts(1) = "Untitled Mail"
                End If
                ' Only folder plus base name goes through nameLengthProblemSolver, and the
                ' extension is added afterwards. A 230-character base path is cut to 212 and
                ' ".pdf" appended, giving 216 characters.
                myMailItems.Attachments.Item(CInt(parts(2))).SaveAsFile(nameLengthProblemSolver(strTempPath & Path.GetFileNameWithoutExtension(parts(1))) & Path.GetExtension(parts(1)))

            Next

            ' Pending window messages are pumped before the client is notified of the target id.
            Application.DoEvents()
            objDV.setAndSendMessage("?_?" & frm.arrIDPath(0).ToString())

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        Finally
            If frmUD IsNot Nothing Then
                frmUD.Dispose()
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Same attachment flow as btnSaveAttachments_Click, but for the mail open in the active
    ''' inspector. The item is saved before its attachments are listed, and an item with no
    ''' attachments ends with a message naming its subject. Duplicate names are numbered with the
    ''' same counter scheme, starting at 1.
    ''' </summary>
    Private Sub btnSaveAttachmentsInspector_Click(ByVal Ctrl As MSO.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSaveAttachmentsInspector.Click
        Dim selectedFolder As String = ""
        Dim strTempPath As String
        Dim dt As System.Data.DataTable
        Dim selMailColumn As System.Data.DataColumn
        Dim nameColumn As System.Data.DataColumn
        Dim sizeColumn As System.Data.DataColumn
        Dim entryIDColumn As System.Data.DataColumn
        Dim attIDColumn As System.Data.DataColumn
        Dim mailNameColumn As System.Data.DataColumn
        Dim storeIDColumn As System.Data.DataColumn
        Dim strExtension As System.Data.DataColumn
        Dim attCount As Integer = 1
        Dim AttachmentsTemp As New ArrayList
        Dim frm As Openvault.frmOpenvault
        Dim frmUD As frmSelectAttachement
        Dim objDV As clsDVIPC
        objDV = New clsDVIPC
        objDV.CreateWindowParam()
        Try
            If Not IsConneted() Then
                Exit Sub
            End If

            If Not check_DV_Before() Then Exit Sub

            ' Non-mail items such as tasks or contacts open in an inspector stop here with a
            ' message.
            If Not TypeOf (applicationObject.activeInspector.currentItem) Is Outlook.MailItem Then
                MsgBox("This is not a mail item", MsgBoxStyle.Information, "Docsvault")
                Exit Sub

            End If

            dt = New System.Data.DataTable("AttachmentData")

            selMailColumn = New System.Data.DataColumn("Selected")
            nameColumn = New System.Data.DataColumn("Attachment Name")
            sizeColumn = New System.Data.DataColumn("Size")
            entryIDColumn = New System.Data.DataColumn("EntryID")
            attIDColumn = New System.Data.DataColumn("AttachmentID")
            mailNameColumn = New System.Data.DataColumn("Mail Name")
            storeIDColumn = New System.Data.DataColumn("StoreId")
            strExtension = New System.Data.DataColumn("FileExtension")
            dt.Columns.Add(selMailColumn)
            dt.Columns.Add(nameColumn)
            dt.Columns.Add(sizeColumn)
            dt.Columns.Add(entryIDColumn)
            dt.Columns.Add(attIDColumn)
            dt.Columns.Add(mailNameColumn)
            dt.Columns.Add(storeIDColumn)
            dt.Columns.Add(strExtension)
            Dim mapiUtils As New Redemption.MAPIUtils()
            Dim myMailItems As Redemption.MessageItem

            myMailSafe = New Redemption.SafeMailItem()
            myMailSafe.Item = applicationObject.activeInspector.currentItem
            ' The item is saved before its attachments are read. Any save failure ends the
            ' handler. A read-only window or the quoted MAPI error shows a message; other
            ' errors are logged.
            Try
                myMailSafe.Item.save()
            Catch ex As Exception
                If applicationObject.activeInspector.caption.ToString.EndsWith("Read-Only)") Or ex.Message = "Internal MAPI error: An invalid parameter was passed to a MAPI function. Contact your administrator." Then
                    MsgBox("You can not save attachments.", MsgBoxStyle.Information, "Docsvault")
                Else
                    WriteLog(ex.ToString())
                    If show_error Then
                        MsgBox(ex.ToString)
                    End If
                End If
                Exit Sub
            End Try

            ' Each attachment becomes one row with a 1-based index, in the same column layout the
            ' grid and the later Split expect.
            If myMailSafe.Attachments.Count > 0 Then
                For attIndex As Integer = 1 To myMailSafe.Attachments.Count

                    Dim dr As System.Data.DataRow
                    dr = dt.NewRow()
                    dr.Item(0) = True
                    selectedFolder = myMailSafe.Attachments.Item(attIndex).FileName
                    If AttachmentsTemp.Contains(selectedFolder) Then
                        selectedFolder = Path.GetFileNameWithoutExtension(selectedFolder) & "_" & attCount & Path.GetExtension(selectedFolder)
                        AttachmentsTemp.Add(selectedFolder)
                        attCount += 1
                    Else
                        AttachmentsTemp.Add(selectedFolder)
                    End If

                    Dim str As String
                    str = myMailSafe.EntryID
                    dr.Item(1) = Path.GetFileNameWithoutExtension(selectedFolder)
                    dr.Item(2) = myMailSafe.Attachments.Item(attIndex).Size
                    dr.Item(3) = myMailSafe.EntryID
                    dr.Item(4) = attIndex
                    dr.Item(5) = myMailSafe.subject
                    dr.Item("StoreId") = myMailSafe.Parent.StoreID.ToString()
                    dr.Item("FileExtension") = Path.GetExtension(selectedFolder)
                    dt.Rows.Add(dr)
                Next
            Else
                MsgBox("No Attachment Found in " & myMailSafe.subject, MsgBoxStyle.Information, "Save Attachment")
                Exit Sub

            End If

            Dim key As Microsoft.Win32.RegistryKey
            key = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)

            selectedFolder = "Docsvault"
            ' Same picker mode and fixed default name as the explorer attachment handler.
            frm = New Openvault.frmOpenvault(key.GetValue("UserID").ToString(), "SCAN", selectedFolder, True, "*.msg", "DV", True)
            If (frm.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If
            strTempPath = Path.GetTempPath & "Melranex\" & "outlook\"

            ' The shared temp folder is emptied and recreated after the vault target is chosen and
            ' before the attachment picker opens.
            If Directory.Exists(strTempPath) Then
                Directory.Delete(strTempPath, True)
                Directory.CreateDirectory(strTempPath)
            Else
                Directory.CreateDirectory(strTempPath)
            End If

            Try
                System.IO.File.SetAttributes(strTempPath, FileAttributes.Normal)
            Catch ex As Exception

            End Try

            frmUD = New frmSelectAttachement()
            frmUD.loadGrid(dt)

            If (frmUD.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If

            Dim myArrList As ArrayList
            myArrList = frmUD.getAttachementList
            If (myArrList.Count = 0) Then
                Exit Sub
            End If


            For i As Integer = 0 To myArrList.Count - 1
                Dim parts() As String = CStr(myArrList.Item(i)).Split(";")
                ' Reopened by entry id and store id so the saved copy of the item is the one whose
                ' attachments are written.
                myMailItems = mapiUtils.GetItemFromID(parts(0), parts(3))
                If parts(1) = "" Then
                    parts(1) = "Untitled Mail"
                End If
                myMailItems.Attachments.Item(CInt(parts(2))).SaveAsFile(nameLengthProblemSolver(strTempPath & Path.GetFileNameWithoutExtension(parts(1))) & Path.GetExtension(parts(1)))
            Next
            ' The message carries no file path, only the literal "?_?" followed by the full target
            ' id; the files are left in the shared temp folder.
            objDV.setAndSendMessage("?_?" & frm.arrIDPath(0).ToString())
        Catch ex As Exception

            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        Finally
            If frmUD IsNot Nothing Then
                frmUD.Dispose()
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Replaces each of the nine characters \ / : * ? &lt; &gt; | and double quote with a space, so
    ''' a subject can be used as a file name. "Re: Q1/Q2?" becomes "Re  Q1 Q2 " and length is
    ''' unchanged. If anything throws, it logs and returns Nothing.
    ''' </summary>
    Public Function changeString(ByVal strName As String) As String
        Try
            strName = Replace(strName, "\", " ")
            strName = Replace(strName, "/", " ")
            strName = Replace(strName, ":", " ")
            strName = Replace(strName, "*", " ")
            strName = Replace(strName, "?", " ")
            strName = Replace(strName, "<", " ")
            strName = Replace(strName, ">", " ")
            strName = Replace(strName, "|", " ")
            strName = Replace(strName, """", " ")
            changeString = strName
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Cuts any string of 218 or more characters to its first 212 and returns shorter strings
    ''' unchanged. A 240-character path comes back as 212, while 217 stays 217. Callers pass folder
    ''' plus base name and append the extension afterwards, so the result stays under 218 for
    ''' extensions up to five characters. A Nothing argument throws, is logged, and returns Nothing.
    ''' </summary>
    Private Function nameLengthProblemSolver(ByVal strToChkNModify As String) As String
        Try
            If strToChkNModify.Length >= 218 Then
                strToChkNModify = strToChkNModify.Substring(0, 212)
            End If
            nameLengthProblemSolver = strToChkNModify
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Saves each selected explorer item as a .msg file into the shared temp folder, then sends the
    ''' client "?_?" plus the target id. Mail, note, task, journal, contact and appointment items
    ''' each go through their own Redemption wrapper; any other item type is skipped without a
    ''' message. With one item, the name comes from the picker; with several, each item's cleaned
    ''' subject is used.
    ''' </summary>
    Private Sub btnSaveMail_Click(ByVal Ctrl As MSO.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSaveMail.Click, btnSaveMail_tlb.Click
        Dim strName As String = ""
        Dim strFOlderPath As String
        Dim objDV As clsDVIPC
        objDV = New clsDVIPC
        objDV.CreateWindowParam()
        Dim frm As Openvault.frmOpenvault
        Dim myKey As Microsoft.Win32.RegistryKey
        Dim chkDoubleClick As Integer
        Try
            If Not IsConneted() Then
                Exit Sub

            End If

            If Not check_DV_Before() Then
                Exit Sub
            End If

            myKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
            Try
                ' Reading the selection throws once the explorer is closed. That exact message
                ' ends the handler, while any other error here leaves the count at 0, which then
                ' shows the "select an item" prompt.
                chkDoubleClick = applicationObject.ActiveExplorer.Selection.Count
            Catch exEx As Exception
                If exEx.Message = "The Explorer has been closed and cannot be used for further operations. Review your code and restart Outlook." Then
                    Exit Sub
                End If
            End Try
            If (chkDoubleClick = 0) Then
                MsgBox("Please select an item to save", MsgBoxStyle.Information, "Docsvault")
                Exit Sub

            ElseIf chkDoubleClick > 1 Then
                strName = "Multiple Files Will Be Save By Their Mail Names"
                frm = New Openvault.frmOpenvault(myKey.GetValue("UserID").ToString(), "ADDINS_O", strName, True, "*.msg", "DV", False)
            Else
                ' For one item, the default name is the cleaned subject plus ".msg", and
                ' getExtensionString supplies the type-specific filter list.
                strName = changeString(applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick).Subject)
                frm = New Openvault.frmOpenvault(myKey.GetValue("UserID").ToString(), "ADDINS_O", strName & ".msg", False, getExtensionString(applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)), "DV", False)

            End If

            If (frm.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If

            strFOlderPath = Path.GetTempPath & "Melranex\" & "outlook\"
            ' Only a single selection uses the name typed in the picker; with several items,
            ' strName is replaced by each subject inside the loop.
            If chkDoubleClick = 1 Then
                strName = frm.strFileName
            End If

            If Directory.Exists(strFOlderPath) Then
                Directory.Delete(strFOlderPath, True)
                Directory.CreateDirectory(strFOlderPath)
            Else
                Directory.CreateDirectory(strFOlderPath)
            End If
            Try
                System.IO.File.SetAttributes(strFOlderPath, FileAttributes.Normal)
            Catch ex As Exception

            End Try

            Dim counter As Integer = 1
            Dim totMails As Integer
            totMails = applicationObject.ActiveExplorer.Selection.Count

            Dim arlTempMail As New ArrayList

            ' The count variable is reused as the 1-based selection index for the loop.
            For chkDoubleClick = counter To totMails
                If TypeOf (applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)) Is Outlook.MailItem Then
                    myMailSafe = New Redemption.SafeMailItem()
                    myMailSafe.Item = applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)
                    If applicationObject.ActiveExplorer.Selection.Count > 1 Then
                        strName = changeString(myMailSafe.Subject)
                    End If

                    ' arlTempMail makes names unique within one run: a repeat gets its selection
                    ' index appended before ".msg". Subjects "Weekly" on items 1 and 3 give
                    ' "Weekly.msg" and "Weekly3.msg". A picker name like "note.txt" does not end
                    ' in ".msg", so it becomes "note.txt.msg".
                    If (arlTempMail.Contains(strName) OrElse arlTempMail.Contains(strName & ".msg")) Then
                        arlTempMail.Add(strName & chkDoubleClick)
                        strName = strName & chkDoubleClick
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                    Else
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                        arlTempMail.Add(strName)
                    End If

                    ' The base name is length-limited through nameLengthProblemSolver and the
                    ' extension, always ".msg" here, is added back afterwards.
                    myMailSafe.SaveAs(nameLengthProblemSolver(strFOlderPath & Path.GetFileNameWithoutExtension(strName)) & Path.GetExtension(strName))

                ElseIf TypeOf (applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)) Is Outlook.NoteItem Then
                    myNoteSafe = New Redemption.SafePostItem()
                    myNoteSafe.Item = applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)
                    If applicationObject.ActiveExplorer.Selection.Count > 1 Then
                        strName = changeString(myNoteSafe.Subject)
                    End If
                    If (arlTempMail.Contains(strName) OrElse arlTempMail.Contains(strName & ".msg")) Then
                        arlTempMail.Add(strName & chkDoubleClick)
                        strName = strName & chkDoubleClick
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                    Else
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                        arlTempMail.Add(strName)
                    End If
                    myNoteSafe.SaveAs(nameLengthProblemSolver(strFOlderPath & Path.GetFileNameWithoutExtension(strName)) & Path.GetExtension(strName))
                    ' The type wrappers are cleared after each save so the next matching item gets
                    ' a new instance.
                    myNoteSafe = Nothing

                ElseIf TypeOf (applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)) Is Outlook.TaskItem Then
                    myTaskSafe = New Redemption.SafeTaskItem()
                    myTaskSafe.Item = applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)
                    If applicationObject.ActiveExplorer.Selection.Count > 1 Then
                        strName = changeString(myTaskSafe.Subject)
                    End If
                    If (arlTempMail.Contains(strName) OrElse arlTempMail.Contains(strName & ".msg")) Then
                        arlTempMail.Add(strName & chkDoubleClick)
                        strName = strName & chkDoubleClick
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                    Else
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                        arlTempMail.Add(strName)
                    End If
                    myTaskSafe.SaveAs(nameLengthProblemSolver(strFOlderPath & Path.GetFileNameWithoutExtension(strName)) & Path.GetExtension(strName))
                    myTaskSafe = Nothing

                ElseIf TypeOf (applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)) Is Outlook.JournalItem Then
                    myJournalSafe = New Redemption.SafeJournalItem()
                    myJournalSafe.Item = applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)
                    If applicationObject.ActiveExplorer.Selection.Count > 1 Then
                        strName = changeString(myJournalSafe.Subject)
                    End If
                    If (arlTempMail.Contains(strName) OrElse arlTempMail.Contains(strName & ".msg")) Then
                        arlTempMail.Add(strName & chkDoubleClick)
                        strName = strName & chkDoubleClick
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                    Else
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                        arlTempMail.Add(strName)
                    End If
                    myJournalSafe.SaveAs(nameLengthProblemSolver(strFOlderPath & Path.GetFileNameWithoutExtension(strName)) & Path.GetExtension(strName))
                    myJournalSafe = Nothing

                ElseIf TypeOf (applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)) Is Outlook.ContactItem Then
                    myContactSafe = New Redemption.SafeContactItem()
                    myContactSafe.Item = applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)
                    If applicationObject.ActiveExplorer.Selection.Count > 1 Then
                        strName = changeString(myContactSafe.Subject)
                    End If
                    If (arlTempMail.Contains(strName) OrElse arlTempMail.Contains(strName & ".msg")) Then
                        arlTempMail.Add(strName & chkDoubleClick)
                        strName = strName & chkDoubleClick
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                    Else
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                        arlTempMail.Add(strName)
                    End If
                    myContactSafe.SaveAs(nameLengthProblemSolver(strFOlderPath & Path.GetFileNameWithoutExtension(strName)) & Path.GetExtension(strName))
                    myContactSafe = Nothing

                ElseIf TypeOf (applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)) Is Outlook.AppointmentItem Then
                    myCalendarSafe = New Redemption.SafeAppointmentItem()
                    myCalendarSafe.Item = applicationObject.ActiveExplorer.Selection.Item(chkDoubleClick)
                    If applicationObject.ActiveExplorer.Selection.Count > 1 Then
                        strName = changeString(myCalendarSafe.Subject)
                    End If
                    If (arlTempMail.Contains(strName) OrElse arlTempMail.Contains(strName & ".msg")) Then
                        arlTempMail.Add(strName & chkDoubleClick)
                        strName = strName & chkDoubleClick
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                    Else
                        If Not strName.EndsWith(".msg") Then
                            strName = strName & ".msg"
                        End If
                        arlTempMail.Add(strName)
                    End If
                    myCalendarSafe.SaveAs(nameLengthProblemSolver(strFOlderPath & Path.GetFileNameWithoutExtension(strName)) & Path.GetExtension(strName))
                    myCalendarSafe = Nothing

                End If
            Next
            ' Pending window messages are pumped after all files are written and before the client
            ' is told the target id.
            Application.DoEvents()
            objDV.setAndSendMessage("?_?" & frm.arrIDPath(0).ToString())
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If


        Finally
            If frm IsNot Nothing Then
                frm.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Saves the item open in the active inspector into the shared temp folder in MSG format, then
    ''' sends the client "?_?" plus the target id. The picker offers the cleaned subject plus ".msg"
    ''' and the filter for the item's type. The item itself is saved before SaveAs; any failure of
    ''' that save ends the handler, but only the quoted message or a read-only window caption shows
    ''' a message.
    ''' </summary>
    Private Sub btnSaveMailInspector_Click(ByVal Ctrl As MSO.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSaveMailInspector.Click
        Dim strName As String = "default"
        Dim strFileName As String = ""
        Dim frm As Openvault.frmOpenvault
        Dim strPath As String
        Dim objDV As clsDVIPC
        objDV = New clsDVIPC
        objDV.CreateWindowParam()

        Try
            If Not IsConneted() Then
                Exit Sub
            End If

            If Not check_DV_Before() Then
                Exit Sub
            End If

            strFileName = applicationObject.activeInspector.currentItem.subject
            strFileName = changeString(strFileName)
            Dim myKey As Microsoft.Win32.RegistryKey
            myKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
            ' The extension list comes from the current item's type, so a contact offers ".vcf"
            ' and an appointment ".ics".
            frm = New Openvault.frmOpenvault(myKey.GetValue("UserID").ToString(), "ADDINS_O", strFileName & ".msg", False, getExtensionString(applicationObject.activeInspector.currentItem), "DV", False)

            If (frm.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If
            strPath = Path.GetTempPath & "Melranex\" & "outlook\"
            strFileName = frm.strFileName
            If Directory.Exists(strPath) Then
                Directory.Delete(strPath, True)
                Directory.CreateDirectory(strPath)
            Else
                Directory.CreateDirectory(strPath)
            End If

            Try
                System.IO.File.SetAttributes(strPath, FileAttributes.Normal)
            Catch ex As Exception

            End Try
            ' A local wrapper is used here, separate from the shared myMailSafe field.
            Dim myMailSafe As Redemption.SafeMailItem
            myMailSafe = New Redemption.SafeMailItem()
            myMailSafe.Item = applicationObject.activeInspector.currentItem
            Try
                myMailSafe.Item.save()
            Catch ex As Exception
                If ex.Message = "A resource is busy or you lack sufficient access rights or permissions." Or applicationObject.activeInspector.caption.ToString.EndsWith("Read-Only)") Then
                    MsgBox("A resource is busy or you lack sufficient access rights or permissions.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                Exit Sub
            End Try

            ' The extension typed in the picker is kept, or ".msg" is used when it has none.
            ' Either way, olMSG fixes the file format, so "Minutes" becomes "Minutes.msg" and
            ' "Minutes.txt" is written in MSG format under a .txt name.
            myMailSafe.SaveAs(nameLengthProblemSolver(strPath & Path.GetFileNameWithoutExtension(strFileName)) & IIf(Path.GetExtension(strFileName) = "", ".msg", Path.GetExtension(strFileName)), Outlook.OlSaveAsType.olMSG)
            objDV.setAndSendMessage("?_?" & frm.arrIDPath(0).ToString())

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            If frm IsNot Nothing Then
                frm.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds the ZenvaVan popup to the File menu of each new inspector. Each new inspector
    ''' reassigns the WithEvents button fields, so Click is hooked only on the buttons of the
    ''' latest inspector.
    ''' </summary>
    Private Sub allInspectors_NewInspector(ByVal Inspector As Outlook.Inspector) Handles allInspectors.NewInspector
        Dim i As Integer
        Try
            objInspector = Inspector

            ' Inspectors using the Word editor get no popup and leave the button fields as they
            ' were.
            If Inspector.IsWordMail() Then
                Exit Sub
            End If

            inspectorCmdBars = objInspector.CommandBars
            ' The popup goes into the File control of the inspector's "Menu Bar"; if either lookup
            ' fails, the error is logged and the window gets no popup.
            tempBar = inspectorCmdBars.Item("Menu Bar").Controls.Item("File")
            ' The loop walks backwards so that deleting a control does not shift the positions
            ' still to be checked; every popup with this caption is removed, not just the first.
            For i = tempBar.Controls.Count To 1 Step -1
                If tempBar.Controls.Item(i).Caption = "&ZenvaVan" Then

                    tempBar.Controls.Item(i).Delete()
                End If
            Next

            ' Inserted at position 5 of the File menu as a temporary popup.
            oPopupInspector = tempBar.Controls.Add(MSO.MsoControlType.msoControlPopup, 1, "", 5, True)
            With oPopupInspector
                .Caption = "&ZenvaVan"
                .Visible = True
                .Tag = "ZenvaVan_Inspector"
                .TooltipText = "Docsvault-Addin"
            End With

            ' The first button is added with default arguments, so it is permanent and appended;
            ' the attachments button below is added as temporary at position 2.
            btnSaveMailInspector = oPopupInspector.CommandBar.Controls.Add(MSO.MsoControlType.msoControlButton)
            With btnSaveMailInspector
                .Caption = "Save &Item"
                .Visible = True
                .Style = MSO.MsoButtonStyle.msoButtonIconAndCaption
                .Tag = "ZenvaVan_Inspector_Save_Mail"
                Try
                    .Picture = getImage("icoSaveItem.png")
                Catch icoex As Exception

                End Try

                .TooltipText = "Save Mail to ZenvaVan"
            End With

            btnSaveAttachmentsInspector = oPopupInspector.CommandBar.Controls.Add(MSO.MsoControlType.msoControlButton, 1, "", 2, True)
            With btnSaveAttachmentsInspector
                .Caption = "Save &Attachments"
                .Visible = True
                .Style = MSO.MsoButtonStyle.msoButtonIconAndCaption
                .Tag = "ZenvaVan_Inspector_Save_Attachements"
                .OnAction = "!<Inspector_Save_Mail>"

                Try
                    .Picture = getImage("icoSaveAtt.png")
                Catch icoex As Exception

                End Try

                .TooltipText = "Save Attachment to ZenvaVan"
            End With

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If


        End Try
    End Sub

    ''' <summary>
    ''' Enables the explorer buttons only while at least one item is selected; the item type is
    ''' checked later by the click handlers.
    ''' </summary>
    Private Sub myexplorer_SelectionChange() Handles myexplorer.SelectionChange
        Try
            ' If any of the four button fields is Nothing, setting Enabled throws and the error is
            ' logged; the buttons assigned before it keep their new state.
            Dim blnSelected As Boolean = myexplorer.Selection.Count > 0
            btnSaveMail.Enabled = blnSelected
            btnSaveAttachments.Enabled = blnSelected
            btnSaveMail_tlb.Enabled = blnSelected
            btnSaveAttachments_tlb.Enabled = blnSelected
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates a Redemption inspector, reads its WordEditor document and that document's
    ''' Application, and keeps all three only in locals; errors are logged.
    ''' </summary>
    Private Sub my_inspector_Activate() Handles my_inspector.Activate
        Try
            Dim wordInspector As Redemption.SafeInspector
            wordInspector = CreateObject("Redemption.SafeInspector")
            Dim doc As Word.Document
            doc = wordInspector.WordEditor
            Dim wordapp As Word.Application
            wordapp = doc.Application

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' When Word quits with no documents left, both Word buttons' runtime wrappers are released and
    ''' a collection is forced so their COM references are dropped.
    ''' </summary>
    Private Sub wordapp_Quit() Handles wordapp.Quit
        Try
            If CType(applicationObject, Word.Application).Documents.Count = 0 Then
                If ((Not (DocsSMBSave) Is Nothing)) Then
                    Marshal.ReleaseComObject(DocsSMBSave)
                End If
                If ((Not (DocsSMBSave_tlb) Is Nothing)) Then
                    Marshal.ReleaseComObject(DocsSMBSave_tlb)
                End If
                System.GC.Collect()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Maps the item's Outlook type to the extension list passed to the picker; every list starts
    ''' with "*.msg". A type not listed returns Nothing, and errors are logged.
    ''' </summary>
    Private Function getExtensionString(ByVal selectedItem As Object) As String
        Try


            If TypeOf (selectedItem) Is Outlook.MailItem Then
                getExtensionString = "*.msg,*.eml,*.htm,*.html,*.txt"
            ElseIf TypeOf (selectedItem) Is Outlook.NoteItem Then
                getExtensionString = "*.msg,*.oft,*.rtf,*txt"
            ElseIf TypeOf (selectedItem) Is Outlook.TaskItem Then
                getExtensionString = "*.msg,*.oft,*.rtf,*txt"
            ElseIf TypeOf (selectedItem) Is Outlook.JournalItem Then
                getExtensionString = "*.msg,*.rtf,*.oft,*.txt"
            ElseIf TypeOf (selectedItem) Is Outlook.ContactItem Then
                getExtensionString = "*.msg,*.oft,*.rtf,*.txt,*.vcf"
            ElseIf TypeOf (selectedItem) Is Outlook.AppointmentItem Then
                getExtensionString = "*.msg,*.ics,*.oft,*.vcs"
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Function


End Class
