' Holds the state and helpers that the forms share. It reads an encrypted database password and a
' documents folder from the current user's registry, decrypts the password with Rijndael in CBC
' mode, and builds a Firebird connection string from them. It also reads single values from an XML
' settings file, gives the next free rule id from the rulemaster table, and appends to a
' size-capped log file. getXml, getMax and OptimizeMemory log caught exceptions through WriteLog
' and show them only when show_error is True.
Imports System.Xml
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports FirebirdSql.Data.FirebirdClient
Imports DBOperation
Imports Redemption
Imports DevExpress.XtraEditors

Module Main

    ''' <summary>
    ''' When True, caught exceptions are also shown in a message box. The forms read it as
    ''' Main.show_error.
    ''' </summary>
    Public show_error As Boolean = False
    Public strDVTitle As String = "Melranex Professional"
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean
    Public objDBOperation As clsDBOperation
    Private strServerName As String = System.Net.Dns.GetHostName()
    Public fbcon As FbConnection
    ''' <summary>
    ''' Runs when the module is first used. The registry key must exist under HKEY_CURRENT_USER, or
    ''' OpenSubKey gives Nothing and GetValue throws during initialisation. If Decrypt fails, dbPwd
    ''' is Nothing.
    ''' </summary>
    Public dbPwd As String = Decrypt(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)

    ''' <summary>
    ''' The stored folder is joined directly to the relative path, so it must end with a backslash.
    ''' </summary>
    Public strDBLocation As String = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "Tab\DVPro.fdb"
    ''' <summary>
    ''' Module fields are initialised in declaration order, so this line must stay below
    ''' strServerName, dbPwd and strDBLocation, which it reads.
    ''' </summary>
    Public connectionString As String = "Server=" & strServerName & ";Database=" & strDBLocation & ";User=SYSDBA;Password=" & dbPwd & ""

    Public myMailSafe As Redemption.SafeMailItem
    Public applicationObject As Object
    Public msgForm As XtraMessageBox
    Public newImage As Icon

    ''' <summary>
    ''' The key comes from PasswordDeriveBytes over the passphrase, ASCII salt, named hash and
    ''' iteration count. keySize is in bits, so 192 gives 24 key bytes. The ASCII init vector must
    ''' be 16 bytes, the default block size. On any failure the result is Nothing.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)
            Dim cipherTextBytes As Byte()
            cipherTextBytes = Convert.FromBase64String(cipherText)
            Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)
            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)
            Dim symmetricKey As New RijndaelManaged
            symmetricKey.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)
            Dim memoryStream As New MemoryStream(cipherTextBytes)
            Dim cryptoStream As New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)
            Dim plainTextBytes As Byte()
            ' ReDim takes an upper bound, so the buffer is one byte longer than the ciphertext.
            ' Padding only adds bytes, so the plain text fits, and decryptedByteCount trims the
            ' rest in GetString.
            ReDim plainTextBytes(cipherTextBytes.Length)
            Dim decryptedByteCount As Integer
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)
            memoryStream.Close()
            cryptoStream.Close()
            Dim plainText As String
            plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)
            Decrypt = plainText
        Catch ex As Exception
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' The tag is lower-cased and XML names are case sensitive, so the file must use lower-case
    ''' element names. If the file is missing or nothing matches, Item(0) fails, the error is
    ''' logged, and the result is Nothing.
    ''' </summary>
    Function getXml(ByVal tag As String) As String
        Dim doc As New XmlDocument()
        ' With no resolver, external DTDs and entities are not fetched.
        doc.XmlResolver = Nothing
        Try
            Dim filename As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml"
            'Parse the Contents of the XmlDocument
            doc.Load(filename)
            Dim customNodeList As XmlNodeList = doc.GetElementsByTagName(tag.ToLower())
            Return customNodeList.Item(0).InnerText
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' A query result of -1 maps to 1, and any other max maps to max + 1, so 41 gives 42. The body
    ''' either returns or rethrows, so the loop runs once.
    ''' </summary>
    Function getMax() As Integer
        ' Logs and rethrows if the query throws, closing the connection after each
        ' attempt.
        While True
            Try

                Dim max As Integer = CInt(objDBOperation.cmdExecuteScalar("select  max(ruleid)  from rulemaster", False))
                Return IIf(max = -1, 1, max + 1)

            Catch ex As Exception
                WriteLog(ex.ToString())
                Throw
            Finally
                objDBOperation.closeConnection()
            End Try
        End While
    End Function
    ''' <summary>
    ''' The icon resource is looked up in the namespace of the Main module. Failures are dropped
    ''' without a log entry, leaving the form's default icon.
    ''' </summary>
    Public Sub LoadApplicationIcon(ByVal frm As System.Windows.Forms.Form)
        ' Load the application icon
        Try
            newImage = New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(Main), "AppIcon.ico"))
            frm.Icon = newImage
            OptimizeMemory()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The Win32 call reports failure through its Boolean result, not an exception, so a refused
    ''' trim is not logged.
    ''' </summary>
    Public Sub OptimizeMemory()
        'purpose of this is to reduce the working set space every time it runs and increase the memory performance of the application
        Try
            ' Get the handle of the current process
            Dim proc As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
            ' set the WorkingSetSize to -1 which indicates that the OS can page out as much memory as necessary
            SetProcessWorkingSetSize(proc.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub WriteLog(ByVal action As String)

        Dim objWriter As StreamWriter = Nothing

        Try

            ' The limit is checked before writing, so the file can pass 1,000,000 bytes by one
            ' entry. Failures, such as a missing Melranex folder, are swallowed.
            If Not File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") Then

                objWriter = File.CreateText(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")

            Else

                ' If file size is more than 1 MB, delete the file and create a new one
                If (FileLen(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") > 1000000) Then
                    File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                    objWriter = File.CreateText(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                Else
                    objWriter = File.AppendText(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")

                End If
            End If

            objWriter.WriteLine("[" & Now & "] " & action)

        Catch ex As Exception

        Finally
            ' Closing in Finally releases the file even when WriteLine throws, so the next call
            ' can open it.
            If objWriter IsNot Nothing Then
                objWriter.Close()
            End If

        End Try

    End Sub

End Module
