' BrowseForFolder as 002 (DranoLia/modBrowseFolder.vb) has it, for frmAdvSetting.7's export: the
' shell's folder dialog (shell32, Windows only; elsewhere the call throws and Nothing is returned).
Module modBrowseFolder

    ''' <summary>
    ''' Pointers are passed as Integer, which holds them only in a 32-bit process.
    ''' </summary>
    Declare Sub CoTaskMemFree Lib "ole32.dll" (ByVal hMem As Integer)
    Declare Function SHBrowseForFolder Lib "shell32" (ByRef lpbi As BrowseInfo) As Integer
    Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer

    ''' <summary>
    ''' BIF_RETURNONLYFSDIRS accepts only file-system folders. BIF_NEWDIALOGSTYLE gives the
    ''' resizable dialog style.
    ''' </summary>
    Public Const BIF_RETURNONLYFSDIRS As Short = 1
    Const BIF_NEWDIALOGSTYLE As Long = &H40
    Public Const MAX_PATH As Short = 260

    ''' <summary>
    ''' Field order and sizes follow the native BROWSEINFO structure, which SHBrowseForFolder reads
    ''' by reference.
    ''' </summary>
    Structure BrowseInfo
        Dim hwndOwner As Integer
        Dim pIDLRoot As Integer
        Dim pszDisplayName As Integer
        Dim lpszTitle As String
        Dim ulFlags As Integer
        Dim lpfnCallback As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure

    ''' <summary>
    ''' Reopens the dialog until the user picks a folder on a removable or fixed drive, or cancels.
    ''' With blnCheck, the first folder chosen is returned as is.
    ''' </summary>
    Public Function BrowseForFolder(ByRef hwndOwner As Integer, ByRef sPrompt As String, Optional ByVal blnCheck As Boolean = False) As String
        Dim iNull As Short
        Dim lpIDList As Integer
        Dim lResult As Integer
        Dim sPath As String
        Dim udtBI As BrowseInfo
        Try
            udtBI.hwndOwner = hwndOwner
            udtBI.lpszTitle = sPrompt
            udtBI.ulFlags = BIF_RETURNONLYFSDIRS
            ' This replaces the flags rather than adding to them, so blnCheck drops the
            ' file-system-only restriction.
            If blnCheck Then udtBI.ulFlags = BIF_NEWDIALOGSTYLE
            Dim formerCur As Cursor
            Do
                lpIDList = SHBrowseForFolder(udtBI)
                Application.DoEvents()
                formerCur = Cursor.Current
                Cursor.Current = Cursors.WaitCursor
                ' A zero ID list means the user cancelled. sPath is then still Nothing, and
                ' Nothing is returned.
                If lpIDList = 0 Then
                    Exit Do
                End If
                ' The buffer holds MAX_PATH null characters. The path is cut at its first null
                ' below.
                sPath = New String(Chr(0), MAX_PATH)
                lResult = SHGetPathFromIDList(lpIDList, sPath)
                ' The ID list belongs to the caller once the dialog returns, so it is freed after
                ' the path has been read.
                Call CoTaskMemFree(lpIDList)
                iNull = InStr(sPath, Chr(0))
                If iNull <> 0 Then
                    sPath = Left(sPath, iNull - 1)
                End If
                If blnCheck Then Exit Do
                ' A path starting with "\" is a network (UNC) path. It is refused and the dialog
                ' opens again.
                If sPath.StartsWith("\") Then
                    MessageBox.Show("Only local and removable drives can be specified", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sPath = ""
                    Cursor.Current = formerCur
                ElseIf GetDriveType(sPath.Substring(0, 2)) = 2 OrElse GetDriveType(sPath.Substring(0, 2)) = 3 Then
                    ' A case-insensitive match on this folder name cuts the path just before it.
                    ' For example, "E:\Store\DVPro Data\Old" becomes "E:\Store\".
                    Dim index As Integer = InStr(sPath, "DVPro Data", CompareMethod.Text)
                    If index > 0 Then
                        sPath = sPath.Remove(index - 1)
                    End If
                    Exit Do
                Else
                    MessageBox.Show("Only local and removable drives can be specified", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    sPath = ""
                    Cursor.Current = formerCur
                End If
            Loop While True
            Cursor.Current = formerCur
            Windows.Forms.Application.DoEvents()
            If Not blnCheck Then
                ' A trailing backslash is removed, so "E:\Store\" becomes "E:\Store" and a drive
                ' root "D:\" becomes "D:".
                If Not sPath Is Nothing AndAlso sPath.EndsWith("\") Then
                    sPath = sPath.Substring(0, sPath.LastIndexOf("\"))
                End If
            End If
            Return sPath
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Function

End Module
