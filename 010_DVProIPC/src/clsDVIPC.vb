Imports System.Runtime.InteropServices

Partial Public Class clsDVIPC
    Inherits NativeWindow
    Implements IDisposable
    Dim messageFlag As Boolean = False
    Dim messageADDIN As String = ""
    Dim appObj As Object

    ''' <summary>
    ''' SendMessage blocks until the target window has handled the message.
    ''' </summary>
    <DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, _
        ByVal Msg As Integer, ByVal wParam As IntPtr, _
        ByRef lParam As CopyData) As Boolean
    End Function
    ''' <summary>
    ''' Field order and types mirror the Win32 COPYDATASTRUCT. cbData is the byte count of the
    ''' buffer at lpData, which must stay valid until SendMessage returns.
    ''' </summary>
    Private Structure CopyData
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    Private Const WM_COPYDATA As Integer = &H4A
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByRef lParam As CopyData) As Integer

    Public Structure OfficeObject
        Public objApplicationObject As Object
    End Structure

    ''' <summary>
    ''' Matches the whole window title only, with any class. Returns IntPtr.Zero when no window has
    ''' this title.
    ''' </summary>
    Default Public ReadOnly Property GET_HANDLE(ByVal Param As String) As IntPtr
        Get
            ' Call FindWindow to get the Window Handle of the specified Application
            Return (FindWindow(vbNullString, Param))
        End Get
    End Property

    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr

    Public Sub setAndSendMessage(ByVal val As String, ByVal StrParam As String)
        messageADDIN = Trim(val)
        sendToDVPRO(StrParam)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A zero handle has nothing to release.
        If Me.Handle.Equals(System.IntPtr.Zero) = False Then
            Me.ReleaseHandle()
        End If
    End Sub

End Class
