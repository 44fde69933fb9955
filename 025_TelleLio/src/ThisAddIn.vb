' Outlook add-in code that lets the user send selected items, or their attachments, to an external
' desktop application. At startup it keeps the active explorer and the inspectors collection in
' WithEvents fields and adds a toolbar popup with two buttons. Each time an item or attachment
' context menu opens, it adds temporary entries of the same kind. A selection change enables or
' disables the toolbar buttons. A click writes each item as a .msg file, or each attachment, into
' one folder under the user's temp path, numbering duplicate names, and then sends a single
' '?'-separated message naming that folder, the files and their times. Before any save,
' check_DV_Before makes sure the external application is running and logged in, starting it and
' polling the registry if needed.
Imports System.IO
Imports GalbeRio
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Guid
Imports Office = Microsoft.Office.Core
Imports Outlook = Microsoft.Office.Interop.Outlook
<Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 System.Security.Permissions.PermissionSetAttribute(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.Outlook.OutlookAddIn
    ''' <summary>
    ''' Created in InitializeControls, bracketed by BeginInit/EndInit during data binding, and
    ''' disposed in OnShutdown before the base shutdown runs.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
    <System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
    Friend WithEvents Application As Microsoft.Office.Interop.Outlook.Application
    ''' <summary>
    ''' Win32 ShowWindow, used only to show the external application's window. Its handle is read
    ''' from the registry value DVHandle.
    ''' </summary>
    Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    ''' <summary>
    ''' Sends each ADSO/ADAF message to the external application and answers DOCSVAULT_exists for
    ''' check_DV_Before.
    ''' </summary>
    Public clsSendDVIPC As New DVProIPC.clsDVIPC
    Public clsRecieveIpc As New clsReceiveIPC
    ''' <summary>
    ''' Win32 show command for a maximized window, passed to ShowWindow in check_DV_Before.
    ''' </summary>
    Const SW_SHOWMAXIMIZED As Short = 3
    Public Selection As Microsoft.Office.Interop.Outlook.Selection
    ''' <summary>
    ''' Context-menu buttons, rebuilt each time an item menu opens. Since the fields are WithEvents,
    ''' each new assignment moves the Click wiring to the newest button.
    ''' </summary>
    Dim WithEvents PopUpSaveMail As Office.CommandBarButton
    Dim WithEvents PopUpSaveAttachments As Office.CommandBarButton
    Dim TLBZenvaVan As Office.CommandBarPopup
    ''' <summary>
    ''' Toolbar buttons, created once in CreateMenuItem and enabled or disabled by
    ''' currentExplorer_SelectionChange.
    ''' </summary>
    Dim WithEvents TlbPopUpSaveMail As Office.CommandBarButton
    Dim WithEvents TlbPopUpSaveAttachments As Office.CommandBarButton
    Dim OlStandardToolbar As Office.CommandBar
    ''' <summary>
    ''' Attachment context-menu button, replaced on every attachment menu display.
    ''' </summary>
    Dim WithEvents PopUPAttachment As Office.CommandBarButton
    ''' <summary>
    ''' Explorer captured at startup. Its SelectionChange drives the toolbar state, and the item
    ''' context menu reads its selection.
    ''' </summary>
    Dim WithEvents currentExplorer As Outlook.Explorer = Nothing
    Dim WithEvents currentInspector As Outlook.Inspectors = Nothing
    ''' <summary>
    ''' Hands the attachment selection from AttachmentContextMenuDisplay to PopUPAttachment_Click,
    ''' because the Click event only receives the button. It is cleared after a successful send.
    ''' </summary>
    Dim ArrAttchment As Outlook.AttachmentSelection
    ''' <summary>
    ''' Inspector most recently opened. It is held so its Close event can be handled, and released
    ''' there.
    ''' </summary>
    Dim WithEvents mailInspector As Outlook.Inspector

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub New()
        ' The two names identify this add-in's host item to the base OutlookAddIn.
        MyBase.New("AddIn", "ThisAddIn")
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' The Application must be fetched from the host before Globals.ThisAddIn is published,
        ' because later code reaches the host through Globals.ThisAddIn.Application.
        Me.Application = Me.GetHostItem(Of Microsoft.Office.Interop.Outlook.Application)(GetType(Microsoft.Office.Interop.Outlook.Application), "Application")
        Globals.ThisAddIn = Me
        System.Windows.Forms.Application.EnableVisualStyles()
        ' Cached data is filled first, then the task pane collection is created, before components
        ' and data. BeginInitialization relies on CustomTaskPanes already existing.
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub FinishInitialization()
        ' Raising startup here is what runs ThisAddIn_Startup.
        Me.OnStartup()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub InitializeDataBindings()
        ' BindToData runs between BeginInit and EndInit, so the add-in and its task panes treat
        ' binding as one batch.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeCachedData()
        ' With no data host there is nothing to fill.
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        ' Cached members are only filled from the host when the host's cache is already
        ' initialized; otherwise the fields keep their defaults.
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeData()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BindToData()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StartCaching(ByVal MemberName As String)
        ' These caching helpers all forward to the DataHost with this add-in as the owner.
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        ' The add-in begins first and the panes second. EndInitialization closes them in reverse
        ' order to keep the nesting.
        Me.CustomTaskPanes.BeginInit()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeControls()
        ' The collection is built against this add-in's item provider and host context under the
        ' member name CustomTaskPanes.
        Me.CustomTaskPanes = New Microsoft.Office.Tools.CustomTaskPaneCollection(Me.ItemProvider, Me.HostContext, "CustomTaskPanes", Me, "CustomTaskPanes")
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        ' Panes are disposed while the host is still available, before the base shutdown.
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub

    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' objApplication is set before CreateMenuItem runs, because CreateMenuItem enumerates
        ' objApplication.ActiveExplorer.CommandBars.
        objApplication = Application
        ' Both are stored in WithEvents fields so SelectionChange and NewInspector stay hooked for
        ' the add-in's lifetime.
        currentExplorer = Application.ActiveExplorer()
        currentInspector = Application.Inspectors
        ' When Outlook starts with no explorer window, no toolbar popup is built and the Tlb
        ' buttons stay Nothing.
        If Not Application.ActiveExplorer Is Nothing Then
            CreateMenuItem()
        End If
    End Sub
    Private Sub Application_ItemContextMenuDisplay(ByVal CommandBar As Microsoft.Office.Core.CommandBar, ByVal Selection As Microsoft.Office.Interop.Outlook.Selection) Handles Application.ItemContextMenuDisplay
        Dim objTextBox As Office.CommandBarPopup
        Dim objItem As Object
        Try
            ' The popup is inserted at position 3 of the menu being shown and marked temporary, so
            ' it belongs only to this showing of the menu.
            objTextBox = CommandBar.Controls.Add(Type:=Microsoft.Office.Core.MsoControlType.msoControlPopup, Before:=3, Temporary:=True)
            With objTextBox
                .Caption = "Save To &Docsvault"
                .BeginGroup = True
                .Visible = True
                .Tag = "Docsvault"
                .TooltipText = "Docsvault-Addin"
            End With

            'add menuitem to save 
            PopUpSaveMail = objTextBox.CommandBar.Controls.Add(Office.MsoControlType.msoControlButton)
            With PopUpSaveMail
                ' The caption comes from the first item of the explorer captured at startup. A
                ' task selection gives "Sa&ve Task"; a type GetItemTypeSB does not know leaves
                ' just "Sa&ve ".
                .Caption = "Sa&ve " & GetItemTypeSB(currentExplorer.Selection.Item(1))
                .Visible = True
                .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                .Tag = "DVPRO Save Item From RightClick"
                .TooltipText = "Save Mail to Docsvault"
                Try
                Catch ex1 As Exception
                End Try
            End With

            'add menuitem to save attachment
            PopUpSaveAttachments = objTextBox.CommandBar.Controls.Add(Office.MsoControlType.msoControlButton, 1, "", 2, True)
            ' Added at index 2 of the popup, so it follows the save button.
            With PopUpSaveAttachments
                .Caption = "Save &Attachments"
                .Visible = True
                .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                .Tag = "DVPRO Save Attachment From RightClick"
                .TooltipText = "Save Attachment to Docsvault"
                Try
                Catch ex1 As Exception
                End Try
            End With
            'enabling or disabling attachement menu according to curent selection
            If currentExplorer.Selection.Count > 0 Then
                ' Only the first selected item decides the attachments button. For example, if the
                ' first item is a mail with no attachments, the button is disabled even when a
                ' later selected mail has some.
                objItem = currentExplorer.Selection.Item(1)
                PopUpSaveMail.Enabled = True
                If TypeOf objItem Is Outlook.MailItem Then
                    ' Enabled when the mail has at least one attachment: a count of 2 gives True,
                    ' 0 gives False.
                    PopUpSaveAttachments.Enabled = IIf(CType(objItem, Microsoft.Office.Interop.Outlook.MailItem).Attachments.Count > 0, True, False)
                Else
                    PopUpSaveAttachments.Enabled = False
                End If
            Else
                PopUpSaveAttachments.Enabled = False
                PopUpSaveMail.Enabled = False
            End If
        Catch ex As Exception
            ' The handlers here write the exception text through WriteLog and show a message box
            ' only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub Application_AttachmentContextMenuDisplay(ByVal CommandBar As Microsoft.Office.Core.CommandBar, ByVal Attachments As Microsoft.Office.Interop.Outlook.AttachmentSelection) Handles Application.AttachmentContextMenuDisplay
        Try
            ' A single temporary button at position 3 of the attachment menu, rather than a popup.
            PopUPAttachment = CommandBar.Controls.Add(Type:=Microsoft.Office.Core.MsoControlType.msoControlButton, Before:=3, Temporary:=True)
            With PopUPAttachment
                .Caption = "Save To &Docsvault"
                .BeginGroup = True
                .Visible = True
                .Tag = "DVPRO Save Attachments From RightClick Attchment"
                .TooltipText = "Docsvault-Addin"
            End With
            ' Kept until the click, since only the selection known at display time describes what
            ' the user right-clicked.
            ArrAttchment = Attachments
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub Application_ContextMenuClose(ByVal ContextMenu As Microsoft.Office.Interop.Outlook.OlContextMenu) Handles Application.ContextMenuClose
        ' Clears the public Selection field whenever any context menu closes.
        Selection = Nothing
    End Sub
    'handling the change in selection of an explorer window 
    Private Sub currentExplorer_SelectionChange() Handles currentExplorer.SelectionChange
        Dim ObjAction As Outlook.Action
        Dim ObjItem As Object
        Dim ItemType As String
        Dim DVCount As Integer
        Try

            ' With nothing selected, both toolbar buttons are disabled in the Else branch.
            If currentExplorer.Selection.Count > 0 Then
                ObjItem = currentExplorer.Selection.Item(1)
                ItemType = GetItemTypeSB(ObjItem)
                If ItemType <> "" Then
                    ' The caption follows the first item, for example "Sa&ve Contact". An empty
                    ' type disables the save button.
                    TlbPopUpSaveMail.Caption = "Sa&ve " & ItemType
                    TlbPopUpSaveMail.Enabled = True
                Else
                    TlbPopUpSaveMail.Enabled = False
                End If
                ' The attachments button is only re-evaluated when the first selected item is a
                ' mail.
                If TypeOf ObjItem Is Outlook.MailItem Then
                    For DVCount = 1 To currentExplorer.Selection.Count
                        ObjItem = currentExplorer.Selection.Item(DVCount)
                        ' The scan stops at the first mail with attachments. For a selection of a
                        ' mail with none followed by a mail with two, the first pass sets False
                        ' and the second sets True and exits. Non-mail items set False.
                        TlbPopUpSaveAttachments.Enabled = If(TypeOf ObjItem Is Outlook.MailItem, CType(ObjItem, Microsoft.Office.Interop.Outlook.MailItem).Attachments.Count > 0, False)
                        If TlbPopUpSaveAttachments.Enabled = True Then
                            Exit For
                        End If
                    Next
                End If
            Else
                TlbPopUpSaveAttachments.Enabled = False
                TlbPopUpSaveMail.Enabled = False
            End If
        Catch excum As System.Runtime.InteropServices.COMException
            ' COM errors are cleared without logging, and the buttons keep whatever state they had
            ' reached.
            Err.Clear()
            excum = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Any other failure disables both toolbar buttons.
            TlbPopUpSaveAttachments.Enabled = False
            TlbPopUpSaveMail.Enabled = False
            If show_error = True Then MsgBox(ex.ToString)
        Finally
            ObjItem = Nothing
            ObjAction = Nothing
        End Try
    End Sub
    'Add-in menu when Item selected
    Private Sub MnuBtnSavemail_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles PopUpSaveMail.Click, TlbPopUpSaveMail.Click
        Dim tmpItemList As ArrayList
        Dim DVCount As Integer
        Try
            tmpItemList = New ArrayList
            ' Shared by the context-menu and toolbar save buttons. The 1-based COM selection is
            ' copied into a 0-based ArrayList, so SaveItemsToDocsvault indexes from 0.
            For DVCount = 1 To Globals.ThisAddIn.Application.ActiveExplorer.Selection.Count
                tmpItemList.Add(Globals.ThisAddIn.Application.ActiveExplorer.Selection.Item(DVCount))
            Next
            SaveItemsToDocsvault(tmpItemList)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        Finally
            tmpItemList = Nothing
        End Try
    End Sub
    Private Sub MnuBtnSaveAttachments_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles PopUpSaveAttachments.Click, TlbPopUpSaveAttachments.Click
        Dim tmpItemList As ArrayList
        Dim DVCount As Integer
        Try
            tmpItemList = New ArrayList
            For DVCount = 1 To Globals.ThisAddIn.Application.ActiveExplorer.Selection.Count
                tmpItemList.Add(Globals.ThisAddIn.Application.ActiveExplorer.Selection.Item(DVCount))
            Next
            ' Builds the same list as the mail click and hands it to SaveAttachmentToDocsvault,
            ' which skips non-mail entries.
            SaveAttachmentToDocsvault(tmpItemList)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub PopUPAttachment_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles PopUPAttachment.Click
        Dim Msg As String = ""
        Dim CPY_FILENAME_ADDITION As Integer
        Dim str As String
        Dim AttcStr As String = ""
        Dim tmpFileNameList As New ArrayList
        Dim TrgtPath As String
        Dim StrChkFileName As String
        Dim ReceivedTime As String
        Dim DVCount As Integer
        Dim ATTCount As Integer
        Try
            ' Leaves without saving when the external application is absent, declined, or not
            ' logged in.
            If check_DV_Before() = False Then Exit Sub
            ' The same folder under the user's temp path is used by all three save paths. It is
            ' created if missing.
            TrgtPath = System.IO.Path.GetTempPath() & "Docsvault\Addins\Dest\"
            If IO.Directory.Exists(TrgtPath) = False Then IO.Directory.CreateDirectory(TrgtPath)
            ' The attachment selection is a 1-based COM collection.
            For DVCount = 1 To ArrAttchment.Count
                ' Only the file-name part of each attachment's FileName is kept.
                str = IO.Path.GetFileName(ArrAttchment(DVCount).FileName)
                CPY_FILENAME_ADDITION = 1
                StrChkFileName = str
                ' Duplicate names within this click get a numbered suffix before the extension.
                ' Three attachments named a.pdf become a.pdf, a-1.pdf and a-2.pdf, because each
                ' check restarts at 1 and counts up past the names already taken.
                While tmpFileNameList.Contains(StrChkFileName)
                    StrChkFileName = IO.Path.GetFileNameWithoutExtension(str) & "-" & CPY_FILENAME_ADDITION & IO.Path.GetExtension(str)
                    CPY_FILENAME_ADDITION += 1
                End While
                ' The counter only moves off 1 when a clash was found, so an unclashed name is
                ' kept as it is.
                If CPY_FILENAME_ADDITION <> 1 Then str = StrChkFileName
                tmpFileNameList.Add(str)
                'storing the attachment with the proper name 
                ArrAttchment(DVCount).SaveAsFile(TrgtPath & str)

            Next
            str = ""
            ' Taken from the parent mail once and converted to a string. A parent that is not a
            ' MailItem makes the cast throw into the handler.
            ReceivedTime = CType(ArrAttchment.Parent, Outlook.MailItem).ReceivedTime
            'filename which is appended together
            For ATTCount = 0 To tmpFileNameList.Count - 1
                ' Each name and each time is followed by '<'. For two files the result is
                ' "a.pdf<a-1.pdf<" with the same received time repeated twice, so both lists have
                ' the same number of entries.
                str = str & tmpFileNameList.Item(ATTCount) & "<"
                AttcStr = AttcStr & ReceivedTime & "<"
            Next
            ' The fields are the command, folder, names, filter, times and a fixed token. Msg
            ' stays empty here, so the filter field is empty, unlike the "*.msg" and "*.*" sent by
            ' the other save paths.
            clsSendDVIPC.setAndSendMessage("ADSO?" & TrgtPath & "?" & str & "?" & Msg & "?" & AttcStr & "?" & "ZENVAVAN_TO_OUTLOOK", "MELRANEX_IDENTITY_PROF")
            ' Reached only when the send did not throw. After a failure the old selection stays
            ' set until the next attachment menu replaces it.
            ArrAttchment = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub currentInspector_NewInspector(ByVal Inspector As Microsoft.Office.Interop.Outlook.Inspector) Handles currentInspector.NewInspector
        Try
            mailInspector = Inspector
            ' The cast throws for an opened item that is not a mail, such as a contact. That lands
            ' in the handler and leaves blnAttachent as it was.
            If CType(mailInspector.CurrentItem, Outlook.MailItem).Attachments.Count > 0 Then
                blnAttachent = True
            Else
                blnAttachent = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)

        End Try
    End Sub
    Private Sub mailInspector_Close() Handles mailInspector.Close

        Try
            mailInspector = Nothing
            ' Dropping the reference and then forcing a collection and waiting for finalizers lets
            ' the wrapper for the closed inspector be finalized now rather than at a later
            ' collection.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub CreateMenuItem()
        Try
            ' This value is replaced by the loop below whenever the explorer has any command bars.
            OlStandardToolbar = Application.ActiveExplorer.CommandBars.ActiveMenuBar
            ' The field itself is the loop variable. When it matches, Exit For leaves it on the
            ' Standard bar.
            For Each OlStandardToolbar In objApplication.ActiveExplorer.CommandBars
                If OlStandardToolbar.Name = "Standard" Then
                    Exit For
                End If
                ' Clearing it after each mismatch means that, when no bar is named Standard, the
                ' field ends as Nothing and no popup is added.
                OlStandardToolbar = Nothing
            Next
            If Not OlStandardToolbar Is Nothing Then
                ' The popup and both buttons are added as temporary controls at the end of the
                ' Standard bar.
                TLBZenvaVan = OlStandardToolbar.Controls.Add(Office.MsoControlType.msoControlPopup, , "", , True)
                With TLBZenvaVan
                    .BeginGroup = True
                    .Caption = "Save To &Docsvault"
                    .Visible = True
                    .Tag = "Docsvault Toolbar"
                    .TooltipText = "Docsvault-Addin"
                End With
                'add menuitem to save the mail
                TlbPopUpSaveMail = TLBZenvaVan.Controls.Add(Office.MsoControlType.msoControlButton, , "", , True)
                With TlbPopUpSaveMail
                    .Caption = "Save &Items"
                    .Visible = True
                    .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                    .Tag = "DVPRO Save Mail From ToolBar"
                    .TooltipText = "Save Mail to Docsvault"
                    ' Both toolbar buttons start disabled until the first SelectionChange sets
                    ' them.
                    .Enabled = False
                    Try
                    Catch ex1 As Exception
                    End Try
                End With

                ' Added through the popup's own CommandBar, after the save button.
                TlbPopUpSaveAttachments = TLBZenvaVan.CommandBar.Controls.Add(Office.MsoControlType.msoControlButton, 1, "", , True)
                With TlbPopUpSaveAttachments
                    .Caption = "Save &Attachments"
                    .Visible = True
                    .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                    .Tag = "DVPRO Save Attachment From ToolBar"
                    .Enabled = False
                    .TooltipText = "Save Attachment to Docsvault"
                    Try
                    Catch ex1 As Exception
                    End Try
                End With
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub SaveItemsToDocsvault(ByVal SelectedItemArray As ArrayList)
        Dim ExtnToStore As String
        Dim tmpFileNameList As New ArrayList
        Dim StrFileName As String
        Dim FileNameInsert As Integer
        Dim FileNameAttch As String = ""
        Dim tmpStoreDir As String
        Dim ItmSelCount As Object
        Dim ChkFileName As String
        Dim DVCount As Integer
        Try
            If check_DV_Before() = False Then Exit Sub
            ' The check is made on the active explorer's selection, not on the list that was
            ' passed in.
            If Globals.ThisAddIn.Application.ActiveExplorer.Selection.Count = 0 Then
                MsgBox("Please select an item to save", MsgBoxStyle.Information, strDVTitleClient)
                Exit Sub
            End If
            ' Files from earlier saves already in this folder are not cleared here; SaveAs writes
            ' to the chosen name.
            tmpStoreDir = System.IO.Path.GetTempPath() & "Docsvault\Addins\Dest\"
            If IO.Directory.Exists(tmpStoreDir) = False Then IO.Directory.CreateDirectory(tmpStoreDir)
            'take the objects in the seelcted Array 
            For DVCount = 0 To SelectedItemArray.Count - 1
                ' Item properties are read late-bound, so each selected item must expose Subject
                ' and SaveAs, and ReceivedTime when it has no subject. An item lacking one throws
                ' and stops the whole save in the handler below. Files already written stay in the
                ' temporary folder.
                StrFileName = ModMain.changeString(SelectedItemArray(DVCount).Subject)
                ' A missing subject gives "No Subject - " followed by the received time, passed
                ' through changeString.
                If (StrFileName Is Nothing) Then
                    StrFileName = ModMain.changeString("No Subject - " & SelectedItemArray(DVCount).ReceivedTime)
                Else
                    ' A subject is trimmed, so " Hello " and "Hello" count as the same name in the
                    ' duplicate check.
                    StrFileName = StrFileName.ToString.Trim
                End If
                FileNameInsert = 1
                ChkFileName = StrFileName
                ' Numbering is checked on base names without ".msg". Subjects Report, Report and
                ' Report become Report, Report-1 and Report-2.
                While tmpFileNameList.Contains(ChkFileName)
                    ChkFileName = StrFileName & "-" & FileNameInsert
                    FileNameInsert += 1
                End While
                If FileNameInsert <> 1 Then StrFileName = ChkFileName
                ' The list keeps the base name. ".msg" is added to the file name below and again
                ' when the message is built.
                tmpFileNameList.Add(StrFileName.Trim)
                ' A name that already ends in ".msg" is not given a second extension when saved.
                If StrFileName.EndsWith(".msg") = False Then StrFileName = StrFileName & ".msg"
                ItmSelCount = SelectedItemArray(DVCount)
                ' Each item writes itself, late-bound, as tmpStoreDir plus the chosen name.
                ItmSelCount.SaveAs(tmpStoreDir & StrFileName)
                ' Only mail has ReceivedTime; a contact, task, note or appointment gives the time
                ' it was created.
                If TypeOf SelectedItemArray(DVCount) Is Outlook.MailItem Then
                    FileNameAttch = FileNameAttch & SelectedItemArray(DVCount).ReceivedTime & "<"
                Else
                    FileNameAttch = FileNameAttch & SelectedItemArray(DVCount).CreationTime & "<"
                End If
            Next
            StrFileName = ""
            For DVMailcount As Integer = 0 To tmpFileNameList.Count - 1
                ' The list Hello, Hello-1 becomes "Hello.msg<Hello-1.msg<".
                StrFileName = StrFileName & tmpFileNameList.Item(DVMailcount) & ".msg<"
            Next
            ExtnToStore = "*.msg"
            ' The same six '?'-separated fields as the attachment path, with "*.msg" as the filter
            ' and one time per item in FileNameAttch.
            clsSendDVIPC.setAndSendMessage("ADSO?" & tmpStoreDir & "?" & StrFileName & "?" & ExtnToStore & "?" & FileNameAttch & "?" & "ZENVAVAN_TO_OUTLOOK", "MELRANEX_IDENTITY_PROF")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Function manual_IsLoggedIn() As Boolean
        Try
            ' The LIn value under the application's LocalMachine key is polled until it reads
            ' "True", which returns True.
            While Not (Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True")
                System.Windows.Forms.Application.DoEvents()
                ' A value of "2" ends the wait with False.
                If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "2" Then
                    Return False
                End If
                ' The UI thread pumps messages once per pass and then blocks for 5 seconds. A
                ' login noticed just after a check is therefore seen up to 5 seconds later.
                System.Threading.Thread.Sleep(5000)
            End While
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
        End Try
    End Function
    Private Function check_DV_Before(Optional ByVal BlnCon As Boolean = False) As Boolean
        Try
            ' Presetting the result means a caught exception returns False, so the callers exit
            ' without saving.
            check_DV_Before = False
            ' The BlnCon path only reports the current state: no window is shown, no prompt
            ' appears and nothing is waited for. Each caller in this class uses the default False.
            If BlnCon = True Then
                If clsSendDVIPC.DOCSVAULT_exists("MELRANEX_IDENTITY_PROF") Then
                    If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True" Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
            ' When the application is found but not logged in, its window is shown maximized and
            ' the wait begins.
            If clsSendDVIPC.DOCSVAULT_exists("MELRANEX_IDENTITY_PROF") Then
                If Not (Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", False).GetValue("LIn") = "True") Then
                    ShowWindow(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Melranex\DVPRO", False).GetValue("DVHandle"), SW_SHOWMAXIMIZED)
                    ' LIn is reset to "False" before polling. A leftover "2" would otherwise end
                    ' manual_IsLoggedIn on its first pass.
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPRO", True).SetValue("LIn", "False")
                End If
                ' When LIn already reads "True", manual_IsLoggedIn returns True at once without
                ' looping.
                Return manual_IsLoggedIn()
            Else
                ' When the application is not found, the user is asked. Yes starts it, and No
                ' returns False.
                If MsgBox("The Docsvault Professional needs to be started to perform this action. Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, strDVTitleClient) = MsgBoxResult.Yes Then
                    Dim tmpReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Melranex\DVPRO", False)
                    ' AppPath is joined straight to "DVPro.exe", so the stored path must end in a
                    ' backslash. "A" is passed as the command-line argument, and the wait starts
                    ' right after launch.
                    System.Diagnostics.Process.Start(tmpReg.GetValue("AppPath").ToString & "DVPro.exe", "A") 'when user clicks yes from the dialog, starting DV and waiting for DV
                    ' Blocks until the newly started application sets LIn to "True" or "2".
                    Return manual_IsLoggedIn()
                Else
                    Return False 'user selects no, doing nothing here
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
    Public Function AttchFileFromDocsvault() As Boolean
        Try
            ' The message is only sent once check_DV_Before confirms the application is available.
            If check_DV_Before() = False Then Exit Function
            ' A single-field request carrying only the command and the fixed token. No files are
            ' written first.
            clsSendDVIPC.setAndSendMessage("ADAF?ZENVAVAN_TO_OUTLOOK", "MELRANEX_IDENTITY_PROF")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
    Public Sub SaveAttachmentToDocsvault(ByVal SyslectedItemArray As ArrayList)
        Dim strFilter As String
        Dim tmpFilenameList As New ArrayList
        Dim StrFileName As String
        Dim FileNameInsert As Integer
        Dim tmpAttchColl As Microsoft.Office.Interop.Outlook.Attachments
        Dim tmpMailItem As Microsoft.Office.Interop.Outlook.MailItem
        Dim FileNamestr As String = ""
        Dim tmpPath As String
        Dim chkFileName As String
        Dim DVMailcount As Integer
        Dim AttachCount As Integer
        Dim AttachmentsCount As Integer
        Try
            ' The same guard as the item save, followed by the checks below.
            If check_DV_Before() = False Then Exit Sub
            If Globals.ThisAddIn.Application.ActiveExplorer.Selection.Count = 0 Then
                MsgBox("Please select an item to save", MsgBoxStyle.Information, strDVTitleClient)
                Exit Sub
            End If
            ' The selection must start with a mail; only the mails in the passed list have their
            ' attachments saved, other items (a meeting request, a task) are passed over.
            If TypeOf Globals.ThisAddIn.Application.ActiveExplorer.Selection.Item(1) IsNot Outlook.MailItem Then
                MsgBox("Please select mail item", MsgBoxStyle.Information, strDVTitleClient)
                Exit Sub
            End If
            ' Shares its folder with the other save paths.
            tmpPath = System.IO.Path.GetTempPath() & "Docsvault\Addins\Dest\"
            If IO.Directory.Exists(tmpPath) = False Then IO.Directory.CreateDirectory(tmpPath)
            For DVMailcount = 0 To SyslectedItemArray.Count - 1
                ' Items that are not MailItem are skipped without a message.
                If TypeOf SyslectedItemArray(DVMailcount) IsNot Outlook.MailItem Then Continue For
                tmpMailItem = SyslectedItemArray(DVMailcount)
                tmpAttchColl = tmpMailItem.Attachments
                ' Attachments are 1-based. A mail with none adds nothing.
                For AttachCount = 1 To tmpAttchColl.Count
                    StrFileName = IO.Path.GetFileName(tmpAttchColl(AttachCount).FileName)
                    FileNameInsert = 1
                    chkFileName = StrFileName
                    ' Numbering spans all mails in this click, so two mails that each carry
                    ' report.pdf give report.pdf and report-1.pdf.
                    While tmpFilenameList.Contains(chkFileName)
                        chkFileName = IO.Path.GetFileNameWithoutExtension(StrFileName) & "-" & FileNameInsert & IO.Path.GetExtension(StrFileName)
                        FileNameInsert += 1
                    End While
                    If FileNameInsert <> 1 Then StrFileName = chkFileName
                    tmpFilenameList.Add(StrFileName)
                    'storing the attachment with the proper name 
                    tmpMailItem.Attachments.Item(AttachCount).SaveAsFile(tmpPath & StrFileName)
                    ' One time is added per attachment. A mail with three attachments adds its
                    ' ReceivedTime three times, keeping the times aligned with the names.
                    FileNamestr = FileNamestr & SyslectedItemArray(DVMailcount).ReceivedTime & "<"
                Next
            Next
            StrFileName = ""
            For AttachmentsCount = 0 To tmpFilenameList.Count - 1
                ' Each saved name is followed by '<', in the order the files were written.
                StrFileName = StrFileName & tmpFilenameList.Item(AttachmentsCount) & "<"
            Next
            strFilter = "*.*"
            ' Sent with "*.*" as the filter field.
            clsSendDVIPC.setAndSendMessage("ADSO?" & tmpPath & "?" & StrFileName & "?" & strFilter & "?" & FileNamestr & "?" & "ZENVAVAN_TO_OUTLOOK", "MELRANEX_IDENTITY_PROF")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Gives the word used in the save captions. Types not tested here, such as a meeting request,
    ''' return "". A caught exception returns Nothing, because the Catch has no Return.
    ''' </summary>
    Private Function GetItemTypeSB(ByVal ObjItem As Object) As String
        Try
            If TypeOf ObjItem Is Outlook.MailItem Then
                Return "Mail"
            ElseIf TypeOf ObjItem Is Outlook.TaskItem Then
                Return "Task"
            ElseIf TypeOf ObjItem Is Outlook.ContactItem Then
                Return "Contact"
            ElseIf TypeOf ObjItem Is Outlook.JournalItem Then
                Return "Journal"
            ElseIf TypeOf ObjItem Is Outlook.NoteItem Then
                Return "Note"
            ElseIf TypeOf ObjItem Is Outlook.AppointmentItem Then
                Return "Appointment"
            End If
            ' An empty result makes the toolbar save button disabled in
            ' currentExplorer_SelectionChange.
            Return ""
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

End Class
