Imports Microsoft.Win32
Imports System.IO
Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools
Imports System.Runtime.InteropServices

''' <summary>
''' A hidden native window that receives WM_COPYDATA strings from another process and splits them on
''' "|". It acts on the open PowerPoint presentations, sets the ribbon buttons to match, and keeps
''' ModMain's checkout and open-document tables up to date.
''' </summary>
Public Class clsReceiveIPC
    Inherits NativeWindow
    Implements IDisposable


#Region "variabledeclaration"
    Dim extenTion As String = "tmp"
    Dim sendPath As String = ""
    Dim idpath As String
    ''' <summary>
    ''' Holds the fields of the message received most recently and is overwritten on each
    ''' WM_COPYDATA. Index 0 is the command tag, such as "DVSV".
    ''' </summary>
    Dim arrMessage As String()

    ' Define the WM_COPYDATA window message constant.
    Private Const WM_COPYDATA As Integer = 74
    Private Const WM_CLOSE As Integer = 16
    Private Const WM_DESTROY As Integer = 2

    'includes several integers that are used to transfer a string
    Private Structure CopyData
        ''' <summary>
        ''' The field order and types mirror the Win32 COPYDATASTRUCT, so GetLParam can marshal the
        ''' structure that m.LParam points to. cbData is a byte count and lpData points at the
        ''' sender's characters.
        ''' </summary>
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure
#End Region


    ' ================================================
    ' clsReceiveIPC.New
    ' ================================================
    ' description:  Default Sub New constructor.
    ' parameters:   None.
    ' return value: None. 
    ' ================================================
    Public Sub New()
        'CLEAR ANY EXISTING WINDOW HANDLE
        Me.ReleaseHandle()
        ' Create the new window parameters.
        Dim _params As New CreateParams()
        ' The window takes the same caption that outgoing ADCI messages name as their sender.
        _params.Caption = DVPRO_MESSAGEFROM
        ' Create the window and obtain its handle.
        Me.CreateHandle(_params)
    End Sub
