' Lets the user pick a folder on a local or removable drive, either through the shell folder
' dialog called directly or through FolderBrowserDialog. Paths starting with a backslash are
' refused outright. Otherwise the first two characters, such as "C:", go to GetDriveType, which
' asks WMI for the drive type and accepts only removable and fixed drives. Accepted paths are cut
' before a fixed data folder name and lose a trailing backslash. BrowseForFolder reopens its
' dialog after each refusal, while NormalBrowseFolder returns an empty string instead.
Namespace DranoLia

    Module modBrowseFolder

        Declare Sub CoTaskMemFree Lib "ole32.dll" (ByVal hMem As Integer)
        Declare Function lstrcat Lib "kernel32" Alias "lstrcatA" (ByVal lpString1 As String, ByVal lpString2 As String) As Integer
        Declare Function SHBrowseForFolder Lib "shell32" (ByRef lpbi As BrowseInfo) As Integer
        Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer

        Public Const BIF_RETURNONLYFSDIRS As Short = 1
        Const BIF_NEWDIALOGSTYLE As Long = &H40
        Public Const MAX_PATH As Short = 260

        ''' <summary>
        ''' Passed ByRef to SHBrowseForFolder, so the field order and types must stay as they are to
        ''' match the layout the shell reads.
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
        ''' With blnCheck, the path is returned as picked, unchecked and with any trailing backslash
        ''' kept. Otherwise the dialog repeats until an accepted folder is chosen or Cancel is
        ''' pressed. Cancel returns Nothing, as does an exception after it is logged.
        ''' </summary>
        Public Function BrowseForFolder(ByRef hwndOwner As Integer, ByRef sPrompt As String, Optional ByVal blnCheck As Boolean = False) As String
            Dim iNull As Short

            Dim lpIDList As Integer
            Dim lResult As Integer
            Dim sPath As String
            Dim udtBI As BrowseInfo
            Try
                'Initialise variables
                udtBI.hwndOwner = hwndOwner
                udtBI.lpszTitle = sPrompt
                udtBI.ulFlags = BIF_RETURNONLYFSDIRS
                ' This flag replaces BIF_RETURNONLYFSDIRS rather than being added to it.
                If blnCheck Then udtBI.ulFlags = BIF_NEWDIALOGSTYLE

                'Must get a valid pidl or SHGetPathFromIDList
                'GPF's.
                Dim formerCur As Cursor
                Do
                    lpIDList = SHBrowseForFolder(udtBI)
                    Application.DoEvents()
                    formerCur = Cursor.Current
                    ' The wait cursor covers the path work; it is restored after a refusal and
                    ' again after the loop.
                    Cursor.Current = Cursors.WaitCursor
                    If lpIDList = 0 Then
                        'User chose Cancel
                        Exit Do
                    End If
                    ' The buffer of MAX_PATH nulls is filled in place, and the text is then cut at
                    ' the first null, so "D:\Work" followed by nulls becomes "D:\Work".
                    sPath = New String(Chr(0), MAX_PATH)
                    lResult = SHGetPathFromIDList(lpIDList, sPath)

                    ' The item ID list is freed as soon as its path has been copied out.
                    Call CoTaskMemFree(lpIDList)
                    iNull = InStr(sPath, Chr(0))
                    If iNull <> 0 Then
                        sPath = Left(sPath, iNull - 1)
                    End If
                    If blnCheck Then Exit Do
                    If sPath.StartsWith("\") Then
                        MessageBox.Show("Only local and removable drives can be specified", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sPath = ""
                        Cursor.Current = formerCur
                    ElseIf GetDriveType(sPath.Substring(0, 2)) Then
                        ' The search ignores case, and the path is cut just before the folder
                        ' name, so D:\Store\ followed by that name and \Old becomes D:\Store\; the
                        ' trailing backslash goes after the loop.
                        Dim index As Integer = InStr(sPath, "DVPro Data", CompareMethod.Text)
                        If index > 0 Then
                            sPath = sPath.Remove(index - 1)
                        End If
                        Exit Do
                    Else
                        MessageBox.Show("Only local and removable drives can be specified", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        sPath = ""
                        Cursor.Current = formerCur
                    End If
                Loop While True

                Cursor.Current = formerCur
                Windows.Forms.Application.DoEvents()
                If Not blnCheck Then
                    ' The Nothing check covers Cancel; "D:\Store\" becomes "D:\Store" and a root
                    ' "E:\" becomes "E:".
                    If Not sPath Is Nothing AndAlso sPath.EndsWith("\") Then
                        sPath = sPath.Substring(0, sPath.LastIndexOf("\"))
                    End If
                End If
                Return sPath
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error Then MsgBox(ex.ToString())
            End Try

        End Function

        ''' <summary>
        ''' Makes a single attempt: a refused or cancelled choice yields an empty string, which
        ''' passes through the trimming steps unchanged.
        ''' </summary>
        Public Function NormalBrowseFolder() As String
            Try
                Dim fold As FolderBrowserDialog = New FolderBrowserDialog
                fold.ShowNewFolderButton = True
                Dim ths As String
                If fold.ShowDialog() = DialogResult.OK Then
                    ths = fold.SelectedPath
                    If ths.StartsWith("\") Then
                        MessageBox.Show("Only local and removable drives can be specified", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ths = ""
                    ElseIf Not GetDriveType(ths.Substring(0, 2)) = True Then
                        MessageBox.Show("Only local and removable drives can be specified", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ths = ""
                    End If

                    Dim index As Integer = InStr(ths, "DVPro Data", CompareMethod.Text)
                    If index > 0 Then
                        ths = ths.Remove(index - 1)
                    End If

                    If ths.EndsWith("\") Then
                        ths = ths.Substring(0, ths.LastIndexOf("\"))
                    End If
                Else
                    ths = ""
                End If

                Return ths
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error Then MsgBox(ex.ToString())
            End Try
        End Function

        ''' <summary>
        ''' DriveLetter is a WMI device id such as "C:"; only DriveType 2 (removable) and 3 (fixed)
        ''' return True.
        ''' </summary>
        Public Function GetDriveType(ByVal DriveLetter As String) As Boolean
            'Return True if the Specified Drive is Local or Removable
            On Error Resume Next
            Dim WMIQry As System.Management.ManagementObject

            ' OK, so the windows GUI just splays drives as folders in 
            ' explorer. But what about other drives, like for 
            ' servers and CD-ROMs? Here we go with the full WMI. 

            WMIQry = New System.Management.ManagementObject _
             ("win32_logicaldisk.deviceid=""" & DriveLetter & """")
            ' On Error Resume Next keeps a failed Get from throwing; it leaves Err.Number nonzero
            ' instead, and the check below then takes the fallback answer.
            WMIQry.Get()
            ' Without WMI (Mono) a rooted local path stands for a fixed drive.
            If Err.Number <> 0 Then Return IO.Path.IsPathRooted(DriveLetter) AndAlso Not DriveLetter.StartsWith("\")

            Select Case WMIQry("DriveType").ToString
                Case "0"                 'Unknown
                    Return False
                Case "1"                 'This drive doesn't have media 
                    Return False
                Case "2"                 'Removable
                    Return True
                Case "3"                 'Fixed
                    Return True
                Case "4"                 'Network drive
                    Return False
                Case "5"                 'Optical Drives
                    Return False
                Case "6"                 'Ram Disk
                    Return False
                Case Else
                    Return False
            End Select
        End Function

    End Module
End Namespace
