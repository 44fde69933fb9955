' A shared helper module for the open dialog. It fetches shell icons for extensions and special
' folders through SHGetFileInfo, reads extension type names from the registry, loads message text
' from an embedded XML resource, switches the wait cursor, trims the working set, tests strings
' for listed characters and appends to a size-capped log. Its Catch blocks hand the exception to
' WriteLog, and most also show it when Show_Error is set. When an exception is caught, the icon
' functions return BlankIcon instead. WaitCursor must run before DefaultCursorSB, which restores
' the cursor WaitCursor saved in curCursor.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Xml
Imports Microsoft.Win32

''' <summary>
''' The helper module the dialog's pieces call. Joined from 016's modOpenvault (logging, memory,
''' icons by extension, messages, Checkstring), DranoLia's MainModule and clsGetIcon (cursor,
''' icon list, special-folder icons) and 014's Module_AdvSetting (DefaultCursorSB).
''' </summary>
Module modOpenDialog

    ''' <summary>
    ''' When True, most Catch blocks here also show the full exception text in a message box; when
    ''' False, errors go only to the log.
    ''' </summary>
    Public Show_Error As Boolean = False

    ''' <summary>
    ''' Shared by every Message call, which reloads it each time before searching it.
    ''' </summary>
    Public xmldoc As New XmlDocument

    Public strDVTitle As String = "Melranex Professional"

    ''' <summary>
    ''' Gains one empty string per fillIconCollection call, so its count keeps step with the items
    ''' added to iconCombo.
    ''' </summary>
    Public IconArrayMain As New ArrayList

    Public iconCombo As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox

    ''' <summary>
    ''' The paths chosen in the dialog; showOpenDialog returns this list.
    ''' </summary>
    Public strPath As ArrayList

    ''' <summary>
    ''' LoadApplicationIcon assigns whatever this holds to the form's Icon.
    ''' </summary>
    Public newImage As Icon

    ''' <summary>
    ''' Set by WaitCursor and read back by DefaultCursorSB; it stays Nothing until WaitCursor has
    ''' run.
    ''' </summary>
    Private curCursor As Cursor

    ''' <summary>
    ''' Passing -1 for both sizes asks Windows to trim the process working set, which is how
    ''' OptimizeMemory uses it.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean

    ''' <summary>
    ''' Folder ids for SHGetSpecialFolderLocation; the FLAG_ values sit in the high byte covered by
    ''' FLAG_MASK and are combined with a folder id by Or.
    ''' </summary>
    Public Enum CSIDL As Integer
        DESKTOP = 0
        INTERNET = 1
        PROGRAMS = 2
        CONTROLS = 3
        PRINTERS = 4
        PERSONAL = 5
        FAVORITES = 6
        STARTUP = 7
        RECENT = 8
        SENDTO = 9
        BITBUCKET = 10
        STARTMENU = 11
        MYDOCUMENTS = 12
        MYMUSIC = 13
        MYVIDEO = 14
        DESKTOPDIRECTORY = 16
        DRIVES = 17
        NETWORK = 18
        NETHOOD = 19
        FONTS = 20
        TEMPLATES = 21
        COMMON_STARTMENU = 22
        COMMON_PROGRAMS = 23
        COMMON_STARTUP = 24
        COMMON_DESKTOPDIRECTORY = 25
        APPDATA = 26
        PRINTHOOD = 27
        LOCAL_APPDATA = 28
        ALTSTARTUP = 29
        COMMON_ALTSTARTUP = 30
        COMMON_FAVORITES = 31
        INTERNET_CACHE = 32
        COOKIES = 33
        HISTORY = 34
        COMMON_APPDATA = 35
        WINDOWS = 36
        SYSTEM = 37
        PROGRAM_FILES = 38
        MYPICTURES = 39
        PROFILE = 40
        SYSTEMX86 = 41
        PROGRAM_FILESX86 = 42
        PROGRAM_FILES_COMMON = 43
        PROGRAM_FILES_COMMONX86 = 44
        COMMON_TEMPLATES = 45
        COMMON_DOCUMENTS = 46
        COMMON_ADMINTOOLS = 47
        ADMINTOOLS = 48
        CONNECTIONS = 49
        COMMON_MUSIC = 53
        COMMON_PICTURES = 54
        COMMON_VIDEO = 55
        RESOURCES = 56
        RESOURCES_LOCALIZED = 57
        COMMON_OEM_LINKS = 58
        CDBURN_AREA = 59
        COMPUTERSNEARME = 61

        FLAG_PER_USER_INIT = &H800
        FLAG_NO_ALIAS = &H1000
        FLAG_DONT_VERIFY = &H4000
        FLAG_CREATE = &H8000
        FLAG_MASK = &HFF00
    End Enum

    ''' <summary>
    ''' These bits are Or'ed into uFlags; SHGFI_LARGEICON is zero, so leaving out SHGFI_SMALLICON is
    ''' what selects the large icon.
    ''' </summary>
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1 ' : Small icon
    Private Const SHGFI_LARGEICON As Integer = &H0    ' Large icon
    Private Const SHGFI_UseFileAttributes As Integer = &H10

    Private Const SHGFI_TYPENAME As Integer = &H400
    Public Const SHGFI_PIDL As Integer = 8
    Public Const SHGFI_SYSICONINDEX As Integer = &H4000

    ''' <summary>
    ''' The layout must match the shell's structure, with fixed 260- and 80-character buffers,
    ''' because Marshal.SizeOf of it is passed as cbFileInfo.
    ''' </summary>
    Public Structure SHFILEINFO
        Public hIcon As IntPtr ' : handle to the icon that represents the file
        Public iIcon As Integer ' : index of the icon
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>
    ''' This overload takes a PIDL instead of a path and is the one GetSpecialIcon calls together
    ''' with SHGFI_PIDL.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHGetFileInfo", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Function SHGetFileInfo(
        pszPath As IntPtr,
        ByVal dwFileAttributes As Integer,
        ByRef psfi As SHFILEINFO,
        cbFileInfo As Integer,
        uFlags As Integer
    ) As IntPtr
    End Function

    Private Declare Auto Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' With SHGFI_UseFileAttributes the shell does not need the file to exist, so a bare extension
    ''' such as ".pdf" is enough.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" _
    (ByVal pszPath As String, _
    ByVal dwFileAttributes As Integer, _
    ByRef psfi As SHFILEINFO, _
    ByVal cbFileInfo As Integer, _
    ByVal uFlags As Integer) As IntPtr

    <DllImport("Shell32", EntryPoint:="SHGetSpecialFolderLocation", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function SHGetSpecialFolderLocation(ByVal hWndOwner As Integer, ByVal csidl As Integer, ByRef ppidl As IntPtr) As Integer : End Function

    Public Function GetDefaultIcon(ByVal [extension] As String, ByVal flgMode As Short, Optional ByVal UseSmallIcon As Boolean = True) As Icon
        Try

            Dim hImg As IntPtr
            Dim shfi As SHFILEINFO

            shfi = New SHFILEINFO()
            shfi.szDisplayName = New String(Chr(0), 260)
            shfi.szTypeName = New String(Chr(0), 80)

            If (UseSmallIcon) = True Then
                hImg = SHGetFileInfo([extension], _
                    0, shfi, _
                    System.Runtime.InteropServices.Marshal.SizeOf(shfi), _
                    SHGFI_ICON Or SHGFI_SMALLICON Or SHGFI_UseFileAttributes)
            Else
                hImg = SHGetFileInfo([extension], _
                    0, shfi, _
                    System.Runtime.InteropServices.Marshal.SizeOf(shfi), _
                    SHGFI_ICON Or SHGFI_LARGEICON Or SHGFI_UseFileAttributes)

            End If
            Dim ico As Icon
            ' Clone gives the returned Icon its own handle, so destroying the shell's handle on
            ' the next line leaves the returned copy usable.
            ico = CType(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone(), Icon)
            DestroyIcon(shfi.hIcon)
            Return ico

        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Without the shell's icon a blank one keeps the image lists and the listing going.
            Return BlankIcon(UseSmallIcon)
        End Try
    End Function

    Public Function GetSpecialIcon(ByVal CSID As CSIDL, ByVal UseSmallIcon As Boolean) As Icon
        Dim hImg As IntPtr
        Dim ret As Integer
        Dim shfi As New SHFILEINFO
        Dim pidl As IntPtr
        Try

            ' Initialize
            shfi.szDisplayName = New String(Chr(0), 260)
            shfi.szTypeName = New String(Chr(0), 80)
            If UseSmallIcon = True Then
                ' The PIDL returned here is passed with SHGFI_PIDL so SHGetFileInfo reads it as an
                ' item id list rather than a path string.
                ret = SHGetSpecialFolderLocation(0, CSID, pidl)
                hImg = SHGetFileInfo(pidl, 0,
                    shfi, Marshal.SizeOf(shfi),
                    SHGFI_SMALLICON Or SHGFI_SYSICONINDEX Or SHGFI_ICON Or SHGFI_UseFileAttributes Or SHGFI_TYPENAME Or SHGFI_PIDL)
            Else
                ret = SHGetSpecialFolderLocation(0, CSID, pidl)
                hImg = SHGetFileInfo(pidl, 0,
                    shfi, Marshal.SizeOf(shfi),
                    SHGFI_LARGEICON Or SHGFI_SYSICONINDEX Or SHGFI_ICON Or SHGFI_UseFileAttributes Or SHGFI_PIDL)
            End If
            ' The Icon wraps shfi.hIcon directly, with no Clone and no DestroyIcon, unlike
            ' GetDefaultIcon.
            GetSpecialIcon = System.Drawing.Icon.FromHandle(shfi.hIcon)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Return BlankIcon(UseSmallIcon)
        End Try
    End Function

    ''' <summary>
    ''' An empty 16x16 bitmap for small icons or 32x32 for large ones, turned into an icon handle.
    ''' </summary>
    Private Function BlankIcon(ByVal UseSmallIcon As Boolean) As Icon
        Dim size As Integer = If(UseSmallIcon, 16, 32)
        Return System.Drawing.Icon.FromHandle(New Bitmap(size, size).GetHicon())
    End Function

    ''' <summary>
    ''' The type name shown for an extension such as ".txt": the description of the extension's
    ''' registered class, or "TXT File" when none is registered.
    ''' </summary>
    Public Function GetExtensionInfo(ByVal strExt As String) As String
        Try
            ' This takes two registry hops. HKCR\.txt holds a class name such as "txtfile" as its
            ' default value, and that class key's default value is the description returned.
            Dim rkExt As RegistryKey = Registry.ClassesRoot.OpenSubKey(strExt)
            If rkExt IsNot Nothing AndAlso CStr(rkExt.GetValue("")) <> "" Then
                Dim rkClass As RegistryKey = Registry.ClassesRoot.OpenSubKey(CStr(rkExt.GetValue("")))
                If rkClass IsNot Nothing AndAlso CStr(rkClass.GetValue("")) <> "" Then
                    Return CStr(rkClass.GetValue(""))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        ' Reached when either key or value is missing or the registry read fails; TrimStart
        ' removes every leading dot, so "..gz" gives "GZ File".
        Return strExt.TrimStart("."c).ToUpper & " File"
    End Function

    Public Sub fillIconCollection(ByVal i As Short)
        Try
            ' For i = 0 the new item gets value 1 and image index 1; any failure is swallowed
            ' without logging.
            iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i + 1, i + 1)})
            IconArrayMain.Add("")
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the embedded msgOpenDialog.xml into the shared xmldoc on every call. The tag is
    ''' matched case-sensitively and only its first element is used. Returns Nothing if the tag is
    ''' missing.
    ''' </summary>
    Public Function Message(ByVal tag As String) As String
        Try
            ' The resource name is built from the module type's namespace plus
            ' "msgOpenDialog.xml".
            xmldoc.Load(New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(modOpenDialog), "msgOpenDialog.xml")))
            Dim xmlNOdelist As XmlNodeList = xmldoc.GetElementsByTagName(tag)
            ' Item(0) is Nothing for an unknown tag, so InnerText throws and the Catch leaves the
            ' result as Nothing.
            Message = xmlNOdelist.Item(0).InnerText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Sub OptimizeMemory()
        Try
            Dim myProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
            SetProcessWorkingSetSize(myProcess.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The memory trim runs after every icon assignment, so each form load also shrinks the working
    ''' set.
    ''' </summary>
    Public Sub LoadApplicationIcon(ByVal frm As System.Windows.Forms.Form)
        Try
            frm.Icon = newImage
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Public Sub WaitCursor()
        Try
            curCursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub DefaultCursorSB()
        Try
            ' This restores the cursor saved by the latest WaitCursor, so nested WaitCursor calls
            ' save the wait cursor itself and this then keeps showing it.
            Cursor.Current = curCursor
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each character of Pattern becomes a member of one regex character class, so the result is
    ''' True when StrValue holds any of them. Returns False when an exception is caught.
    ''' </summary>
    Public Function Checkstring(ByVal StrValue As String, ByVal Pattern As String) As Boolean
        Try
            ' "]" and "+" are removed from the pattern below, so a match on either is tested here
            ' first; for example, value "a+b" with pattern "+-" returns True.
            If (InStr(StrValue, "]") > 0 And InStr(Pattern, "]") > 0) Or (InStr(StrValue, "+") > 0 And InStr(Pattern, "+") > 0) Then
                Return True
            End If
            ' Inside the character class, doubled ( ) { } just repeat members, while backslash, ^
            ' and - are escaped so they are not read as an escape, negation or range; for example,
            ' "a-b" becomes "([a\-b])" and matches a, - or b.
            Pattern = Pattern.Replace("]", "")
            Pattern = Pattern.Replace("\", "\\")
            Pattern = Pattern.Replace(")", "))")
            Pattern = Pattern.Replace("(", "((")
            Pattern = Pattern.Replace("{", "{{")
            Pattern = Pattern.Replace("}", "}}")
            Pattern = Pattern.Replace("^", "\^")
            Pattern = Pattern.Replace("-", "\-")
            Pattern = Pattern.Replace("+", "")
            Pattern = Pattern.Replace("""", """""")
            Pattern = "([" & Pattern & "])"
            Dim charMatch As Match = Regex.Match(StrValue, Pattern)
            If charMatch.Success Then Return True
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Starts a new log once it passes 1,000,000 bytes, and the old entries are deleted. Every
    ''' error is swallowed, because the other methods call this from their Catch blocks.
    ''' </summary>
    Public Sub WriteLog(ByVal action As String)
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            ' The log lives at ApplicationData\Melranex\DVPro_Log.log; CreateText does not create
            ' the Melranex folder, so without it every write fails silently.
            If System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") = False Then
                sw = System.IO.File.CreateText(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            ElseIf FileLen(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") > 1000000 Then
                System.IO.File.Delete(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                sw = System.IO.File.CreateText(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            Else
                sw = System.IO.File.AppendText(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            End If
            sw.WriteLine("[" & Now & "] " & action)
        Catch ex As Exception
        Finally
            ' The writer is closed in Finally even when WriteLine throws, so the log file is not
            ' left open.
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
    End Sub

End Module
