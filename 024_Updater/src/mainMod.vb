' Brings an installed database up to the program's version. main reads the stored version from the
' SETTING table and compares it with the version held in the registry. When the database is older,
' main runs each embedded SQL script listed after the database's version inside one SMO
' transaction. Module fields read at load time supply the server instance, database name and
' program version, while the shared conn and cmd are reused by every step. Progress goes to a log
' file through WriteLogServer, and a failing step rolls back, shows the log form through
' ShowUpdateLog and ends the process.
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors
Imports System.IO
Imports Microsoft.SqlServer.Management.Smo

Module mainMod

    Public newImage As System.Drawing.Icon
    Private WaitDlgForm As DevExpress.Utils.WaitDialogForm
    Public msgForm As DevExpress.XtraEditors.XtraMessageBox
    Public conn As Microsoft.Data.SqlClient.SqlConnection
    Public connectionString As String
    Public cmd As Microsoft.Data.SqlClient.SqlCommand

    ''' <summary>
    ''' These five fields are all read from the same registry key under HKEY_LOCAL_MACHINE when the
    ''' module is first touched, so that key must exist. Otherwise OpenSubKey returns Nothing and
    ''' module initialization throws.
    ''' </summary>
    Public InstanceName As String = CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName"), String)
    Private strDocsLocation As String = CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"), String)
    Private blnInstallDBbyUs As Boolean = CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs"), Boolean)
    Private DBName As String = CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName"), String)
    Private strSoftVersion As String = CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version"), String)

    ''' <summary>
    ''' Filled from SETTING.DBVERSION in main and handed to both UpdateRequired and DBUpdate.
    ''' </summary>
    Private dbVersion As String

    ''' <summary>
    ''' Kept oldest to newest by FillBuildVersionHistory, and DBUpdate relies on that order to pick
    ''' which scripts still need to run.
    ''' </summary>
    Public arrBuiltVersion As New System.Collections.ArrayList
    Public strDVTitleServer As String = "Docsvault"

    Private blnRequiredEXEUpdate As Boolean = False
    Private blnRequiredDBUpdate As Boolean = False


    Public Sub main()
        Dim infromtext_Renamed As String
        Try


            infromtext_Renamed = "Updating Database..."
            ' The dialog width grows with the message, so "Updating Database..." (20 characters)
            ' gives a 220 by 75 dialog.
            WaitDlgForm = New DevExpress.Utils.WaitDialogForm("", infromtext_Renamed & vbCr & vbLf & "Please wait...", New Size(infromtext_Renamed.Length + 200, 75))

            ' Removing the previous log makes each run start a fresh file, which WriteLogServer
            ' recreates with a version header on its first call.
            If File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\Update_Log.log") Then
                File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\Update_Log.log")
            End If

            ' The icon is an embedded resource scoped to this module's namespace, and
            ' LoadApplicationIcon later hands it to forms.
            newImage = New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(mainMod), "AppIcon.ico"))

            ' Must run before DBUpdate, which looks up the current version's position in this
            ' list.
            FillBuildVersionHistory()
            WriteLogServer("Version history read successfully")

            ' ShowUpdateLog terminates the process, so the following log line is reached only when
            ' the connection opened.
            If OpenConn() = False Then
                ShowUpdateLog()
            End If
            WriteLogServer("Database connection established successfully")

            cmd = New Microsoft.Data.SqlClient.SqlCommand
            cmd.CommandText = "SELECT DBVERSION FROM SETTING"
            cmd.Connection = conn
            ' ExecuteScalar yields the first column of the first row, converted here to a string
            ' such as "4.0.1231".
            dbVersion = cmd.ExecuteScalar()
            cmd.Dispose()
            WriteLogServer("Database version read successfully")

            ' UpdateRequired ends the process itself when both versions match, so False here means
            ' the database is newer than the program or the comparison failed.
            If UpdateRequired(dbVersion) = False Then
                ' The placeholder in the message is replaced by "v" plus the registry version
                ' before it is shown, and End then stops the program.
                XtraMessageBox.Show("The installed Docsvault program is older than the current repository version (v4.x.xxxx). Please install a matching version of Docsvault program by downloading the corresponding install file from your Client Center login.".Replace("v4.x.xxxx", "v" & strSoftVersion), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End
            End If

            WriteLogServer("Database Script Update started")
            ' DBUpdate receives the database version as the starting point, and a False result
            ' sends the user to the log form, which ends the process.
            If DBUpdate(dbVersion, strSoftVersion) = False Then
                WriteLogServer("Database Script Update failed")
                ShowUpdateLog()
            End If
            WriteLogServer("Database Script updated successfully")

            WaitDlgForm.Close()
            WaitDlgForm.Dispose()

            WriteLogServer("Updater executed successfully")

        Catch ex As Exception
            ' Any exception not handled further down is only logged, after which main returns and
            ' the program exits.
            WriteLogServer(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Applies the XML setting changes tied to one build. Only "4.0.1325" has changes, and every
    ''' other version leaves the document untouched.
    ''' </summary>
    Private Sub AddXMLTag(ByVal ver As String, ByRef xmlUserSetting As System.Xml.XmlDocument)
        Try
            Dim j As System.Xml.XmlElement
            Select Case ver
                Case "4.0.1325"
                    '----------------sysidle
                    Dim node As System.Xml.XmlNode = xmlUserSetting.SelectSingleNode("/*/sysidle")
                    If node Is Nothing Then
                        Dim root As System.Xml.XmlNode = xmlUserSetting.DocumentElement
                        j = xmlUserSetting.CreateElement("sysidle")
                        j.InnerText = "FALSE"
                        root.AppendChild(j)
                    End If

                    '----------------idleinterval
                    node = xmlUserSetting.SelectSingleNode("/*/idleinterval")
                    If node Is Nothing Then
                        Dim root As System.Xml.XmlNode = xmlUserSetting.DocumentElement
                        j = xmlUserSetting.CreateElement("idleinterval")
                        j.InnerText = "15"
                        root.AppendChild(j)
                    End If

                    ' Unlike the two tags above, which are added only when missing, this value is
                    ' always overwritten.
                    editXml("spcleftright", "190,190", xmlUserSetting)

                Case Else
            End Select
        Catch ex As Exception
            WriteLogServer("Error adding userxml-Tag:" & vbCrLf & ex.ToString())
            ' Rethrowing makes UpdateUserXML stop at its catch and return False, which rolls back
            ' the transaction in DBUpdate.
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Matches the lower-cased tag name anywhere in the document and sets only the first match. If
    ''' no element matches, Item(0) is Nothing, and the resulting exception is logged but not
    ''' rethrown, so the document stays as it was.
    ''' </summary>
    Sub editXml(ByVal tagname As String, ByVal text As String, ByRef xmlUserSetting As System.Xml.XmlDocument)
        Try
            Dim j As System.Xml.XmlNodeList = xmlUserSetting.GetElementsByTagName(tagname.ToLower())
            j.Item(0).InnerText = text
        Catch ex As Exception
            WriteLogServer("Error editing userxml-Tag:" & vbCrLf & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Applies AddXMLTag for the given version to the system XML settings and then to each user's
    ''' settings, all stored as binary columns. Returns True only when every update succeeded.
    ''' </summary>
    Private Function UpdateUserXML(ByVal ver As String) As Boolean
        WriteLogServer("Update user xmlsetting started")
        Dim dt As New DataTable
        Dim BinaryArray() As Byte
        Dim objMemoryStream As MemoryStream
        Dim XMLUserSettingdoc As System.Xml.XmlDocument

        Try
            ' get all users xmlsettings
            cmd = New Microsoft.Data.SqlClient.SqlCommand
            cmd.CommandText = "Select USERID,USERSETTING from USERMASTER"
            cmd.Connection = conn
            Dim adp = New Microsoft.Data.SqlClient.SqlDataAdapter(cmd)
            ' All users are captured before the system settings change, so the loop below sees
            ' each user's original value.
            adp.Fill(dt)
            adp.Dispose()
            cmd.Dispose()

            ' get system xmlsetting and update xml with new tag content
            cmd = New Microsoft.Data.SqlClient.SqlCommand
            cmd.CommandText = "select usersetting from setting"
            cmd.Connection = conn
            ' The column holds the XML as raw bytes. If it is NULL, the MemoryStream constructor
            ' throws and the function returns False.
            BinaryArray = cmd.ExecuteScalar()
            cmd.Dispose()

            'Fill XMLdoc with Binary content
            XMLUserSettingdoc = New System.Xml.XmlDocument()
            objMemoryStream = New MemoryStream(BinaryArray)
            XMLUserSettingdoc.Load(objMemoryStream)
            objMemoryStream.Dispose()

            ' Add version related xml content
            AddXMLTag(ver, XMLUserSettingdoc)

            BinaryArray = Nothing

            ' Fill binary array
            objMemoryStream = New MemoryStream()
            XMLUserSettingdoc.Save(objMemoryStream)
            BinaryArray = objMemoryStream.ToArray

            ' update system xmlsetting
            cmd = New Microsoft.Data.SqlClient.SqlCommand
            ' No WHERE clause, so every row of SETTING receives the updated document.
            cmd.CommandText = "update setting set usersetting=@xmlSetting"
            cmd.Connection = conn
            ' The parameter size is set to the exact byte count of the serialized document.
            cmd.Parameters.Add("@xmlSetting", SqlDbType.VarBinary, BinaryArray.Length).Value = BinaryArray
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            BinaryArray = Nothing

            ' clear out user xmlsettings which are null
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Users with NULL or empty settings get a copy of the system settings that were
                ' already updated above, which is why the system row is written before this loop
                ' and why AddXMLTag is not repeated for them.
                If (IsDBNull(dt.Rows(i)("USERSETTING")) OrElse CType(dt.Rows(i)("USERSETTING"), Byte()).Length = 0) Then
                    cmd = New Microsoft.Data.SqlClient.SqlCommand
                    cmd.CommandText = "update usermaster set usersetting=(select usersetting from setting) where userid=@userId"
                    cmd.Connection = conn
                    cmd.Parameters.AddWithValue("@userId", dt.Rows(i)("USERID"))
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                Else
                    ' write xml tag for all other users
                    BinaryArray = CType(dt.Rows(i)("USERSETTING"), Byte())

                    'Fill XMLdoc with Binary content
                    XMLUserSettingdoc = New System.Xml.XmlDocument()
                    objMemoryStream = New MemoryStream(BinaryArray)
                    XMLUserSettingdoc.Load(objMemoryStream)
                    objMemoryStream.Dispose()

                    ' Add version related xml content
                    AddXMLTag(ver, XMLUserSettingdoc)

                    BinaryArray = Nothing

                    ' Fill binary array
                    objMemoryStream = New MemoryStream()
                    XMLUserSettingdoc.Save(objMemoryStream)
                    BinaryArray = objMemoryStream.ToArray

                    ' update user xmlsetting
                    cmd = New Microsoft.Data.SqlClient.SqlCommand
                    cmd.CommandText = "update usermaster set usersetting=@xmlSetting where userid=@userId"
                    cmd.Connection = conn
                    cmd.Parameters.Add("@xmlSetting", SqlDbType.VarBinary, BinaryArray.Length).Value = BinaryArray
                    cmd.Parameters.AddWithValue("@userId", dt.Rows(i)("USERID"))
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()

                    BinaryArray = Nothing
                End If
            Next

            WriteLogServer("User XML Updated successfully")

            Return True
        Catch ex As Exception
            WriteLogServer("Error updating userxml:" & vbCrLf & ex.ToString())
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Compares the dot-separated parts numerically, major then minor then build, and returns True
    ''' when the program is ahead. For database "4.0.1231" and program "4.0.1601", the first two
    ''' parts match and 1601 &gt; 1231, so the result is True.
    ''' </summary>
    Private Function UpdateRequired(ByVal dbVersion As String) As Boolean
        Try
            ' Equal strings end the process here, since there is nothing to update.
            If Not (dbVersion = strSoftVersion) Then
                ' Val takes the leading number of each part. A version with fewer than three parts
                ' raises an index error, which the catch logs and turns into False.
                Dim arrDBversion As String() = dbVersion.Split(".")
                Dim arrSoftversion As String() = strSoftVersion.Split(".")
                If Not (Val(arrSoftversion(0)) = Val(arrDBversion(0))) Then
                    If Val(arrSoftversion(0)) > Val(arrDBversion(0)) Then
                        WriteLogServer("Major version changed: Older Database found.")
                        Return True
                    End If
                    WriteLogServer("Major version changed: Older Docsvault found.")
                    Return False
                End If

                If Not (Val(arrSoftversion(1)) = Val(arrDBversion(1))) Then
                    If Val(arrSoftversion(1)) > Val(arrDBversion(1)) Then
                        WriteLogServer("Minor version changed: Older Database found.")
                        Return True
                    End If
                    WriteLogServer("Minor version changed: Older Docsvault found.")
                    Return False
                End If

                If Not (Val(arrSoftversion(2)) = Val(arrDBversion(2))) Then
                    If Val(arrSoftversion(2)) > Val(arrDBversion(2)) Then
                        WriteLogServer("Built version changed: Older Database found.")
                        Return True
                    End If
                    WriteLogServer("Built version changed: Older Docsvault found.")
                    Return False
                End If
            Else
                WriteLogServer("Database version and Docsvault version are same")
                End
            End If
        Catch ex As Exception
            WriteLogServer("Error in comparing Database version: " & vbCrLf & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closes the wait dialog, shows the error log form modally and then ends the process, so no
    ''' caller code after a call to this routine ever runs.
    ''' </summary>
    Private Sub ShowUpdateLog()
        WaitDlgForm.Close()
        WaitDlgForm.Dispose()
        Dim frm As New Updater.frmErrorLog
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
        End If
        frm.Dispose()
        End

    End Sub

    ''' <summary>
    ''' Builds a Windows-authentication connection string from the registry instance and database
    ''' name and leaves the opened connection in conn for every later command.
    ''' </summary>
    Private Function OpenConn() As Boolean
        Try
            connectionString = "Data Source=" & InstanceName & ";Initial Catalog=" & DBName & ";Integrated Security=True"
            conn = New Microsoft.Data.SqlClient.SqlConnection(connectionString)
            conn.Open()
            Return True
        Catch ex As Exception
            WriteLogServer("Database connection error:" & vbCrLf & ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Installs the two MSI packages from the program folder one after the other with the quiet
    ''' switch, waiting for each to exit. Failures are logged and rethrown.
    ''' </summary>
    Public Sub CLR_SMO_installation()
        Try
            Dim Sysclr As System.Diagnostics.Process = System.Diagnostics.Process.Start(Application.StartupPath & "\SQLSysClrTypes_X86.msi", "/q")
            Sysclr.WaitForExit()

            Dim SMO As System.Diagnostics.Process = System.Diagnostics.Process.Start(Application.StartupPath & "\SharedManagementObjects_X86.msi", "/q")
            SMO.WaitForExit()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs every script newer than curVer in list order on one transaction and commits only after
    ''' all of them succeed. Any failure rolls back and ends the process through ShowUpdateLog.
    ''' LatestVer is not read.
    ''' </summary>
    Private Function DBUpdate(ByVal curVer As String, ByVal LatestVer As String) As Boolean
        Try

            'install SMO
            'create new server object
            'begin transaction
            'run scripts
            'commit
            Dim dbInstallDoc As String
            ' IndexOf gives the position of the current version, and one past it is the first
            ' script to run. "4.0.1231" sits at index 1, so runs start at index 2 with 4.0.1325
            ' and 4.0.1601. A version not in the list gives -1 + 1 = 0, so all four run.
            Dim i As Short = arrBuiltVersion.IndexOf(curVer) + 1
            Try
                ' A failed package install is only logged, and the update carries on with whatever
                ' SMO is already present.
                CLR_SMO_installation()

                WriteLogServer("SMO installed successfully")
            Catch ex As Exception
                WriteLogServer("SMO Installation failed")
            End Try
            ' SMO wraps the already open connection, so the scripts use the same server and
            ' database as the rest of the module, and the transaction started below covers every
            ' script in the loop.
            Dim srv As New Server(New Microsoft.SqlServer.Management.Common.ServerConnection(conn))

            '' begin trasaction
            srv.ConnectionContext.BeginTransaction()
            WriteLogServer("Begin Transaction")

            Dim j As Short
            For j = i To arrBuiltVersion.Count - 1
                WriteLogServer("Start reading Database script v" & arrBuiltVersion(j))
                Try
                    ' The resource name is "SQL" plus the version plus ".sql", so each entry added
                    ' to the history needs a matching embedded script. The reader detects a
                    ' byte-order mark and otherwise falls back to the system default encoding.
                    Dim strmReader As New StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(mainMod), "SQL" & arrBuiltVersion(j) & ".sql"), System.Text.Encoding.Default, True)
                    dbInstallDoc = strmReader.ReadToEnd
                    strmReader.Close()
                Catch ex As Exception
                    WriteLogServer("Error in reading Database script v" & arrBuiltVersion(j) & vbCr & vbLf & ex.ToString)
                    ' A script that cannot be read rolls back the transaction, and ShowUpdateLog
                    ' then ends the process.
                    srv.ConnectionContext.RollBackTransaction()
                    WriteLogServer("Rollback Transaction")
                    ShowUpdateLog()
                End Try

                WriteLogServer("Database script read successfully")
                Try
                    WriteLogServer("Start executing Database script v" & arrBuiltVersion(j))
                    ' SMO's ExecuteNonQuery accepts a whole script containing GO batch separators,
                    ' which a plain SqlCommand would reject.
                    srv.ConnectionContext.ExecuteNonQuery(dbInstallDoc)
                    WriteLogServer("Database script executed successfully")
                Catch ex As Exception
                    srv.ConnectionContext.RollBackTransaction()
                    WriteLogServer("Rollback Transaction")
                    WriteLogServer("Error in executing Database script v" & arrBuiltVersion(j) & vbCr & vbLf & ex.ToString)
                    ShowUpdateLog()
                End Try

                ' Version 4.0.1325 also needs the stored XML settings updated once its script has
                ' run, before the loop moves on to later versions.
                Select Case arrBuiltVersion(j)
                    Case "4.0.1325"
                        If Not (UpdateUserXML(arrBuiltVersion(j))) Then
                            srv.ConnectionContext.RollBackTransaction()
                            WriteLogServer("User XML Update failed")
                            ShowUpdateLog()
                        End If
                End Select

            Next

            '' commit transaction
            srv.ConnectionContext.CommitTransaction()
            WriteLogServer("Commit Transaction")

            Return True
        Catch ex As Exception
            WriteLogServer("Error in DBUpdate Proc:" & vbCrLf & ex.ToString())
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The order of these entries defines the upgrade path, so a new build must be appended at the
    ''' end.
    ''' </summary>
    Private Sub FillBuildVersionHistory()
        Try
            arrBuiltVersion.Add("4.0.1122")
            arrBuiltVersion.Add("4.0.1231")
            arrBuiltVersion.Add("4.0.1325")
            arrBuiltVersion.Add("4.0.1601")
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Gives a form the icon that main loaded into newImage. Any error, including one caused by
    ''' calling this before main sets the icon, is ignored.
    ''' </summary>
    Public Sub LoadApplicationIcon(ByVal frm As Windows.Forms.Form)
        Try
            frm.Icon = newImage
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends one timestamped line to the update log. Creating the file writes a header with the
    ''' registry version first. Any logging error is swallowed so logging never stops the update.
    ''' </summary>
    Public Sub WriteLogServer(ByVal action As String)
        Try
            Dim logfile As StreamWriter
            If Not File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\Update_Log.log") Then
                logfile = File.CreateText(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\Update_Log.log")
                logfile.WriteLine("[" & Now & "]" & "  Software version " & Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version").ToString & "-----")
            Else
                Dim fileinfo As FileInfo = New FileInfo(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\Update_Log.log")
                ' Once the log passes 10,000,000 bytes it is deleted and started again with a new
                ' header instead of being appended to.
                If fileinfo.Length > 10000000 Then
                    File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\Update_Log.log")
                    logfile = File.CreateText(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\Update_Log.log")
                    logfile.WriteLine("[" & Now & "]" & "  Software version " & Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version").ToString & "-----")
                Else
                    logfile = File.AppendText(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\Update_Log.log")
                End If
            End If

            logfile.WriteLine("[" & Now & "] " & action)

            logfile.Close()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Reverses a base64 string encrypted with Rijndael in CBC mode, deriving the key from the
    ''' passphrase, salt, hash name and iteration count. The salt and IV are taken as ASCII text.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes() As Byte
            initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes() As Byte
            saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)

            Dim cipherTextBytes() As Byte
            cipherTextBytes = System.Convert.FromBase64String(cipherText)

            Dim password As PasswordDeriveBytes
            password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)


            Dim keyBytes() As Byte
            ' keySize is given in bits, so 256 asks the derivation for 32 key bytes.
            keyBytes = password.GetBytes(keySize / 8)
            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC

            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)


            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream(cipherTextBytes)

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

            Dim plainTextBytes() As Byte
            ' VB's ReDim takes an upper bound, so the buffer holds cipher length plus one bytes.
            ' Decrypted output is never longer than the ciphertext, so it fits.
            ReDim plainTextBytes(cipherTextBytes.Length)
            Dim decryptedByteCount As Integer
            ' The count returned here limits the decode below, so the unused tail of the buffer is
            ' not turned into text.
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

            memoryStream.Close()
            cryptoStream.Close()

            Dim plainText As String
            plainText = System.Text.Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

            ' On any exception the catch returns nothing, so callers receive Nothing instead of an
            ' error.
            Decrypt = plainText
        Catch ex As Exception

        End Try
    End Function


End Module
