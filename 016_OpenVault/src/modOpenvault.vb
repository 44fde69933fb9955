' Shared helpers for the vault client. They turn file extensions into shell icons cached in an
' image list, read message text from an embedded XML resource, and edit a per-user settings XML
' file. They also ask the database for item paths and per-item rights through stored procedures,
' skin forms, and trim the process working set. objDB must be set before GetPath or
' FileFolderRight run, and IconArrayMain must exist before GetIconIDX runs. SkinSettings fills
' newImage, which LoadApplicationIcon then puts on forms; most helpers log errors through WriteLog
' and show them only when show_error is set.
Imports System.IO
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DBOperation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports System.Data
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports GalbeRio
Imports System.Windows.Forms
Imports System.Xml

Module modOpenvault
    ''' <summary>
    ''' Parallel parameter lists, where entry i of arrValue is the value for the name at entry i of
    ''' arrParam; FileFolderRight rebuilds both on every call.
    ''' </summary>
    Public arrParam As ArrayList
    Public arrValue As ArrayList
    Public msgForm As XtraMessageBox
    Public objDB As clsSQLDBOperation
    Public strUserId As String
    Public strDVTitle As String = "ZenvaVan"
    Public iconList As ImageList = New ImageList()
    Public iconCombo As RepositoryItemImageComboBox = New RepositoryItemImageComboBox()
    ''' <summary>
    ''' Lowercase extensions whose positions are the indexes GetIconIDX returns; it must be created
    ''' before the first GetIconIDX call.
    ''' </summary>
    Public IconArrayMain As ArrayList
    Private nIndex As Integer = 0


    ''' <summary>
    ''' Passing -1 for both sizes asks Windows to trim the process working set as far as it can.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean

