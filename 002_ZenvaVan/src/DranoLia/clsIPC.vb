Imports System.Runtime.InteropServices
Imports Openvault
Namespace DranoLia
Public Class clsIPC : Inherits NativeWindow : Implements IDisposable

    Private Structure CopyData
        Public dwData As IntPtr
        Public cbData As Int32
        Public lpData As IntPtr
    End Structure

#Region "Constants and Variables"
    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As System.IntPtr, ByVal Msg As Integer, ByVal wParam As System.IntPtr, ByRef lParam As CopyData) As Boolean
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, ByVal wParam As Int32, ByVal lParam As IntPtr) As IntPtr

    Private extenTion As String = "tmp"
    Private sendPath As String = ""
    Private idpath As String
    Private WithEvents openDLGSMB As frmOpenvault
    Const MELRANEX_IDENTITY_SMB As String = "MELRANEX_IDENTITY_PROF"
    Const MELRANEX_IDENTITY_ADDIN As String = "MELRANEX_IDENTITY_ADDINPROF"
    Const MESSAGE_FOR_DV_WORD As String = "MESSAGE_TWO_WORD"
    Const MESSAGE_FOR_DV_EXCEL As String = "MESSAGE_TWO_EXCEL"
    Const MESSAGE_FOR_DV_POWERPOINT As String = "MESSAGE_TWO_POWERPOINT"
    Const MESSAGE_FOR_DV_OUTLOOK As String = "MESSAGE_TWO_OUTLOOK"
    Const WM_COPYDATA As Integer = &H4A
