''' <summary>
''' Native window whose own caption identifies this helper, and which sends the PDF request to the
''' desktop application's window.
''' </summary>
Public Class clsDVIPC
    Inherits NativeWindow
    Implements IDisposable

    ' MelranexIPC Class to link with Melranex Erp SMB

    ' Copy Structure
    Private Structure CopyData
        ''' <summary>
        ''' Field order and types follow the Win32 COPYDATASTRUCT and must not change, because the
        ''' structure is passed by reference to SendMessage.
        ''' </summary>
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    ''' <summary>
    ''' Auto picks the ANSI or Unicode entry point to match the platform, the same rule
    ''' StringToHGlobalAuto and SystemDefaultCharSize follow, so the text encoding agrees.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As CopyData) As Boolean

    ' Send a Windows message:
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" _
            (ByVal hwnd As IntPtr, ByVal wMsg As Int32, _
            ByVal wParam As IntPtr, ByRef lParam As CopyData) As Int32

    ' Get a Window handle:
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" _
            (ByVal lpClassName As String, _
            ByVal lpWindowName As String) As IntPtr

    ' Register a custom Windows message:
    Private Declare Function RegisterWindowMessage Lib "user32" Alias _
        "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr

    ' Send a registered Windows message:
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" _
            (ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, _
            ByVal wParam As Int32, ByVal lParam As IntPtr) As IntPtr

    ' Window handle for DV SMB
    Private Const MELRANEX_IDENTITY_SMB As String = "MELRANEX_IDENTITY_PROF"
    ''' <summary>
    ''' Caption given to this helper's own window, whose handle travels as wParam.
    ''' </summary>
    Private Const MELRANEX_IDENTITY_PDF As String = "MELRANEX_IDENTITY_PDFPROF"

    ' Copy Data Constant
    Private Const WM_COPYDATA = &H4A
    Private messageFlag As Boolean = False
    Private messagePDF As String = ""


    ReadOnly Property GET_HANDLE_DV_SMB() As IntPtr
        Get
            ' Matches on window title alone; returns IntPtr.Zero when no window has exactly this
            ' caption.
            Return FindWindow(vbNullString, MELRANEX_IDENTITY_SMB)
        End Get
    End Property

    Public Function setAndSendMessage(ByVal val As String)
        messagePDF = Trim(val)
        sendToDVSMB()
    End Function

    Public Function MELRANEX_exists() As Boolean
        ' Returns true if the DV is running
        Dim hWnd_ As IntPtr = Nothing

        Dim retVal As Boolean = False
        Try

            hWnd_ = GET_HANDLE_DV_SMB
            If System.IntPtr.Zero.Equals(hWnd_) Then
                retVal = False
            Else
                retVal = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            retVal = False
        End Try

        Return retVal

    End Function

    Public Function sendToDVSMB()
        ' Sends the message to Melranex Server Management Bar
        Try

            Dim hWnd_ As IntPtr = Nothing
            Dim sName As IntPtr = Nothing
            Dim cpd As CopyData

            hWnd_ = GET_HANDLE_DV_SMB

            cpd.lpData = System.Runtime.InteropServices.Marshal.StringToHGlobalAuto(messagePDF)
            ' Byte count excludes the terminating null, e.g. "_PDF?" is 5 chars × 2 = 10 bytes on
            ' a Unicode system.
            cpd.cbData = messagePDF.Length * System.Runtime.InteropServices.Marshal.SystemDefaultCharSize
            Try
                ' May want to use PostMessage instead.
                If Not System.IntPtr.Zero.Equals(hWnd_) Then
                    ' SendMessage blocks until the receiver has handled WM_COPYDATA, which keeps
                    ' lpData valid during use. Me.Handle is zero unless CreateWindowParam ran first.
                    SendMessage(hWnd_, WM_COPYDATA, Me.Handle, cpd)
                    ' Cleared only when a target window was found; otherwise the text stays pending.
                    messagePDF = ""
                End If
            Finally
                System.Runtime.InteropServices.Marshal.FreeHGlobal(cpd.lpData)
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Make sure we release the window handle if ever the IPC is disposed (must implement IDisposable to be able to use Using statement)
        If Not Me.Handle.Equals(IntPtr.Zero) Then
            Me.ReleaseHandle()
        End If
    End Sub

    Public Sub New()
    End Sub

    Public Sub CreateWindowParam()
        ' To receive the IPC messages, we need a valid window handle, so create one!

        ' Make sure we release any previous handle to avoid memory leak
        Me.ReleaseHandle()

        ' Create a new window
        Dim cp As New CreateParams()
        ' (you can optionally specify window class here)
        cp.Caption = MELRANEX_IDENTITY_PDF
        ' Once this returns, Handle is non-zero, and a repeat call replaces the earlier handle.
        Me.CreateHandle(cp)
    End Sub
End Class