#Region "getImageFrom extension"
    ''' <summary>
    ''' Mirrors the Win32 SHFILEINFO layout; sequential layout and the fixed 260/80 string sizes
    ''' make Marshal.SizeOf match what the shell writes into.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr

    Private Declare Auto Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0
    ''' <summary>
    ''' With this flag the shell looks an icon up by name or extension alone, so the file need not
    ''' exist and a bare extension works.
    ''' </summary>
    Private Const SHGFI_UseFileAttributes As Integer = &H10

    ''' <summary>
    ''' Returns the shell's small or large icon for an extension; on any exception the error is
    ''' logged and the function returns Nothing.
    ''' </summary>
    Public Function GetDefaultIcon(ByVal [extension] As String, _
   ByVal flgMode As Short, _
   Optional ByVal UseSmallIcon As Boolean = True) As Icon
        Try
            Dim hImg As IntPtr
            Dim shfi As New SHFILEINFO()
            shfi.szDisplayName = New String(Chr(0), 260)
            shfi.szTypeName = New String(Chr(0), 80)

            If UseSmallIcon = True Then
                hImg = SHGetFileInfo([extension], 0, shfi, _
                   Marshal.SizeOf(shfi), _
                   SHGFI_ICON Or SHGFI_SMALLICON Or SHGFI_UseFileAttributes)
            Else
                hImg = SHGetFileInfo([extension], 0, shfi, _
                   Marshal.SizeOf(shfi), _
                   SHGFI_ICON Or SHGFI_LARGEICON Or SHGFI_UseFileAttributes)
            End If
            ' Icon.FromHandle does not own the native handle, so a managed clone is taken first;
            ' the clone stays valid after DestroyIcon releases the original.
            Dim ico As Icon = CType(Icon.FromHandle(shfi.hIcon).Clone(), Icon)
            DestroyIcon(shfi.hIcon)
            Return ico
            'note -- you must call the "DestroyIcon" method on the hIcon member when you are done to prevent memory leaks.
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Function
#End Region

    'Get message with xml file
    Public Function Message(ByVal tag As String) As String
        Try
            ' Reloads the embedded XML into the shared xmldoc on every call, so each lookup reads
            ' the resource fresh.
            Using reader As New StreamReader(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(GetType(modOpenvault), "msgOpvault.xml"))
                xmldoc.Load(reader)
            End Using
            Dim xmlnodelist As XmlNodeList = xmldoc.GetElementsByTagName(tag)

            ' Takes the first element with the given tag; if none exists, Item(0) is Nothing, the
            ' exception is caught and the function returns Nothing.
            Return xmlnodelist.Item(0).InnerText

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Used only by Message; editXml declares its own local of the same name, which shadows this
    ''' field.
    ''' </summary>
    Public xmldoc As New XmlDocument
    ''' <summary>
    ''' Loads the settings XML from the user's roaming AppData folder, sets the first element named
    ''' by the lowercased tag, and saves the file back. For "shortcut" with blnAddremove True the
    ''' text is appended after "@", building a list: "a", then adding "b", gives "a@b". Other tags
    ''' are simply overwritten. A missing file or element raises an exception that is logged, and
    ''' the file is left unchanged.
    ''' </summary>
    Public Sub editXml(ByVal tagname As String, ByVal text As String, Optional ByVal blnAddremove As Boolean = False)
        Dim xmldoc As New XmlDocument
        Dim xmlnodelist As XmlNodeList
        Try
            xmldoc.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
            xmlnodelist = xmldoc.GetElementsByTagName(tagname.ToLower)

            If tagname.ToLower = "shortcut" Then
                If blnAddremove Then
                    xmlnodelist.Item(0).InnerText = xmlnodelist.Item(0).InnerText & "@" & text
                Else
                    xmlnodelist.Item(0).InnerText = text
                End If
            Else
                xmlnodelist.Item(0).InnerText = text
            End If

            xmldoc.Save(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Asks the ABSOLUTENAMEPATH procedure for an item's path, sending the first 10 characters of
    ''' the id and a one-character state flag. It returns the scalar text, or "False&gt;False" when
    ''' the result is empty or any step fails. An id shorter than 10 characters makes Substring
    ''' throw, which ends in the catch.
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String, Optional ByVal stateDelete As String = "N") As String
        Dim res As String = ""
        Dim param_name As ArrayList
        Dim param_value As ArrayList
        Try
            param_name = New ArrayList
            param_value = New ArrayList
            ' The five lists are parallel: entry i of each one describes parameter i, here two
            ' Char parameters of lengths 10 and 1.
            Dim param_size As New ArrayList
            Dim out_param_value As New ArrayList
            Dim param_type As New ArrayList
            Dim param_value1 As New ArrayList

            param_name.Add("ID")
            param_value.Add(filefolderid.Substring(0, 10))
            param_size.Add(1)
            param_type.Add(SqlDbType.Char)
            param_value1.Add(10)

            param_name.Add("STATE")
            param_value.Add(stateDelete)
            param_size.Add(1)
            param_type.Add(SqlDbType.Char)
            param_value1.Add(1)

            res = objDB.storeProcedureScalar("DBO.[ABSOLUTENAMEPATH]", param_name, param_value, param_size, out_param_value, param_type, param_value1)
            If res <> "" Then
                Return res
            Else
                ' The implicit return variable is still unassigned here, and VB compares Nothing
                ' as equal to "", so an empty result always yields "False>False".
                If GetPath = "" Then
                    GetPath = "False>False"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            GetPath = "False>False"
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on success and failure alike, releasing the command that objDB used for the
            ' procedure call.
            objDB.sqlcmd.Dispose()
            param_name = Nothing     'Dispose parameter name array
            param_value = Nothing   'Dispose value attached to parameter array
        End Try
    End Function
    Public Sub OptimizeMemory()
        Try
            Dim myProcess As Process = System.Diagnostics.Process.GetCurrentProcess()
            SetProcessWorkingSetSize(myProcess.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Public newImage As Icon
    ''' <summary>
    ''' UseDefaultLookAndFeel must be False, or the form keeps the application-wide look and ignores
    ''' the skin set here. Each call also reloads the embedded application icon into newImage,
    ''' replacing the previous one.
    ''' </summary>
    Public Sub SkinSettings(ByVal frm As XtraForm, ByVal strskinname As String)
        Try

            frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            frm.LookAndFeel.SkinName = strskinname

            frm.LookAndFeel.UseDefaultLookAndFeel = False
            frm.LookAndFeel.UseWindowsXPTheme = False
            newImage = New Icon(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(GetType(modOpenvault), "AppIcon.ico"))
            OptimizeMemory()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when StrValue contains any character of Pattern, treating Pattern as a set of
    ''' characters. "]" and "+" are stripped from the set, so a shared "]" or "+" is checked
    ''' directly first. Backslash, "^" and "-" are escaped so they match literally inside the class.
    ''' For example, Pattern "a-b" becomes "([a\-b])", and StrValue "x-y" matches on "-".
    ''' </summary>
    Public Function Checkstring(ByVal StrValue As String, ByVal Pattern As String) As Boolean
        Try
            If (InStr(StrValue, "]") > 0 And InStr(Pattern, "]") > 0) Or (InStr(StrValue, "+") > 0 And InStr(Pattern, "+") > 0) Then
                Return True
            Else
                Pattern = Pattern.Replace("]", "")
                Pattern = Pattern.Replace("\", "\\")
                Pattern = Pattern.Replace(")", "))")
                Pattern = Pattern.Replace("(", "((")
                Pattern = Pattern.Replace("{", "{{")
                Pattern = Pattern.Replace("}", "}}")
                Pattern = Pattern.Replace("^", "\^")
                Pattern = Pattern.Replace("-", "\-")
                Pattern = Pattern.Replace("+", "")
                Pattern = Pattern.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)
                Pattern = "(" & "[" & Pattern & "]" & ")"
                If Regex.Match(StrValue, Pattern).Success Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' When True and no UID is passed, FileFolderRight grants every right without asking the
    ''' database.
    ''' </summary>
    Public blnIsAdmin As Boolean
    ''' <summary>
    ''' Each value is the right id sent to the FILEFOLDERRIGHT procedure as RIGHTID.
    ''' </summary>
    Public Enum RIGHT
        LIST = 1
        PREVIEW = 2
        READ = 3
        NEWFILE = 4
        CREATEVERSION = 5
        UNDOCHECKOUT = 6
        OVERWRITEANDDELETE = 7
        CHANGESECURITY = 8
        CHANGEOWNER = 9
        NEWFOLDER = 10
        EXPORT = 11
        SETAVAILABLEPROFILE = 12
    End Enum

    ''' <summary>
    ''' Returns a cached image index for an extension, adding the shell's small icon on first use. A
    ''' blank extension is stored under the key "Norvatro". Keys are lowercased, so ".PDF" after
    ''' ".pdf" returns the same index. The index is the extension's position in IconArrayMain, which
    ''' lines up with imgMain only while both grow together.
    ''' </summary>
    Public Function GetIconIDX(ByRef imgMain As ImageList, ByVal ext As String) As Integer

        Try

            If ext.Trim = "" Then
                ext = "Norvatro"
            End If

            Dim myIconIndex As Integer
            myIconIndex = IconArrayMain.IndexOf(ext.ToLower)
            If myIconIndex = -1 Then

                'Adding icon to imagelist
                imgMain.Images.Add(GetDefaultIcon(ext, 0))


                ' The combo item takes its value and image index from the current image count of
                ' iconList, not of imgMain.
                iconCombo.Items.AddRange(New ImageComboBoxItem() _
                                                                       {New ImageComboBoxItem _
                                                                            ("", CType(iconList.Images.Count - 1, Object), iconList.Images.Count - 1)})

                'adding extension to global array
                IconArrayMain.Add(ext.ToLower)
                myIconIndex = IconArrayMain.IndexOf(ext.ToLower)

            End If
            'icon array
            Return myIconIndex

        Catch ex As Exception
            ' The exception is rethrown only when show_error is set; otherwise the function
            ' returns 0.
            WriteLog(ex.ToString)
            If show_error Then Throw ex
        End Try
    End Function

    Public Sub LoadApplicationIcon(ByVal frm As Form)
        Try
            frm.Icon = newImage
            OptimizeMemory()

        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Members of group GR0001 (when UID is given) and, when UID is omitted, anyone with blnIsAdmin
    ''' get every right at once. Otherwise the procedure is asked about the item for that user, or
    ''' for strUserId when UID is omitted. A nonzero scalar means the right is granted.
    ''' </summary>
    Public Function FileFolderRight(ByVal fid As String, ByVal FR As RIGHT, Optional ByVal UID As String = Nothing) As Boolean
        Try
            Dim flg As Integer

            If Not UID Is Nothing Then
                ' Single quotes in UID are doubled so the id stays inside the SQL string literal.
                If objDB.cmdExecuteScalar("Select userid from UserGroup where Groupid='GR0001' and userid='" & UID.Replace("'", "''") & "'", False).ToString = UID.ToString Then
                    Return True
                End If
            ElseIf modOpenvault.blnIsAdmin = True Then
                Return True
            End If
            ' A 15-character id is cut to its first 10 characters, the same id length GetPath
            ' sends.
            If fid.Length = 15 Then
                fid = fid.Substring(0, 10)
            End If
            ' Each enum member maps to its own numeric value; a member missing from this list
            ' would leave flg at 0.
            Select Case FR
                Case RIGHT.CHANGEOWNER
                    flg = 9
                Case RIGHT.CHANGESECURITY
                    flg = 8
                Case RIGHT.CREATEVERSION
                    flg = 5
                Case RIGHT.EXPORT
                    flg = 11
                Case RIGHT.LIST
                    flg = 1
                Case RIGHT.NEWFILE
                    flg = 4
                Case RIGHT.NEWFOLDER
                    flg = 10
                Case RIGHT.OVERWRITEANDDELETE
                    flg = 7
                Case RIGHT.PREVIEW
                    flg = 2
                Case RIGHT.READ
                    flg = 3
                Case RIGHT.SETAVAILABLEPROFILE
                    flg = 12
                Case RIGHT.UNDOCHECKOUT
                    flg = 6

            End Select

            arrParam = New ArrayList
            arrValue = New ArrayList

            arrParam.Add("FLFDID")
            arrValue.Add(fid)

            arrParam.Add("UID")
            If UID Is Nothing Then
                arrValue.Add(strUserId)
            Else
                arrValue.Add(UID)
            End If

            arrParam.Add("SETEMPID")
            arrValue.Add(System.DBNull.Value)

            arrParam.Add("RIGHTID")
            arrValue.Add(flg)


            Dim val As Integer = objDB.storeProcedureScalar("FILEFOLDERRIGHT", arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)
            If val <> 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            ' Unlike the other helpers, this one rethrows after logging, so callers must handle a
            ' failed rights check.
            Throw ex

        Finally
        End Try

    End Function

    ''' <summary>
    ''' Adds the OpenVault value under the product key in HKLM only if it is absent, so an existing
    ''' value is never overwritten. The key is first opened read-only and reopened writable only
    ''' when a write is needed. If the write fails, for example without rights to HKLM, the
    ''' exception is logged.
    ''' </summary>
    Public Sub createRegistry()
        Try
            Using readKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro")
                If readKey.GetValue("OpenVault") Is Nothing Then
                    Using writeKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                        writeKey.SetValue("OpenVault", "MelraNex")
                    End Using
                End If
            End Using

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

End Module
