' Supplies shared support code: audit event and rights codes, a Firebird connection test, Windows
' Search setup, the first network adapter's hardware address, and the round trip of stored
' settings blobs through a temporary XML file under the user's application data folder. In that
' round trip, the settings come out of the database into the file and are patched there with any
' missing newer columns. They are then read back as bytes and written to the same row, and the
' file is deleted. EditXmlFile drives this round trip by calling UpdateXML once per row.
' InstallWinSearch relies on CheckWinSearchVersion and CheckWinSearchService to decide whether to
' prompt and reset the index scopes.
Imports System.Management

#Region " Api Declarations "

Namespace DranoLia

    Partial Module MainModule

        ''' <summary>
        ''' Values count up from Add = 0 to AuditTrail = 16, no name takes 17, and NewVersion and
        ''' DeleteVersion are pinned at 18 and 19. The aliases below reuse these numbers, so one
        ''' stored value can stand for several names and cannot be turned back into a single one.
        ''' </summary>
        Enum AuditEvent
            Add
            Copy
            Delete
            [Move]
            ChangedOwner
            CheckedIn
            CheckedOut
            Restore
            PermanentDeleted
            ProfileChanged
            Renamed
            Routed
            Scanned
            ChangedSecurity
            VersionChanged
            Viewed
            AuditTrail
            NewVersion = 18
            DeleteVersion = 19
            ' The same events under the names their callers use.
            AudittrailChanged = AuditTrail
            ChangedProfile = ProfileChanged
            CheckIn = CheckedIn
            Checkout = CheckedOut
            CopySource = Copy
            FileCopied = Copy
            FileCreated = Add
            FileModified = Add
            Import = Add
            FileScanned = Scanned
            Scan = Scanned
            ''' <summary>
            ''' FileVersion maps to NewVersion (18), not to VersionChanged (14), unlike Version and
            ''' VersionCurrent below.
            ''' </summary>
            FileVersion = NewVersion
            ''' <summary>
            ''' OPEN, PrintPreview, OPEN_FILE and VersionView all equal Viewed, 15, so audits
            ''' written under any of them read back alike.
            ''' </summary>
            OPEN = Viewed
            PrintPreview = Viewed
            OPEN_FILE = Viewed
            VersionView = Viewed
            ObjectsRenamed = Renamed
            Rename = Renamed
            RenameDocument = Renamed
            PERMANENTLY_DELETED = PermanentDeleted
            REMOVED = Delete
            RESTORED = Restore
            Version = VersionChanged
            VersionCurrent = VersionChanged
        End Enum

        ''' <summary>
        ''' Modules, ConnMode, APPRIGHT and RIGHT start at 1, so the default value 0 of an unset
        ''' variable of these types matches no named member.
        ''' </summary>
        Enum Modules
            backup = 1
            export = 2
        End Enum

        Enum ConnMode
            Connect = 1
            Disconnect = 2
            Logoff = 3
        End Enum

        Enum APPRIGHT
            QUERYAUDITTRAIL = 1
            CREATEPROFILEPROPERTY = 2
            CUSTOMIZEFLAGS = 3
        End Enum

        Enum RIGHT
            FLIST = 1
            FREAD = 2
            FWRITEVERSION = 3
            FWRITE = 4
            FDELETE = 5
            FCHANGEPROFILE = 6
            FUNDOCHECKOUT = 7
            FCHANGESECURITY = 8
            FCHANGEOWNER = 9
        End Enum

        Private Delegate Sub Display()

        ''' <summary>
        ''' Returns True only when the database file exists and a connection to it with SYSDBA and
        ''' the given password both opens and closes. A missing file returns False, and so does any
        ''' exception, which is also logged.
        ''' </summary>
        Public Function FirebirdOpen(ByVal strFirePath As String, ByVal strPwd As String) As Boolean
            Try
                If IO.File.Exists(strFirePath & "\DVPro.fdb") Then
                    ' strFirePath is the folder holding the database file; the server is the local
                    ' machine name, and the file name is appended after a backslash.
                    Dim objtest As New FirebirdSql.Data.FirebirdClient.FbConnection("Server=" & System.Environment.MachineName() & ";Database=" & strFirePath & "\DVPro.fdb;User=SYSDBA;" & PasswordPair(strPwd))
                    objtest.Open()
                    objtest.Close()
                    ' Clearing the pool closes the pooled physical connection, so the test leaves
                    ' no open connection on the database file after it returns.
                    FirebirdSql.Data.FirebirdClient.FbConnection.ClearPool(objtest)

                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error Then MsgBox(ex.ToString())
                Return False
            End Try
        End Function

        Public Sub InstallWinSearch()
            Try
                ' If the key is missing, OpenSubKey returns Nothing and the chained GetValue
                ' throws into the Catch, so no prompt is shown.
                If Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DonotPromptIdx") = False Then
                    Dim inti As Integer = CheckWinSearchVersion()
                    ' AndAlso binds tighter than OrElse: prompt when the service cannot be started
                    ' and no version is found, or when the service is available and the major
                    ' version is below 3. For example, an available service at version 4 skips the
                    ' prompt. Each CheckWinSearchService call may start the service.
                    If CheckWinSearchService() = False AndAlso inti = 0 OrElse (CheckWinSearchService() = True AndAlso inti < 3) Then
                        objfrmPrompt = New frmWinSearchPrompt
                        objfrmPrompt.ShowDialog()
                        ' The value is read after the dialog has closed, so anything written while
                        ' the prompt was open is seen here.
                        If Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("Installbyus") = True Then
                            strDocsLocation = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DocsLocation")
                            Dim directorypath As String = strDocsLocation & "docs\"
                            ' The stored URLs are compared case-sensitively against this lowercase
                            ' form, so a rule differing only in letter case counts as different
                            ' and is removed.
                            directorypath = directorypath.ToLower
                            Dim objsearch As New Microsoft.Search.Interop.CSearchManagerClass
                            Dim objcatalog As Microsoft.Search.Interop.CSearchCatalogManager = objsearch.GetCatalog("SystemIndex")
                            Dim objmanager As Microsoft.Search.Interop.CSearchCrawlScopeManager = objcatalog.GetCrawlScopeManager
                            objmanager.RevertToDefaultScopes()
                            Dim strarray() As String = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows Search\CrawlScopeManager\Windows\SystemIndex\WorkingSetRules").GetSubKeyNames
                            Dim blnfound As Boolean = False
                            Dim strlocation, strurlvalue As String
                            For i As Integer = 0 To strarray.Length - 1
                                strurlvalue = "file:///" + directorypath.ToLower
                                strlocation = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows Search\CrawlScopeManager\Windows\SystemIndex\WorkingSetRules\" + strarray(i)).GetValue("URL")
                                If strurlvalue <> strlocation Then
                                    objmanager.RemoveDefaultScopeRule(strlocation)
                                End If
                            Next
                            objmanager.SaveAll()
                        End If
                    End If
                End If
            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error Then MessageBox.Show(ex.ToString())
            End Try
        End Sub

        Public Function CheckWinSearchService() As Boolean
            Dim sc As ServiceProcess.ServiceController
            Try
                ' Any failure, such as a missing service or no right to start it, returns False.
                ' Start only requests the start, so True does not mean the service is already
                ' running.
                sc = New ServiceProcess.ServiceController("Windows Search")
                If sc.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    sc.Start()
                End If
                Return True
            Catch ex As Exception
                Return False
            Finally
                sc.Dispose()
            End Try
        End Function

        Public Function CheckWinSearchVersion() As Integer
            Try
                If Not Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows Search") Is Nothing Then
                    ' The first two characters of CurrentVersion are taken as the major number, so
                    ' a value beginning "10" gives 10. A missing value or non-numeric text throws
                    ' and yields 0, the same as having no Windows Search key.
                    Return CInt(Mid(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows Search").GetValue("CurrentVersion").ToString(), 1, 2))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Returns the address of the first enumerated adapter with IPEnabled set, with colons
        ''' stripped, so a 17-character colon form becomes 12 hex characters. With no such adapter
        ''' it returns an empty string; every object is disposed as the loop goes on.
        ''' </summary>
        Public Function GetMACAddress() As String
            Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim moc As ManagementObjectCollection = mc.GetInstances
            Dim strMACAddress As String = String.Empty

            For Each mo As ManagementObject In moc
                If strMACAddress = String.Empty Then
                    If CBool(mo("IPEnabled")) Then
                        strMACAddress = mo("MacAddress").ToString()
                    End If
                End If
                mo.Dispose()
            Next
            strMACAddress = strMACAddress.Replace(":", "")
            Return strMACAddress
        End Function

        ''' <summary>
        ''' The leftover temp file is deleted first because UpdateXML opens it with OpenOrCreate,
        ''' which does not truncate, so stale trailing bytes would otherwise survive a shorter
        ''' write. Then each USERMASTER row with delflag '1' is processed with its user id, and
        ''' finally SETTING row 1 with no id.
        ''' </summary>
        Private Function EditXmlFile()
            Dim bt() As Byte
            Dim Ds As DataSet = New DataSet
            If IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml") Then
                IO.File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
            End If
            Try
                Ds = objDB.cmdDataset("select userid from usermaster where delflag='1'")
                Dim Cnt As Short
                For Cnt = 0 To Ds.Tables(0).Rows.Count - 1
                    Dim strUserId As String = Ds.Tables(0).Rows(Cnt)(0)
                    ' Quotes in the id are doubled so the SQL literal stays intact.
                    bt = objDB.cmdExecuteScalar("select USERSETTING from USERMASTER WHERE USERID='" & strUserId.Replace("'", "''") & " 'and delflag='1'", False)
                    UpdateXML(bt, strUserId)
                Next
                Windows.Forms.Application.DoEvents()
                bt = objDB.cmdExecuteScalar("select USERSETTING from SETTING WHERE SR_NO='1'", False)
                UpdateXML(bt)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Function
        ''' <summary>
        ''' bt is ByRef, so the caller's array is replaced by the bytes re-read from the file. With
        ''' strUserID Nothing, SETTING row 1 is updated; otherwise the USERMASTER row for the
        ''' trimmed id is.
        ''' </summary>
        Public Sub UpdateXML(ByRef bt() As Byte, Optional ByVal strUserID As String = Nothing)
            Dim fs As IO.FileStream
            Dim Ds As DataSet = New DataSet
            Try
                fs = New IO.FileStream(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml", IO.FileMode.OpenOrCreate, IO.FileAccess.Write)

                ' A null or under-10-byte blob is treated as no settings. CheckXMLFile must leave
                ' a file at this path, because the read-back below opens it with FileMode.Open and
                ' would otherwise throw into the Catch.
                If bt Is Nothing OrElse bt.Length < 10 Then
                    fs.Close()
                    IO.File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                    CheckXMLFile()
                Else
                    ' All but the last byte is written, matching the read-back below, which stores
                    ' one extra trailing zero byte, so a blob saved by this method is restored to
                    ' exactly the file it came from.
                    fs.Write(bt, 0, bt.Length - 1)
                    fs.Close()
                    Windows.Forms.Application.DoEvents()
                    Ds.ReadXml(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                    ' Settings of an older version get the two newer settings with their defaults.
                    If Not Ds.Tables(0).Columns.Contains("scannersize") Then
                        Ds.Tables(0).Columns.Add("scannersize", Type.GetType("System.String"))
                        ' Rows(0) requires at least one row in the settings table; an empty table
                        ' throws into the Catch.
                        Ds.Tables(0).Rows(0)("scannersize") = "750,679"
                    End If
                    If Not Ds.Tables(0).Columns.Contains("ondblclickcheckoutfile") Then
                        Ds.Tables(0).Columns.Add("ondblclickcheckoutfile", Type.GetType("System.String"))
                        Ds.Tables(0).Rows(0)("ondblclickcheckoutfile") = "False"
                    End If
                    If IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml") Then
                        IO.File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                    End If
                    Ds.WriteXml(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                End If

                ' Read File and update the DataBase
                fs = New IO.FileStream(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml", IO.FileMode.Open)
                ' ReDim bt(n) gives n + 1 elements, so a 1,000-byte file becomes a 1,001-byte blob
                ' whose last byte stays zero.
                ReDim bt(CInt(fs.Length))
                fs.Position = 0
                fs.Read(bt, 0, Convert.ToInt32(fs.Length))
                fs.Close()
                Dim Paramname As New ArrayList
                Paramname.Add("Blob")
                Dim ParamValue As New ArrayList
                ' The two lists are parallel: the name Blob is paired with the byte array at the
                ' same index.
                ParamValue.Add(bt)
                If strUserID Is Nothing Then
                    objDB.cmdExecuteNonQuery("Update SETTING set usersetting = @Blob where SR_NO='1'", Paramname, ParamValue)
                Else
                    objDB.cmdExecuteNonQuery("Update USERMASTER set usersetting = @Blob where userid='" & strUserID.Trim.Replace("'", "''") & "'", Paramname, ParamValue)
                End If
                Paramname = Nothing
                ParamValue = Nothing
                ' Removing the file here lets the next call start from no file, as EditXmlFile's
                ' first step also ensures.
                If IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml") Then
                    IO.File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                End If

            Catch ex As Exception
                WriteLog(ex.ToString())
                If Show_Error Then
                    MsgBox(ex.ToString())
                End If
            End Try
        End Sub

    End Module

End Namespace
#End Region
