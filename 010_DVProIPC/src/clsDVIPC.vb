' Sends a text string to another application's top-level window, found by its exact title, using
' the Win32 WM_COPYDATA message. Callers can first check that the target window exists, then call
' setAndSendMessage, which stores the trimmed text in messageADDIN and hands it to sendToDVPRO.
' sendToDVPRO copies that text into unmanaged memory, sends it, and frees the memory. The class's
' own NativeWindow handle goes out as the sender, and Dispose releases that handle.
Imports System.Runtime.InteropServices

Partial Public Class clsDVIPC
    Inherits NativeWindow
    Implements IDisposable
    Dim messageFlag As Boolean = False
    ''' <summary>
    ''' Text waiting to be sent. It is cleared only after a send to a window that was found, so if
    ''' the target is missing the text stays and a later sendToDVPRO call sends it again.
    ''' </summary>
    Dim messageADDIN As String = ""
    Dim appObj As Object

    <DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, _
        ByVal Msg As Integer, ByVal wParam As IntPtr, _
        ByRef lParam As CopyData) As Boolean
    End Function
    ''' <summary>
    ''' Matches the Win32 COPYDATASTRUCT layout that WM_COPYDATA expects. dwData is never set here,
    ''' so it stays zero.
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
    ''' This is the default property, so obj("title") works. FindWindow with a null class name
    ''' matches any top-level window whose title equals Param, and returns IntPtr.Zero when none
    ''' does.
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

    Public Function MELRANEX_exists(ByVal StrParam As String) As Boolean
        ' Returns true if the DV is running
        Dim hWnd_ As IntPtr = Nothing

        Dim retVal As Boolean = False
        Try

            hWnd_ = GET_HANDLE(StrParam)
            If System.IntPtr.Zero.Equals(hWnd_) Then
                retVal = False
            Else
                retVal = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            retVal = False
        End Try

        Return retVal

    End Function

    Public Function DOCSVAULT_exists(ByVal StrParam As String) As Boolean
        ' Because the result starts as False, an exception thrown by the handle lookup returns
        ' False whether or not show_error is set.
        DOCSVAULT_exists = False
        Try
            Dim hwdDV As New IntPtr
            hwdDV = GET_HANDLE(StrParam)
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

    Public Function sendToDVPRO(ByVal StrParam As String)
        ' Sends the message to the window titled StrParam
        Try

            Dim hWnd_ As IntPtr = Nothing
            Dim cpd As CopyData

            hWnd_ = GET_HANDLE(StrParam)

            cpd.lpData = System.Runtime.InteropServices.Marshal.StringToHGlobalAuto(messageADDIN)
            ' The byte count covers only the characters. For example, "abc" with a
            ' SystemDefaultCharSize of 2 gives 6.
            cpd.cbData = messageADDIN.Length * System.Runtime.InteropServices.Marshal.SystemDefaultCharSize
            If Not System.IntPtr.Zero.Equals(hWnd_) Then
                ' SendMessage blocks until the receiver has handled WM_COPYDATA, which keeps
                ' lpData valid during use.
                SendMessage(hWnd_, WM_COPYDATA, Me.Handle, cpd)
                messageADDIN = ""
            End If
            ' The buffer is freed whether or not a window was found, because it is allocated
            ' before the handle check.
            System.Runtime.InteropServices.Marshal.FreeHGlobal(cpd.lpData)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Releases the NativeWindow handle only when one is attached.
        If Me.Handle.Equals(System.IntPtr.Zero) = False Then
            Me.ReleaseHandle()
        End If
    End Sub

End Class
