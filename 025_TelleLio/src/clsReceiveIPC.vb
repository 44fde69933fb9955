Imports System.Runtime.InteropServices
Imports GalbeRio.ModMain
''' <summary>
''' A native window that receives WM_COPYDATA strings from another process. Its caption, set in New,
''' equals DVPRO_MESSAGEFROM in ModMain.
''' </summary>
Public Class clsReceiveIPC
    Inherits NativeWindow
    Implements IDisposable
    ''' <summary>
    ''' Mirrors the Win32 COPYDATASTRUCT layout, with cbData as a byte count. Sequential layout is
    ''' needed so GetLParam can marshal it from the message's LParam.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Structure CopyData
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure
    ''' <summary>
    ''' Holds the "|"-separated fields of the last prefixed message and is overwritten by each one.
    ''' </summary>
    Private arrMessage() As String
    Private Const WM_COPYDATA As Integer = &H4A
    Private Const WM_CLOSE As Integer = &H10
    Private Const WM_DESTROY As Integer = &H2
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                Case WM_DESTROY
                    System.Diagnostics.Debug.WriteLine(CInt(m.LParam))
                Case WM_COPYDATA
                    Dim MsgFromDV As String = ""
                    Dim cd As CopyData = DirectCast(m.GetLParam(GetType(CopyData)), CopyData)
                    ' cbData counts bytes, so dividing by the system character size gives the
                    ' character count; for example, 40 bytes at 2 bytes per character gives 20
                    ' characters.
                    MsgFromDV = Marshal.PtrToStringAuto(cd.lpData, cd.cbData \ Marshal.SystemDefaultCharSize)
                    If MsgFromDV.StartsWith("DVAF") Then

                        arrMessage = MsgFromDV.Split(CChar("|"))


                        'call Add in ipc
                        If arrMessage(1) = "1" Then
                            ' Splitting on "<" puts the text before the first "<" at index 0,
                            ' which is skipped. For example, "<a.doc<b.pdf" gives {"", "a.doc",
                            ' "b.pdf"}, and only the last two are attached.
                            Dim strArray() As String = arrMessage(3).Split(CChar("<"))
                            Dim myMailItem As Microsoft.Office.Interop.Outlook.MailItem
                            ' If there is no active inspector, or its item is not a MailItem, this
                            ' throws and is caught below.
                            myMailItem = CType(Globals.ThisAddIn.Application.ActiveInspector().CurrentItem, Microsoft.Office.Interop.Outlook.MailItem)
                            For i As Integer = 0 To strArray.Count - 2
                                ' Field 2 is joined directly to each name, so any path separator
                                ' must already be in the message.
                                myMailItem.Attachments.Add(arrMessage(2).ToString + strArray(i + 1))
                            Next
                            Application.DoEvents()
                            Globals.ThisAddIn.Application.ActiveInspector().Activate()
                            Application.DoEvents()
                        End If
                    End If
                    If MsgFromDV.StartsWith("DVSO") Then
                        arrMessage = MsgFromDV.Split(CChar("|"))
                        'call save & Send Mail
                        If arrMessage(1) = "1" Then
                        End If
                    End If


            End Select
        Catch ex As Exception
            If GalbeRio.ModMain.show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
        ' Every message, handled or not, still goes to the base procedure for default processing.
        MyBase.WndProc(m)
    End Sub
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Destroys the handle only if one exists, so a second call does nothing.
        If Not Handle.Equals(IntPtr.Zero) Then
            DestroyHandle()
        End If
    End Sub
    Public Sub New()
        ' ensure there is no window handle
        ReleaseHandle()

        ' create the handle
        Dim cp As New CreateParams

        cp.Caption = "ZENVAVAN_TO_OUTLOOK"

        CreateHandle(cp)


    End Sub
    
End Class
