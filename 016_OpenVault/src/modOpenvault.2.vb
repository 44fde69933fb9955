' Shared helpers for a Windows Forms client built on DevExpress and Firebird. They cover shell
' file-type icons, XML messages and settings, stored-procedure path and permission lookups, form
' skins, registry setup and a size-capped log. Database calls reuse the module-wide arrParam,
' arrValue and fbReader. Each caller therefore rebuilds those lists just before its call, and
' GetPath clears them afterwards. Almost every method catches its own exceptions and passes them
' to WriteLog. Show_Error decides whether the error is also shown on screen, or in GetIconIDX
' rethrown. SkinSettings loads the icon that LoadApplicationIcon later assigns, so it must run
' first.
Imports System.Xml
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports DBOperation
Imports FirebirdSql.Data.FirebirdClient
Imports System.Text.RegularExpressions

Module modOpenvault

#Region "Declarations"

    '' GLOBAL DECLARATIONS ''

    Public Show_Error As Boolean = False

    ''' <summary>
    ''' Parameter names for the next stored-procedure call. Each entry pairs by index with arrValue.
    ''' </summary>
    Public arrParam As ArrayList

    ''' <summary>
    ''' Values for the stored-procedure parameters, in the same order as arrParam.
    ''' </summary>
    Public arrValue As ArrayList

    ''' <summary>
    ''' Shared document that Message reloads from the embedded resource on every call. editXml and
    ''' getXml declare their own local document instead.
    ''' </summary>
    Public xmldoc As New XmlDocument

    Public msgForm As XtraMessageBox

    Public objDB As clsDBOperation

    ''' <summary>
    ''' Reader shared by GetPath and FileFolderRight. GetPath closes it in its Finally block.
    ''' </summary>
    Public fbReader As FbDataReader

    ''' <summary>
    ''' User id that FileFolderRight sends when the caller passes no UID.
    ''' </summary>
    Public strUserId As String

    Public strDVTitle As String = "Melranex Professioanl"

    Public iconList As New ImageList

    ''' <summary>
    ''' Extension keys already cached. A key's position here is the index GetIconIDX returns for it.
    ''' The list must be created before the first GetIconIDX call.
    ''' </summary>
    Public IconArrayMain As ArrayList

    Public iconCombo As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox

    Private nIndex = 0

    ''' <summary>
    ''' Application icon that SkinSettings loads from resources and LoadApplicationIcon assigns. It
    ''' stays Nothing until SkinSettings has run.
    ''' </summary>
    Public newImage As Icon
    ''' <summary>
    ''' Passing -1 for both sizes asks Windows to trim the process working set. OptimizeMemory uses
    ''' it this way.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean

    ''' <summary>
    ''' Frees a native icon handle. GetDefaultIcon calls it after cloning the icon into a managed
    ''' copy.
    ''' </summary>
    Private Declare Auto Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" _
    (ByVal pszPath As String, _
    ByVal dwFileAttributes As Integer, _
    ByRef psfi As SHFILEINFO, _
    ByVal cbFileInfo As Integer, _
    ByVal uFlags As Integer) As IntPtr

    ''' <summary>
    ''' Managed layout of the shell's file-info structure. The fixed string sizes make
    ''' Marshal.SizeOf report the size the shell expects.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String

    End Structure

    Private Const SHGFI_ICON = &H100 ' get icon 
    Private Const SHGFI_SMALLICON = &H1 ' get small icon 
    Private Const SHGFI_LARGEICON = &H0 ' get large icon
    ''' <summary>
    ''' With this flag the shell resolves the icon from the name or extension alone, so the file
    ''' does not need to exist.
    ''' </summary>
    Private Const SHGFI_UseFileAttributes = &H10

    ''' <summary>
    ''' When True and FileFolderRight gets no UID, every right is granted without asking the
    ''' database.
    ''' </summary>
    Public blnIsAdmin As Boolean
    ''' <summary>
    ''' Each member's number is the RIGHTID that FileFolderRight sends to the FILEFOLDERRIGHT
    ''' procedure.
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
#End Region

    ''' <summary>
    ''' Returns the shell's icon for a file type, for example ".pdf", small unless UseSmallIcon is
    ''' False. On any failure the error is logged and the function returns Nothing.
    ''' </summary>
    Public Function GetDefaultIcon(ByVal [extension] As String, ByVal flgMode As Short, Optional ByVal UseSmallIcon As Boolean = True) As Icon
        Try

            Dim hImg As IntPtr
            Dim shfi As SHFILEINFO

            shfi = New SHFILEINFO()
            ' The display and type strings are pre-filled to their fixed marshalled lengths before
            ' the structure is passed by reference.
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
            ' Icon.FromHandle does not own the native handle. Cloning gives a managed copy, so the
            ' handle can be destroyed on the next line without breaking the returned icon.
            ico = CType(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone(), Icon)
            DestroyIcon(shfi.hIcon)
            Return ico

        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a message text by element name in the embedded XML resource. It returns the inner
    ''' text of the first element with that name. A missing tag fails on Item(0) and is logged, and
    ''' the function returns Nothing.
    ''' </summary>
    Public Function Message(ByVal tag As String) As String
        Try
            Using reader As New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(modOpenvault), "msgOpvault.xml"))
                xmldoc.Load(reader)
            End Using
            Dim xmlNOdelist As XmlNodeList = xmldoc.GetElementsByTagName(tag)
            Message = xmlNOdelist.Item(0).InnerText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes text into the first element named tagname, lowercased, in the per-user settings XML
    ''' under ApplicationData, then saves the file.
    ''' </summary>
    Public Sub editXml(ByVal tagname As String, ByVal text As String, Optional ByVal blnAddremove As Boolean = False)
        Try

            Dim xmldoc As New XmlDocument

            xmldoc.Load(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")

            Dim xmlNOdelist As XmlNodeList = xmldoc.GetElementsByTagName(tagname.ToLower)

            ' Only the "shortcut" element can accumulate values. With blnAddremove True, "a@b"
            ' plus "c" becomes "a@b@c". Every other case replaces the text.
            If tagname.ToLower = "shortcut" Then
                If blnAddremove = True Then
                    xmlNOdelist.Item(0).InnerText = xmlNOdelist.Item(0).InnerText & "@" & text
                Else
                    xmlNOdelist.Item(0).InnerText = text

                End If
            Else
                xmlNOdelist.Item(0).InnerText = text
            End If
            xmldoc.Save(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Reads the inner text of the first element named tag, lowercased, from the same settings file
    ''' that editXml writes. A missing file or tag is logged and gives Nothing.
    ''' </summary>
    Public Function getXml(ByVal tag As String) As String
        Try
            Dim xmldoc As New XmlDocument

            Dim xmlFileName As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml"
            xmldoc.Load(xmlFileName)
            Dim xmlNOdelist As XmlNodeList = xmldoc.GetElementsByTagName(tag.ToLower)
            getXml = xmlNOdelist.Item(0).InnerText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Asks the GETPATH procedure for the path of a file or folder id, with STATE fixed to "N". An
    ''' empty result or any exception yields "False&gt;False". If the procedure returns no row, the
    ''' function returns Nothing.
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String) As String
        Try

            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("FID")
            arrValue.Add(filefolderid)
            arrParam.Add("STATE")
            arrValue.Add("N")
            fbReader = objDB.storeProcedureReader("GETPATH", arrParam, arrValue)
            If fbReader.Read Then
                GetPath = fbReader.Item(0).ToString
                If GetPath = "" Then
                    GetPath = "False>False"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            GetPath = "False>False"
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If fbReader IsNot Nothing Then fbReader.Close()
            objDB.fbCmd.Dispose()
            arrParam = Nothing
            arrValue = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Trims the process working set. The skin and icon helpers call it after changing a form.
    ''' </summary>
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
    ''' Applies one of ten DevExpress skins for skinid 0 to 9. Any other id leaves the form's look
    ''' unchanged. It then loads the application icon into newImage.
    ''' </summary>
    Public Sub SkinSettings(ByVal frm As XtraForm, ByVal skinid As Short)
        Try

            Select Case skinid
                Case 0
                    ' Each case sets the style to Skin and turns off the default look and the XP
                    ' theme, so the named skin applies to this form alone.
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Caramel"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 1
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Money Twins"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 2
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Lilian"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 3
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "The Asphalt World"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 4
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "iMaginary"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 5
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Coffee"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 6
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Liquid Sky"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 7
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "London Liquid Sky"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 8
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Glass Oceans"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
                Case 9
                    frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    frm.LookAndFeel.SkinName = "Stardust"
                    frm.LookAndFeel.UseDefaultLookAndFeel = False
                    frm.LookAndFeel.UseWindowsXPTheme = False
            End Select

            ' Loaded on every call, even when skinid matched no case, so newImage is ready for
            ' LoadApplicationIcon.
            newImage = New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(GetType(modOpenvault), "AppIcon.ico"))


            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when StrValue contains any character listed in Pattern. Example: Pattern "/:*"
    ''' becomes "([/:*])", which matches the "/" in "a/b". On an exception it logs and returns
    ''' False.
    ''' </summary>
    Public Function Checkstring(ByVal StrValue As String, ByVal Pattern As String) As Boolean
        Try
            ' Two characters are removed from the set below, so they are checked here first. If
            ' both strings contain "]", or both contain "+", the result is True at once.
            If (InStr(StrValue, "]") > 0 And InStr(Pattern, "]") > 0) Or (InStr(StrValue, "+") > 0 And InStr(Pattern, "+") > 0) Then
                Return True
            End If
            ' These replacements turn the listed characters into a regex character class. "\", "^"
            ' and "-" are escaped so they stay literal inside the brackets.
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
    ''' Returns the image index for an extension and adds the shell icon for a new one. A blank
    ''' extension is cached under the key "Dirgh".
    ''' </summary>
    Public Function GetIconIDX(ByRef imgMain As ImageList, ByVal ext As String) As Integer
        Dim i As Integer
        Try
            If ext.Trim = "" Then
                ext = "Dirgh"
            End If

            i = IconArrayMain.IndexOf(ext)
            ' For a new extension, the icon is appended to imgMain and a matching combo item is
            ' added. The key is recorded last, so it lands at the position that IndexOf then
            ' returns.
            If i = -1 Then
                imgMain.Images.Add(GetDefaultIcon(ext, 0))
                iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", iconList.Images.Count - 1, iconList.Images.Count - 1)})
                IconArrayMain.Add(ext)
                i = IconArrayMain.IndexOf(ext)
            End If
            GetIconIDX = i
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                Throw ex
            End If
        End Try

    End Function
    ''' <summary>
    ''' Sets the form's icon to newImage. SkinSettings must have run first, or the icon assigned is
    ''' Nothing.
    ''' </summary>
    Public Sub LoadApplicationIcon(ByVal frm As System.Windows.Forms.Form)
        Try
            frm.Icon = newImage
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether a user holds a right on a file or folder. Administrators short-circuit to
    ''' True. Everyone else gets the stored procedure's answer. Any exception is logged, optionally
    ''' shown, and rethrown to the caller.
    ''' </summary>
    Public Function FileFolderRight(ByVal fid As String, ByVal FR As RIGHT, Optional ByVal UID As String = Nothing) As Boolean
        Try
            Dim flg As Integer

            ' With an explicit UID, membership in group GR0001 grants every right. Without one,
            ' the cached blnIsAdmin flag decides instead.
            If Not UID Is Nothing Then
                If objDB.cmdExecuteScalar("Select userid from UserGroup where Groupid='GR0001' and userid='" & UID.Replace("'", "''") & "'", False).ToString = UID.ToString Then
                    Return True
                End If
            ElseIf modOpenvault.blnIsAdmin = True Then
                Return True
            End If
            ' A 15-character id is cut to its first 10 characters before the lookup. For example,
            ' "ABCDEFGHIJ12345" becomes "ABCDEFGHIJ".
            If fid.Length = 15 Then
                fid = fid.Substring(0, 10)
            End If
            ' Maps each RIGHT member to its numeric RIGHTID, which equals the enum value.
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

            ' SETEMPID is always sent as a database null.
            arrParam.Add("SETEMPID")
            arrValue.Add(System.DBNull.Value)

            arrParam.Add("RIGHTID")
            arrValue.Add(flg)


            Dim val As Integer
            fbReader = objDB.storeProcedureReader("FILEFOLDERRIGHT", arrParam, arrValue)
            ' A missing row leaves val at 0, so the answer is False. Any non-zero first column
            ' means the right is granted.
            If fbReader.Read Then val = fbReader.Item(0)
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
            Throw ex

        Finally
        End Try

    End Function

    ''' <summary>
    ''' Applies the same ten skin names as SkinSettings to a navigation bar control, but does not
    ''' touch the application icon.
    ''' </summary>
    Public Sub SkinSettingsForNavigationBar(ByVal NvCtrl As DevExpress.XtraNavBar.NavBarControl, ByVal skinid As Short)
        Try
            Select Case skinid
                Case 0
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Caramel"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 1
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Money Twins"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 2
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Lilian"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 3
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "The Asphalt World"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 4
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "iMaginary"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 5
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Coffee"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 6
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Liquid Sky"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 7
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "London Liquid Sky"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 8
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Glass Oceans"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
                Case 9
                    NvCtrl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                    NvCtrl.LookAndFeel.SkinName = "Stardust"
                    NvCtrl.LookAndFeel.UseDefaultLookAndFeel = False
                    NvCtrl.LookAndFeel.UseWindowsXPTheme = False
            End Select
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Creates the "OpenVault" value under the HKLM software key if it is missing. The key is
    ''' reopened writable only for that write, which needs rights to HKLM.
    ''' </summary>
    Public Sub createRegistry()
        Dim rkey As RegistryKey = Nothing
        Dim rkey1 As RegistryKey = Nothing
        Try
            rkey = Registry.LocalMachine
            rkey1 = rkey.OpenSubKey("Software\Melranex\DVPro")
            ' If the subkey does not exist, OpenSubKey returns Nothing and this call raises an
            ' exception, which is logged.
            If rkey1.GetValue("OpenVault") Is Nothing Then
                rkey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                rkey.SetValue("OpenVault", "MelraNex")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If rkey1 IsNot Nothing Then rkey1.Close()
            ' Closes only keys this method opened. The shared LocalMachine root is left open.
            If rkey IsNot Nothing AndAlso rkey IsNot Registry.LocalMachine Then rkey.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new log once it passes 1,000,000 bytes, and the old entries are deleted. Every
    ''' error is swallowed, because the other methods call this from their Catch blocks. If the
    ''' Melranex folder does not exist, nothing is written.
    ''' </summary>
    Public Sub WriteLog(ByVal action As String)
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            If System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") = False Then
                sw = System.IO.File.CreateText(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            ElseIf FileLen(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") > 1000000 Then
                System.IO.File.Delete(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                sw = System.IO.File.CreateText(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            Else
                sw = System.IO.File.AppendText(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            End If
            ' Each entry is prefixed with the current local date and time in brackets.
            sw.WriteLine("[" & Now & "] " & action)
        Catch ex As Exception
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
    End Sub

End Module