#Region "PASS"
    ' ================================================
    ' clsReceiveIPC.WndProc
    ' ================================================
    ' description:  Overrides the default WndProc.
    ' parameters:   m - CPL window message object.
    ' return value: None. 
    ' ================================================
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Declare our COPYDATASTRUCT
        Dim cd As CopyData
        Dim st As String
        Dim checkOutUID_F As String
        Dim checkOutFilePath_F As String
        ' A message with too few fields raises IndexOutOfRangeException on arrMessage. That
        ' exception is caught below, so nothing escapes the window procedure and base processing
        ' still runs.
        Try


            Select Case m.Msg
                Case WM_DESTROY
                    ' WM_DESTROY is only logged to debug output here. It still reaches the base
                    ' WndProc.
                    System.Diagnostics.Debug.WriteLine(CInt(m.LParam))
                Case WM_COPYDATA 'Received data as a Windows message
                    ' cbData counts bytes, so it is divided by the system character size to get a
                    ' length in characters. For example, a 24-byte payload on a 2-byte-character
                    ' system gives 12 characters.
                    st = "" 'Clear old string

                    'Copy data from lPara into our own CopyData object
                    cd = CType(m.GetLParam(GetType(CopyData)), CopyData)

                    'Convert data to string
                    st = Marshal.PtrToStringAuto(cd.lpData, cd.cbData \ Marshal.SystemDefaultCharSize)
                    ' Save-as message fields: |sourceFullName|targetPath|storedValue|flag|mode.
                    ' For example, "DVSV|C:\a\x.pptx|C:\b\x.pptx|U1|1|SN" saves x.pptx into C:\b,
                    ' records it under U1, and then asks for an SN check-in.
                    If (st.StartsWith("DVSV|")) Then   '1
                        'handled save as
                        arrMessage = st.Split("|")
                        ' Only flag "1" acts. The presentation whose FullName exactly equals field
                        ' 1 (case-sensitive) is the one saved.
                        If arrMessage(4) = "1" Then
                            ' The Presentations collection is 1-based, so the loop runs from 1 to
                            ' Count and does nothing when no presentation is open.
                            For i As Integer = 1 To Globals.ThisAddIn.Application.Presentations.Count
                                If arrMessage(1) = Globals.ThisAddIn.Application.Presentations.Item(i).FullName Then

                                    ' Creates the target folder before SaveAs. CreateDirectory
                                    ' does nothing if the folder already exists.
                                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(arrMessage(2)))
                                    Globals.ThisAddIn.Application.Presentations.Item(i).SaveAs(arrMessage(2).ToString(), PowerPoint.PpSaveAsFileType.ppSaveAsDefault, -2)

                                    ' The new path is now recorded as checked out, so the ribbon
                                    ' switches to the checked-out state with Save disabled.
                                    AddHashTableData(ArrCheckOutDocument, arrMessage(2).ToString(), arrMessage(3))
                                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True

                                    ' When the source path contains this folder fragment, the
                                    ' source file is deleted once its copy has been saved under
                                    ' the new path.
                                    If arrMessage(1).Contains("Melranex\Addins\Src") = True Then
                                        System.IO.File.Delete(arrMessage(1))
                                    End If
                                    If (arrMessage(5) = "SN") Then
                                        ' The value is looked up under the source path in field 1,
                                        ' not under the target path added above. It is Nothing,
                                        ' which concatenates as an empty string, unless the source
                                        ' path itself was recorded. The outgoing message uses "?"
                                        ' as its separator.
                                        checkOutUID_F = ArrCheckOutDocument.Item(arrMessage(1))
                                        checkOutFilePath_F = arrMessage(1)
                                        Globals.ThisAddIn.clsSendDVIPC.setAndSendMessage("ADCI?" & checkOutFilePath_F & "?" & checkOutUID_F & "?SN?" & DVPRO_MESSAGEFROM, MELRANEX_IDENTITY_PRO)
                                    End If

                                    ' Stops at the first match, so only one presentation is saved.
                                    Exit For
                                End If
                            Next
                        End If
                    ElseIf (st.StartsWith("DVCI|")) Then '2
                        'handled CHECKIN
                        arrMessage = st.Split("|")
                        'CI IF UPOAD IS SUCCESS THEN DELETE LOCAL FILE FROM SYSTEM

                        If arrMessage(1) = "1" Then
                            ''IF ARRMESSAGE(1) IS 1 ,FILE IS CHECKED IN
                            If (arrMessage(3) = "SN") Then
                                'SN AND DISABLEALLOWED TRUE AND SAVE FALSE
                                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                                ' A successful SN check-in leaves Check In and Undo Checkout
                                ' enabled and Save disabled. As in every successful check-in, the
                                ' path is removed from the checkout table afterward.
                                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                            Else
                                'CI;DISABLE ALL OPERATION AND SAVE= TRUE CASE OF MULTIPLE DOCUMENT SAVING
                                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                                ' Any mode other than SN clears every check-in action.
                                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                                ' Save is offered only while at least one presentation remains
                                ' open.
                                If Globals.ThisAddIn.Application.Presentations.Count > 0 Then
                                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                                Else
                                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                                End If
                            End If
                            'REMOVE HASH TABLE DATA OUT
                            RemoveHashTableData(ArrCheckOutDocument, arrMessage(2).ToString())
                        Else
                            ' A failed check-in (status other than "1") disables the check-in
                            ' actions but leaves the checkout table entry and the Save button as
                            ' they were.
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                        End If
                    ElseIf (st.StartsWith("DVUC|")) Then '3
                        'handle UNDOCHECKOUT
                        arrMessage = st.Split("|")
                        'UNDOCHECKOUT FILE PROTOCOL(DVUC)  '1|SUCCESS/FAILED
                        '|usrid|filepath

                        If arrMessage(1) = "1" Then
                            'FILE IS MADE DEFAULT AT SERVER SIDE.
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                            ' A nonzero Count converts to True, so Save is enabled only while at
                            ' least one presentation is open. After that, field 2 is removed from
                            ' the checkout table.
                            If Globals.ThisAddIn.Application.Presentations.Count Then
                                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                            Else
                                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                            End If
                            'REMOVE HASHTABLE DATA OUT
                            RemoveHashTableData(ArrCheckOutDocument, arrMessage(2))
                        Else
                            ' On failure, both buttons are disabled but the checkout table entry
                            ' is kept.
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                        End If
                    ElseIf (st.StartsWith("DVCO|")) Then '4
                        ' Checkout message fields:
                        ' |status|path|storedValue|replaceFlag|oldPath|openMode. For example,
                        ' "DVCO|1|C:\w\b.pptx|U2|1|C:\w\a.pptx|ALLREADYCHECKOUT" records b under
                        ' U2, closes a if it is open, and opens b only when it is not already
                        ' open. A status other than "1" changes nothing.
                        arrMessage = st.Split("|")
                        'CHECKOUT FILE PROTOCOL(DVCO)  '1|SUCCESS/FAILED
                        '(|CHECKOUTUSERID|COMPLETEFILEPATH|FILE_MODIFED_DATE|USERNAME)
                        '(USERID, PATH, DATE OF LAST MODIFICAITON, USERNAME)

                        'ADD FILE IN HASH<FILEPATH,USERID>
                        If (arrMessage(1) = "1") Then
                            'SUCCESS CHECK OUT
                            AddHashTableData(ArrCheckOutDocument, arrMessage(2).ToString(), arrMessage(3))
                            'SUCCESS CASE, CHECK CASE OF ODER SAVE
                            If Not arrMessage(4) = "0" Then
                                'AS arrMessage(4) IS NOT ZERO
                                'OLD FILE SHOULD BE CLOSED

                                For i As Integer = 1 To Globals.ThisAddIn.Application.Presentations.Count
                                    ' The match is an exact, case-sensitive comparison of
                                    ' FullName. The closed path is removed from the open-document
                                    ' table, not from the checkout table.
                                    If Globals.ThisAddIn.Application.Presentations.Item(i).FullName = arrMessage(5).ToString() Then
                                        Globals.ThisAddIn.Application.Presentations.Item(i).Close()
                                        'REMOVE OLD FILE DATA FROM HASH TABLE
                                        RemoveHashTableData(ArrOpenDocument, arrMessage(5).ToString())
                                        Exit For
                                    End If
                                Next

                            End If
                            'OPEN FILE IN NEW  CASE OF CHECKOUT
                            If arrMessage(6) = "ALLREADYCHECKOUT" Then
                                Dim FileOpend As Boolean
                                For K As Integer = 1 To Globals.ThisAddIn.Application.Presentations.Count
                                    ' Unlike the other matches, this comparison ignores case, so
                                    ' an open presentation whose path differs only in letter case
                                    ' counts as already open.
                                    If Globals.ThisAddIn.Application.Presentations.Item(K).FullName.ToLower = arrMessage(2).ToString().ToLower Then

                                        FileOpend = True
                                        Exit For
                                    End If
                                Next

                                ' FileOpend starts as False, so the file is opened when no open
                                ' presentation matches.
                                If Not FileOpend Then
                                    Globals.ThisAddIn.Application.Presentations.Open(arrMessage(2).ToString())
                                End If
                            Else

                                ' Any other open mode opens the path unconditionally, even if it
                                ' is already open.
                                Globals.ThisAddIn.Application.Presentations.Open(arrMessage(2).ToString())
                            End If
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
                            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                        End If
                    ElseIf (st.StartsWith("DVVF|")) Then '5
                        'handled edit

                        arrMessage = st.Split("|")

                        ' View message fields: |status|path|storedValue|inUse. On success, the
                        ' path is recorded in the open-document table.
                        If arrMessage(1) = "1" Then

                            AddHashTableData(ArrOpenDocument, arrMessage(2).ToString(), arrMessage(3))

                            If arrMessage(4) = "INUSE" Then
                                'If Already Open
                                For i As Integer = 1 To Globals.ThisAddIn.Application.Presentations.Count
                                    If Globals.ThisAddIn.Application.Presentations.Item(i).FullName = arrMessage(2).ToString Then
                                        Exit For
                                    End If
                                Next
                            Else
                                ' The file is opened as an untitled presentation, so it is not
                                ' tied to its file path when saved.
                                Globals.ThisAddIn.Application.Presentations.Open(arrMessage(2).ToString(), Untitled:=MsoTriState.msoTrue)
                                For i As Integer = 1 To Globals.ThisAddIn.Application.Presentations.Count
                                    If Globals.ThisAddIn.Application.Presentations.Item(i).Name.ToLower = Path.GetFileNameWithoutExtension(arrMessage(2).ToString()).ToLower Then
                                        Exit For
                                    End If
                                Next

                            End If
                            ' The view state enables only Save and disables every check-in action.
                            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                        End If

                    End If

            End Select 'End of select
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        ' The base WndProc runs for every message once the Try block finishes, including messages
        ' handled above and messages whose handling threw.
        MyBase.WndProc(m)
    End Sub
#End Region
    ' ================================================
    ' clsReceiveIPC.Dispose
    ' ================================================
    ' description:  Disposes of the window resources.
    ' parameters:   None.
    ' return value: None. 
    ' ================================================
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The handle is zero once destroyed, so a second Dispose call does not try to destroy it
        ' again.
        If Not Me.Handle.Equals(IntPtr.Zero) Then
            Me.DestroyHandle()
        End If

    End Sub
End Class