#End Region
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                Case WM_COPYDATA
                    Dim FromClient As String = ""
                    Dim cds As CopyData = m.GetLParam(GetType(CopyData))
                    FromClient = Marshal.PtrToStringAuto(cds.lpData, cds.cbData \
                    Marshal.SystemDefaultCharSize)
                    If strConnectMode = 3 Then
                        If Not ServerLogin(False, False) Then
                            Exit Sub
                        End If
                    ElseIf strConnectMode = 2 Then
                        connectionLost(False, False)
                    End If
                    If FromClient.StartsWith("$!Lent") Then
                        FromClient = FromClient.Substring(6)
                        Dim sValue As String = FromClient
                        Dim aValue As String() = sValue.Split("?")
                        Dim strLent As String
                        strLent = aValue(2)
                        Dim dTable = New DataTable("Rule_Profile")
                        Dim ds As New DataSet("Rule_Profile_DS")
                        ds = objDB.cmdDataset("select Ruleprofile.profileid,Ruleprofile.Propertyid,Ruleprofile.propertyValue from Ruleprofile where ruleid='" & Replace(aValue(2), "'", "''") & "' and M_A='" & Replace(aValue(3), "'", "''") & "'")
                        Dim iobject2 = New ArrayList()
                        Dim dFiles As String() = System.IO.Directory.GetFiles(aValue(0))
                        Dim i As Integer
                        For i = 0 To dFiles.Length - 1
                            iobject2.Add(dFiles(i))
                        Next

                        frmImport = New frmAddFileFolder(aValue(1), False)
                        frmImport.chkImportDelete.Visible = False
                        frmImport.AddFileFolder(iobject2)
                        frmImport.addin_Import(ds)
                        blnAddinsCheckOut = False
                        frmImport.Dispose()
                        Exit Sub
                    End If
                    If FromClient.StartsWith("@#$%") Then
                        FromClient = FromClient.Substring(4)
                        olUserName = FromClient.ToString
                        Dim frmrule As New frmRuleFirst
                        frmrule.TopMost = True
                        frmrule.ShowDialog()
                        Exit Sub
                    End If

                    If FromClient.StartsWith("?_?") Then
                        FromClient = FromClient.Substring(4)
                        Dim iobject As New ArrayList
                        iobject.AddRange(System.IO.Directory.GetFiles(System.IO.Path.GetTempPath & "Melranex\outlook\"))

                        Dim dFiles As String() = System.IO.Directory.GetFiles(System.IO.Path.GetTempPath & "Melranex\outlook\")
                        blnAddinsCheckOut = False
                        frmImport = New frmAddFileFolder(FromClient, False)
                        frmImport.chkImportDelete.Visible = False
                        frmImport.AddFileFolder(iobject)

                        frmImport.TopMost = True
                        frmImport.LinkLabel1.Visible = False
                        frmImport.ShowDialog()
                        frmImport.TopMost = False
                        blnAddinsCheckOut = False
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath & "Melranex\outlook\")
                        frmImport.Dispose()
                    Else
                        Dim sValue As String = FromClient
                        Dim aValue As String() = sValue.Split("?")
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath & "Melranex")
                        System.IO.File.Copy("" & aValue(0) & "", System.IO.Path.GetTempPath & "Melranex\" & System.IO.Path.GetFileName(aValue(0)), True)
                        Dim anobject As New ArrayList
                        anobject.Add(System.IO.Path.GetTempPath & "Melranex\" & System.IO.Path.GetFileName(aValue(0)))
                        blnAddinsCheckOut = True
                        frmImport = New frmAddFileFolder(aValue(1), False)
                        frmImport.chkImportDelete.Visible = False
                        frmImport.AddFileFolder(anobject)

                        frmImport.TopMost = True
                        frmImport.LinkLabel1.Visible = False
                        frmImport.ShowDialog()
                        frmImport.TopMost = False

                        frmImport.LinkLabel1.Visible = False
                        blnAddinsCheckOut = False
                        frmImport.Dispose()
                    End If

            End Select
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        MyBase.WndProc(m)
    End Sub
    Public ReadOnly Property GET_HANDLE_DV_ADDIN() As IntPtr
        Get
            Return FindWindow(Nothing, MELRANEX_IDENTITY_ADDIN)
        End Get
    End Property

#Region "IPC Send Message Ids for word,excel,powerpoint and outlook"


    Public ReadOnly Property ADDIN_TO_SMB_MESSAGEID_WORD() As IntPtr
        Get
            Dim nm As New IntPtr
            If nm.Equals(_msg_for_dv_word) Then
                _msg_for_dv_word = RegisterWindowMessage(MESSAGE_FOR_DV_WORD)
            End If
            Return _msg_for_dv_word
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGEID_EXCEL() As IntPtr
        Get
            Dim nm As New IntPtr
            If nm.Equals(_msg_for_dv_excel) Then
                _msg_for_dv_excel = RegisterWindowMessage(MESSAGE_FOR_DV_EXCEL)
            End If
            Return _msg_for_dv_excel
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGEID_POWERPOINT() As IntPtr
        Get
            Dim nm As New IntPtr
            If nm.Equals(_msg_for_dv_powerpoint) Then
                _msg_for_dv_powerpoint = RegisterWindowMessage(MESSAGE_FOR_DV_POWERPOINT)
            End If
            Return _msg_for_dv_powerpoint
        End Get
    End Property
    Public ReadOnly Property ADDIN_TO_SMB_MESSAGEID_OUTLOOK() As IntPtr
        Get
            Dim nm As New IntPtr
            If nm.Equals(_msg_for_dv_outlook) Then
                _msg_for_dv_outlook = RegisterWindowMessage(MESSAGE_FOR_DV_OUTLOOK)
            End If
            Return _msg_for_dv_outlook
        End Get
    End Property
#End Region
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If Not Me.Handle.Equals(IntPtr.Zero) Then
            Me.ReleaseHandle()
        End If
    End Sub

    Private _msg_for_dv_outlook As IntPtr
    Private _msg_for_dv_powerpoint As IntPtr
    Private _msg_for_dv_excel As IntPtr
    Private _msg_for_dv_word As IntPtr

    Public Sub New()
        Me.ReleaseHandle()
        Dim cp As New CreateParams()
        ' Fill in the CreateParams details.

        'create a dummy Caption parameter 
        cp.Caption = MELRANEX_IDENTITY_SMB

        ' Create the actual window
        Me.CreateHandle(cp)
    End Sub

End Class

End Namespace
