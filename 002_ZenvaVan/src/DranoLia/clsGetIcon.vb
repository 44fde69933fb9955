' Gets shell icons for file extensions and special folders through shell32, and can draw small
' embedded .ico overlays on them. GetDefaultIcon and GetSpecialIcon fill a SHFILEINFO through
' SHGetFileInfo, then pass the native handle to OwnIcon, which clones it into a managed Icon and
' destroys the handle. A numeric mode sends the icon on to CustomizeImage or GetLinkImage. Both
' call DrawOverlay, which paints a resource icon into the top-left corner and returns the result
' through OwnIcon again. Each public method catches its own failures, so a caller can get Nothing
' instead of an exception.
Imports System.Reflection
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security

Namespace DranoLia
''' <summary>
''' Holds no state that the icon methods read, so one instance can serve any number of calls.
''' </summary>
Public Class clsGetIcon

    ''' <summary>
    ''' Shell special-folder IDs passed to SHGetSpecialFolderLocation as the csidl argument.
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

        ''' <summary>
        ''' Flag bits live in the high byte, and FLAG_MASK isolates them, so a flag can be Or-ed
        ''' onto a folder ID without changing the ID bits.
        ''' </summary>
        FLAG_PER_USER_INIT = &H800
        FLAG_NO_ALIAS = &H1000
        FLAG_DONT_VERIFY = &H4000
        FLAG_CREATE = &H8000
        FLAG_MASK = &HFF00
    End Enum

    ''' <summary>
    ''' SHGetFileInfo uFlags bits. SHGFI_UseFileAttributes lets the shell answer from the extension
    ''' alone, without the file existing on disk.
    ''' </summary>
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1 ' : Small icon
    Private Const SHGFI_LARGEICON As Integer = &H0    ' Large icon
    Private Const SHGFI_UseFileAttributes As Integer = &H10

    Private Const SHGFI_TYPENAME As Integer = &H400
    Private Const SHGFI_LINKOVERLAY As Integer = &H8000
    Public Const SHGFI_PIDL As Integer = 8
    Public Const SHGFI_DISPLAYNAME As Integer = &H200
    Public Const SHGFI_SYSICONINDEX As Integer = &H4000

    Private nIndex = 0

    ''' <summary>
    ''' Sequential layout with ByValTStr sizes of 260 and 80 lets Marshal.SizeOf report the native
    ''' structure size that SHGetFileInfo expects in cbFileInfo.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure SHFILEINFO
        Public hIcon As IntPtr ' : handle to the icon that represents the file
        Public iIcon As Integer ' : index of the icon
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>
    ''' IntPtr overload, used when SHGFI_PIDL is set and the first argument is an item ID list
    ''' rather than a path string.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHGetFileInfo", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function SHGetFileInfo(
        pszPath As IntPtr,
        ByVal dwFileAttributes As Integer,
        ByRef psfi As SHFILEINFO,
        cbFileInfo As Integer,
        uFlags As Integer
    ) As IntPtr
    End Function

    ''' <summary>
    ''' String overload, used for extension lookups. VBByRefStr marshals the VB string by reference.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHGetFileInfo", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function SHGetFileInfo(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszPath As String,
    ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr : End Function


    ''' <summary>
    ''' On success ppidl receives a shell-allocated ID list that the caller must free with the COM
    ''' task allocator.
    ''' </summary>
    <DllImport("Shell32", EntryPoint:="SHGetSpecialFolderLocation", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Shared Function SHGetSpecialFolderLocation(ByVal hWndOwner As Integer, ByVal csidl As Integer, ByRef ppidl As IntPtr) As Integer : End Function

    ''' <summary>
    ''' Releases a native icon handle after OwnIcon has made its managed copy.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="DestroyIcon", SetLastError:=True)>
    Private Shared Function DestroyIconHandle(ByVal hIcon As IntPtr) As Boolean : End Function

    ' A managed copy of a native icon, whose handle is then destroyed. Mono's user32 has no
    ' DestroyIcon: there the handle is left as it was before.
    Private Shared Function OwnIcon(ByVal hIcon As IntPtr) As Icon
        ' Clone is taken before DestroyIconHandle because an Icon made by FromHandle does not own
        ' the handle and would be left invalid once the handle is destroyed.
        OwnIcon = CType(Icon.FromHandle(hIcon).Clone(), Icon)
        Try
            DestroyIconHandle(hIcon)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
        End Try
    End Function

    ' The overlay is drawn at its own size in the top-left 16x16 corner of a copy of ExistingIcon;
    ' on a larger base icon it covers only that corner. This overload prefixes the resource name
    ' with the namespace of Me.GetType(). The .ico files must be embedded under that namespace.
    Private Function DrawOverlay(ByVal ExistingIcon As Icon, ByVal strIconName As String) As Icon
        Using overlayStream As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType(), strIconName), iconOverlay As New System.Drawing.Icon(overlayStream)
            Using ImgExisting As Bitmap = ExistingIcon.ToBitmap, g As Graphics = Graphics.FromImage(ImgExisting)
                g.DrawIconUnstretched(iconOverlay, New Rectangle(0, 0, 16, 16))
                ' GetHicon creates a new native handle; OwnIcon copies it and destroys it so each
                ' overlay call does not leave a handle behind.
                Return OwnIcon(ImgExisting.GetHicon())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' flgMode picks the decoration: 0 returns the shell icon unchanged, 3 adds only the link
    ''' overlay, and any other value goes to CustomizeImage.
    ''' </summary>
    Public Function GetDefaultIcon(ByVal extension As String, ByVal flgMode As Int16, Optional ByVal UseSmallIcon As Boolean = True) As Icon
        ' extension is like ".docx", ".txt" or any other extension
        ' UseSmallIcon if false, returns large icon
        Dim hImg As IntPtr
        Dim shfi As New SHFILEINFO
        Try
            ' Lowercased before the lookup, so ".DOCX" and ".docx" are passed to the shell as the
            ' same string.
            extension = extension.ToLower
            ' Initialize
            shfi.szDisplayName = New String(Chr(0), 260)
            shfi.szTypeName = New String(Chr(0), 80)

            ' Both branches differ only in SHGFI_SMALLICON versus SHGFI_LARGEICON; shfi.hIcon
            ' receives the handle either way.
            If UseSmallIcon = True Then
                hImg = SHGetFileInfo(extension, 0,
                    shfi, Marshal.SizeOf(shfi),
                    SHGFI_SMALLICON Or SHGFI_ICON Or SHGFI_UseFileAttributes)
            Else
                hImg = SHGetFileInfo(extension, 0,
                    shfi, Marshal.SizeOf(shfi),
                    SHGFI_LARGEICON Or SHGFI_ICON Or SHGFI_UseFileAttributes)
            End If
            Dim Img As System.Drawing.Icon
            ' The shell's native handle is destroyed here, so only the managed copy in Img is used
            ' afterwards.
            Img = OwnIcon(shfi.hIcon)
            Select Case flgMode
                Case 3
                    Img = GetLinkImage(Img)
                    Return Img
                Case 0
                ' Example: flgMode 4 goes to CustomizeImage, which draws CheckbyMe.ico and then
                ' the link overlay on top.
                Case Else
                    Img = CustomizeImage(Img, flgMode)
            End Select
            Return Img

        Catch ex As Exception
            ' Without the Windows shell (shell32) the plain application icon stands in, so the
            ' grid still gets an icon for every file.
            If TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException Then
                ' The fallback applies the same mode routing as the try block, but to
                ' SystemIcons.Application. Any other exception falls through and the function
                ' returns Nothing.
                If flgMode = 0 Then Return SystemIcons.Application
                If flgMode = 3 Then Return GetLinkImage(SystemIcons.Application)
                Return CustomizeImage(SystemIcons.Application, flgMode)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Modes 1 and 4 select CheckbyMe.ico; modes 2 and 5 select CheckbyOther.ico. Modes 4 and 5
    ''' also get the link overlay after the check overlay.
    ''' </summary>
    Public Function CustomizeImage(ByVal ExistingIcon As System.Drawing.Icon, ByVal flgMode As Int16) As Icon
        Dim strIconName As String
        If flgMode = 1 Or flgMode = 4 Then
            strIconName = "CheckbyMe.ico"
        ElseIf flgMode = 2 Or flgMode = 5 Then
            strIconName = "CheckbyOther.ico"
        End If
        Try

            CustomizeImage = DrawOverlay(ExistingIcon, strIconName)
            ' The link overlay is drawn on the already checked icon, so both marks share the
            ' top-left corner and link.ico is painted last.
            If flgMode = 4 Or flgMode = 5 Then CustomizeImage = GetLinkImage(CustomizeImage)

        Catch ex As Exception
            ' On failure the exception is logged and the function returns Nothing.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Overlays the embedded link.ico. On failure it shows the error only when Show_Error is set,
    ''' does not log, and returns Nothing.
    ''' </summary>
    Public Function GetLinkImage(ByVal ExistingIcon As System.Drawing.Icon) As Icon
        Dim strIconName As String
        strIconName = "link.ico"
        Try

            GetLinkImage = DrawOverlay(ExistingIcon, strIconName)
        Catch ex As Exception
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Resolves the folder's ID list, then asks SHGetFileInfo for its icon with SHGFI_PIDL so the
    ''' IntPtr overload reads pidl as an item ID list.
    ''' </summary>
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
            ' If either shell call or the copy throws, the function returns Nothing after logging.
            GetSpecialIcon = OwnIcon(shfi.hIcon)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)

        Finally
            ' Runs on every path, so the shell-allocated ID list is released even when the icon
            ' lookup throws.
            Marshal.FreeCoTaskMem(pidl)
        End Try
    End Function

End Class
End Namespace
