' Lets this process find another top-level window by its caption and send it a text string through
' WM_COPYDATA. The class is itself a NativeWindow: CreateWindowParam gives it a window captioned
' with the add-in identity, and that window's handle goes out as the sender in each message.
' setAndSendMessage stores a trimmed string in messageADDIN, and sendToDVSMB then sends it to the
' window found by GET_HANDLE_DV_SMB. The properties also register named per-application window
' messages, but the sending path here uses only WM_COPYDATA.
Imports System.Runtime.InteropServices

Public Class clsDVIPC
    Inherits NativeWindow
    Implements IDisposable
    Dim messageFlag As Boolean = False
    ''' <summary>
    ''' Text waiting to be sent; sendToDVSMB clears it only after a receiver window was found, so
    ''' otherwise it stays for a later call.
    ''' </summary>
    Dim messageADDIN As String = ""
    Dim appObj As Object
    Dim objConnect As Connect

    ''' <summary>
    ''' Window captions, not class names: the first is searched for with FindWindow, the second is
    ''' given to this object's own window.
    ''' </summary>
    Const DOCSVAULT_IDENTITY_SMB As String = "MELRANEX_IDENTITY_PROF"
    Const DOCSVAULT_IDENTITY_ADDIN As String = "DOCSVAULT_IDENTITY_ADDINPROF"
    Const MESSAGE_FOR_DV_WORD As String = "MESSAGE_TWO_WORD"
    Const MESSAGE_FOR_DV_EXCEL As String = "MESSAGE_TWO_EXCEL"
    Const MESSAGE_FOR_DV_POWERPOINT As String = "MESSAGE_TWO_POWERPOINT"
    Const MESSAGE_FOR_DV_OUTLOOK As String = "MESSAGE_TWO_OUTLOOK"
    ''' <summary>
    ''' WM_COPYDATA tells the system to copy the CopyData block and its buffer into the receiving
    ''' process, so a pointer from this process can be used there.
    ''' </summary>
    Private Const WM_COPYDATA As Integer = &H4A
    Public Structure OfficeObject
        Public objApplicationObject As Object
    End Structure
    <System.Runtime.InteropServices.DllImport("user32", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
Private Shared Function SendMessage( _
 ByVal hWnd As System.IntPtr, _
 ByVal Msg As Integer, _
 ByVal wParam As System.IntPtr, _
 ByRef lParam As CopyData) As Boolean
    End Function
    Private Structure CopyData

        Public dwData As IntPtr

        Public cbData As Integer

        Public lpData As IntPtr

    End Structure
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" _
  (ByVal hwnd As System.IntPtr, ByVal wMsg _
   As System.Int32, ByVal wParam As System.IntPtr, ByRef lParam _
   As CopyData) As Int32
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' Looks up the window on every read, so it returns IntPtr.Zero whenever no window with that
    ''' exact caption exists at that moment.
    ''' </summary>
    Public ReadOnly Property GET_HANDLE_DV_SMB() As IntPtr

        Get
            Return FindWindow(Nothing, DOCSVAULT_IDENTITY_SMB)
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGE_WORD() As IntPtr
        Get
            Static msgWord As IntPtr
            If IntPtr.Zero.Equals(ADDIN_TO_SMB_MESSAGE_WORD) Then
                msgWord = RegisterWindowMessage(MESSAGE_FOR_DV_WORD)
            End If
            Return msgWord
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGE_EXCEL() As IntPtr
        Get
            If IntPtr.Zero.Equals(ADDIN_TO_SMB_MESSAGE_EXCEL) Then
                ADDIN_TO_SMB_MESSAGE_EXCEL = RegisterWindowMessage(MESSAGE_FOR_DV_EXCEL)
            End If
            Return ADDIN_TO_SMB_MESSAGE_EXCEL
        End Get
    End Property
    ''' <summary>
    ''' The Static local keeps the registered ID across calls, so RegisterWindowMessage runs only
    ''' until it returns a nonzero ID.
    ''' </summary>
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGE_POWERPOINT() As IntPtr
        Get
            Static msgPowerPoint As IntPtr
            If IntPtr.Zero.Equals(msgPowerPoint) Then
                msgPowerPoint = RegisterWindowMessage(MESSAGE_FOR_DV_POWERPOINT)
            End If
            Return msgPowerPoint
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGE_OUTLOOK() As IntPtr
        Get
            Static msgOutlook As IntPtr
            If IntPtr.Zero.Equals(msgOutlook) Then
                msgOutlook = RegisterWindowMessage(MESSAGE_FOR_DV_OUTLOOK)
            End If
            Return msgOutlook
        End Get
    End Property
    Public Function setAndSendMessage(ByVal val As String) As Object
        messageADDIN = Trim(val)
        Me.sendToDVSMB()
    End Function
    ''' <summary>
    ''' Starts as False, so an exception also yields False, whether or not show_error is set.
    ''' </summary>
    Public Function DOCSVAULT_exists() As Boolean
        DOCSVAULT_exists = False
        Try
            Dim hwdDV As New IntPtr
            hwdDV = GET_HANDLE_DV_SMB
            If IntPtr.Zero.Equals(hwdDV) Then
                DOCSVAULT_exists = False
            Else
                DOCSVAULT_exists = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
                DOCSVAULT_exists = False
            End If

        End Try
    End Function
    Public Function sendToDVSMB()
        Try
            Dim obj As New OfficeObject
            Dim hwdDV As New IntPtr
            hwdDV = GET_HANDLE_DV_SMB
            Dim wParam As IntPtr
            Dim cds As New CopyData

            ' The string is copied to unmanaged memory because lpData must be a raw pointer the
            ' system can read while it copies the data.
            cds.lpData = Runtime.InteropServices.Marshal.StringToHGlobalAuto(messageADDIN)
            ' This is a byte count without a terminator, for example "abc" with 2-byte characters
            ' gives 3 * 2 = 6.
            cds.cbData = messageADDIN.Length * Runtime.InteropServices.Marshal.SystemDefaultCharSize
            If (Not IntPtr.Zero.Equals(hwdDV)) Then
                ' SendMessage waits until the receiver has handled the message, so freeing the
                ' buffer afterwards cannot pull it from under the receiver. Me.Handle is zero
                ' unless CreateWindowParam ran first.
                SendMessage(hwdDV, WM_COPYDATA, Me.Handle, cds)
                messageADDIN = ""
            End If
            ' Runs whether or not a window was found, so the buffer is released on both paths that
            ' reach this line.
            Runtime.InteropServices.Marshal.FreeHGlobal(cds.lpData)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

    Public Sub Dispose() Implements System.IDisposable.Dispose

        ' DestroyHandle destroys the window and detaches this object from it.
        If Me.Handle <> Nothing Then
            Me.DestroyHandle()
        End If
    End Sub

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Must be called before sendToDVSMB so that Me.Handle names a real window.
    ''' </summary>
    Public Sub CreateWindowParam()
        ' Destroys any earlier window so that repeated calls keep only the new one.
        DestroyHandle()
        Dim args1 As New CreateParams()
        args1.Caption = DOCSVAULT_IDENTITY_ADDIN
        CreateHandle(args1)
    End Sub


End Class
