' Starts the program and keeps its per-user settings. ServerLogin reads the documents location and
' the encrypted database password from the registry and opens the Firebird database through
' clsDBOperation. It then rewrites the local settings XML from the admin user's stored settings
' and copies chosen values into the shared fields below. The XML helpers create that file with
' defaults and read or change single tags in it. The lookup helpers check IDs against the database
' by length and prefix. Everything that queries uses objDB, so ServerLogin must succeed first;
' addXml needs the shared doc loaded with a root element first.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Data.Odbc
Imports System.Xml
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports Microsoft.Win32
Imports System.Management

Namespace DranoLia
Partial Module MainModule

#Region "Variable Declaration"
    ''' <summary>
    ''' Filled by ServerLogin from the comma list under the "ColumnWidth" tag, one string per
    ''' column, for example eight entries from the default "162,215,60,30,60,80,80,80".
    ''' </summary>
    Public arrColumnWidth() As String
    ''' <summary>
    ''' Filled by ServerLogin from the "spcLeftRight" tag, for example {"173","857"} from
    ''' DefaultEntry's value.
    ''' </summary>
    Public arrspcLeftRight() As String

    ''' <summary>
    ''' Copied from the settings file at login; depends on the string "True" or "False" converting
    ''' to Boolean.
    ''' </summary>
    Public expandNewCab As Boolean


    ''' <summary>
    ''' Built in ServerLogin from the host name, the .FDB path and the password pair; rebuilt on
    ''' each login retry.
    ''' </summary>
    Public connectionString As String

    Public strUserId As String
    Public strUserName As String 'Login UserName
    ''' <summary>
    ''' Shared connection used by every query helper in this module; set only by ServerLogin, and
    ''' cleared and rebuilt there when the password dialog is shown.
    ''' </summary>
    Public objDB As clsDBOperation
    ''' <summary>
    ''' Set to "1" by ServerLogin only when the connection opened; the Select in ServerLogin
    ''' branches on it.
    ''' </summary>
    Public strConnectMode As String
    Public strServerName As String
    ''' <summary>
    ''' Holds the decrypted password read from the registry, so it can go into the connection
    ''' string.
    ''' </summary>
    Public dbPwd As String
    Public strCheckoutFilePath As String
    ''' <summary>Show Exceptions</summary>
    Public blnIsAdmin As Boolean

    ''' <summary>
    ''' Comma-separated window geometry strings copied from the settings file, such as the default
    ''' "630,700,0,0,0" for PreviewSize.
    ''' </summary>
    Public PDFEditorSize As String
    Public PreviewSize As String
    Public ScannerSize As String

    Public useDVPDFeditor As Boolean
    Public strDocsLocation As String
    Public strDocsPath As String


    ''' <summary>
    ''' Module-level XML document that addXml appends to. CheckXMLFile loads it before adding
    ''' defaults; getXml and editXml do not use it and always read the file from disk.
    ''' </summary>
    Public doc As XmlDocument
#End Region

#Region "Startup Function"
    ''' <summary>
    ''' The Password pair of a connection string, quoted as the syntax needs when the password holds
    ''' a ";", "=" or a quote.
    ''' </summary>
    Public Function PasswordPair(ByVal strPassword As String) As String
        Dim sbPair As New System.Text.StringBuilder()
        ' The builder quotes the value only when it needs to, so a plain password such as abc
        ' gives Password=abc.
        System.Data.Common.DbConnectionStringBuilder.AppendKeyValuePair(sbPair, "Password", strPassword)
        Return sbPair.ToString()
    End Function

    ''' <summary>
    ''' This function is used to check the database connection and gets the appstartup values
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Function ServerLogin(Optional ByVal blnDontVisible As Boolean = False, Optional ByVal blnFromApp As Boolean = False) As Boolean
        Dim hDVWnd As IntPtr
        Try
            ' The database server is taken to be the local machine, since its host name goes into
            ' the connection string.
            strServerName = System.Net.Dns.GetHostName()

            ' OpenSubKey returns Nothing when the key is missing, so a missing key raises an
            ' exception that the outer handler catches, and ServerLogin returns False.
            strDocsLocation = CStr(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DocsLocation"))
            ' DocsLocation is concatenated without a separator, so it must end with a backslash:
            ' "C:\Data\" gives "C:\Data\Docs".
            strDocsPath = strDocsLocation + "Docs"

            dbPwd = Decrypt(CStr(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd")), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)

            ' The database file lives in the Tab folder under the documents location, e.g.
            ' "C:\Data\Tab\" followed by the .FDB name; the password is added last through
            ' PasswordPair so special characters cannot break the string.
            connectionString = "Server=" & strServerName & ";Database=" & strDocsLocation & "Tab\DVPro.FDB;User=SYSDBA;" & PasswordPair(dbPwd)

            objDB = New clsDBOperation(connectionString)


            ' When the connection object reports a password problem, the object is dropped and the
            ' user is asked for a password before anything else is tried.
            If objDB.blnDBpwd Then
                objDB = Nothing
                Dim dbfrm As New frmDBpwd(strDocsLocation & "Tab")
                ' Cancelled, there is no connection to go on with; saved, the login starts again
                ' with the password saved.
                If dbfrm.ShowDialog() <> DialogResult.OK Then End
                Return ServerLogin(blnDontVisible, blnFromApp)
            End If

            If objDB.blnConOpen Then
                strConnectMode = CStr(1)
            Else
                ' A failed open ends the process after a message, so the code below runs only with
                ' an open connection.
                Dim str As String = objDB.firebirdException.Message

                ' These checks compare only a prefix: 42 characters is exactly the length of
                ' "Unable to complete network request to host", and 27 the length of "I/O error
                ' for file ReadFile". Both cases show the same SR6 text; any other error shows the
                ' raw database message.
                If Mid(str, 1, 42) = "Unable to complete network request to host" Then
                    XtraMessageBox.Show(Message("SR6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf Mid(str, 1, 27) = "I/O error for file ReadFile" Then
                    XtraMessageBox.Show(Message("SR6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    XtraMessageBox.Show(str, strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                End
            End If

            ' The identity is fixed to the admin user, and strUserId picks the settings row read
            ' below.
            strUserName = "Admin"
            blnIsAdmin = True
            strUserId = "UR0001" 'admin

            Select Case strConnectMode

                Case CStr(1)
                    Try
                        ' The local settings file is deleted first, so the copy written next comes
                        ' only from the database row.
                        If System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml") Then
                            File.Delete(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                        End If
                        Dim fs As System.IO.FileStream
                        Try
                            ' FileMode.Create makes a new file or truncates an existing one.
                            fs = New System.IO.FileStream(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml", IO.FileMode.Create, IO.FileAccess.Write)
                            Dim buf() As Byte  ' Holds the file's bytes
                            ' Reads the stored settings blob for the user whose delflag is '1';
                            ' the bytes are written to disk unchanged except for the last one.
                            buf = objDB.cmdExecuteScalar("Select USERSETTING from USERMASTER WHERE USERID='" & strUserId & "'and delflag='1'", False)
                            ' UpdateXML stores the file with one extra zero byte at the end.
                            fs.Write(buf, 0, buf.Length - 1)
                            fs.Close()
                        Catch ex As Exception
                            ' Any failure here, such as no row or a null result, removes the
                            ' partial file. CheckXMLFile then rebuilds it from the defaults, so
                            ' the getXml calls below still find their tags.
                            If fs IsNot Nothing Then fs.Close()
                            If System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml") Then
                                File.Delete(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                            End If
                            CheckXMLFile()
                        End Try


                        ' Each getXml call reloads the file from disk. Tag names are lowercased,
                        ' so "scannersize" here matches the "ScannerSize" element that
                        ' DefaultEntry wrote as "scannersize".
                        expandNewCab = getXml("expandNewCab")
                        useDVPDFView = getXml("useDVPDFView")
                        useDVPDFeditor = getXml("useDVPDFeditor")
                        alternateRow = getXml("alternateRow")
                        colorOddrows = getXml("colorOddrows")
                        PreviewSize = getXml("PreviewSize")
                        PDFEditorSize = getXml("PDFEditorSize")
                        ScannerSize = getXml("scannersize")

                        strCheckoutFilePath = getXml("CheckoutPath")
                    Catch ex As Exception
                        If Show_Error Then
                            MsgBox(ex.ToString)
                        End If
                    End Try
                    ' Set before the column-width reads below. If those reads throw, the outer
                    ' handler keeps this True, but the arrays and the LIn flag are then left
                    ' unset.
                    ServerLogin = True
                Case CStr(2)
                    ServerLogin = False
                Case CStr(3)
                    ' Mode 3 stores hDVWnd under DVHandle in the current user's key before
                    ' returning False.
                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DVHandle", hDVWnd)
                    ServerLogin = False
            End Select
            ' The comma list splits into one string per entry, for example "173,857" into
            ' {"173","857"}. If the tag is missing, getXml returns Nothing and ToString throws
            ' into the outer handler.
            Dim strValue As String = getXml("ColumnWidth").ToString()
            Dim separators() As Char = {","c}
            arrColumnWidth = strValue.Split(separators)

            Dim strValue1 As String = getXml("spcLeftRight").ToString()
            Dim separators1() As Char = {","c}
            arrspcLeftRight = strValue1.Split(separators1)
            ' The Office add-ins wait for this before they send to the client.
            If ServerLogin Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("LIn", "True")

        Catch ex As Exception
            ' Any failure in the login sequence is logged. Unless ServerLogin was already set
            ' True, the function returns False.
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function 'ServerLogin

#End Region

#Region "XML Functions"
    ''' <summary>
    ''' DefaultEntry - Sets default values in XML file
    ''' </summary>
    Private Sub DefaultEntry()
        ' Each call appends one lowercased element to the root of the shared doc. Nothing is
        ' written to disk until the caller saves doc, as CheckXMLFile does after this.
        Try
            addXml("Startdocs", "True")
            addXml("alternateRow", "False")
            addXml("colorOddrows", "True")
            addXml("useDVPDFView", "True")
            addXml("Skin", "0")
            ' Empty values still create the element, so getXml later returns "" instead of failing
            ' on a missing tag.
            addXml("ApplicationCloseTime", "")
            addXml("Donotpopupreminder", "False")
            addXml("donotnotifytask", "False")
            addXml("donotshowmaintask", "False")
            addXml("FileTaskDuration", "7")
            addXml("TaskUsers", "All")
            addXml("checkoutfileopen", "True")
            addXml("SubFolderFileCheckout", "True")
            addXml("CheckoutPath", "")
            addXml("ShowCheckoutForm", "False")
            addXml("DefaultApplication", "True")
            addXml("useDVPDFeditor", "True")
            addXml("ondblclickcheckoutfile", "False")
            addXml("NewVersion", "True")
            addXml("DelCheckinFile", "True")
            addXml("KeepCheckout", "False")
            addXml("SubFolderFileCheckin", "True")
            addXml("BurningDevice", "-1")
            addXml("CDWriteSpeed", "")
            addXml("DVDWriteSpeed", "")
            addXml("VerifyData", "True")
            addXml("ShowCDForm", "True")
            addXml("shortcut", "DV")
            ' The default output location is the current user's desktop path at the time the file
            ' is created.
            addXml("OpDefaultLoc", System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop))
            addXml("ShowNote", "True")
            addXml("ShowTask", "True")
            addXml("ShowProfile", "True")
            addXml("ShowImage", "True")
            addXml("ShowStatusBar", "True")
            addXml("ShowToolBar", "True")
            addXml("MainWinSize", "0,0,0,0,0")
            addXml("expandNewCab", "False")
            ' Eight comma-separated widths; ServerLogin splits this into arrColumnWidth.
            addXml("ColumnWidth", "162,215,60,30,60,80,80,80")
            addXml("spcLeftRight", "173,857")
            addXml("RemPass", "FALSE")
            addXml("scanmode", "Black & White")
            ' The spaces inside this value are part of the stored text and are kept as written.
            addXml("scanquality", "Good                       200 DPI")
            addXml("scanpapersize", "Paper US Letter")
            addXml("scanfileformat", "PDF File (*.pdf)")
            addXml("WIA", "False")
            addXml("duplexscan", "False")
            addXml("correctcrookedpages", "True")
            addXml("skipblankpages", "False")
            addXml("multipagefile", "True")
            addXml("makenewfile", "False")
            addXml("noofpages", "")
            addXml("PreviewSize", "630,700,0,0,0")
            addXml("blnkpgnewfile", "False")
            addXml("scanthreashold", "0")
            addXml("scanbright", "0")
            addXml("scancontrast", "0")
            addXml("ocrflag", "False")
            ' getXml later reads this as "scannersize", because addXml lowercases the tag.
            addXml("ScannerSize", "750,679")
            addXml("PrintOptions", "False")
            addXml("PDFEditorSize", "0,0,0,0,0")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes almost the same defaults as DefaultEntry into the shared doc. Unlike DefaultEntry, it
    ''' has no ondblclickcheckoutfile or ScannerSize entry and uses "152,858" for spcLeftRight, so
    ''' getXml("scannersize") fails on a file built only from these defaults.
    ''' </summary>
    Public Sub DefaultEntryDS()
        Try
            addXml("Startdocs", "True")
            addXml("alternateRow", "False")
            addXml("colorOddrows", "True")
            addXml("useDVPDFView", "True")
            addXml("Skin", "0")
            addXml("ApplicationCloseTime", "")
            addXml("Donotpopupreminder", "False")
            addXml("donotnotifytask", "False")
            addXml("donotshowmaintask", "False")
            addXml("FileTaskDuration", "7")
            addXml("TaskUsers", "All")
            addXml("checkoutfileopen", "True")
            addXml("SubFolderFileCheckout", "True")
            addXml("CheckoutPath", "")
            addXml("ShowCheckoutForm", "False")
            addXml("DefaultApplication", "True")
            addXml("useDVPDFeditor", "True")
            addXml("NewVersion", "True")
            addXml("DelCheckinFile", "True")
            addXml("KeepCheckout", "False")
            addXml("SubFolderFileCheckin", "True")
            addXml("BurningDevice", "-1")
            addXml("CDWriteSpeed", "")
            addXml("DVDWriteSpeed", "")
            addXml("VerifyData", "True")
            addXml("ShowCDForm", "True")
            addXml("shortcut", "DV")
            addXml("OpDefaultLoc", System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop))
            addXml("ShowNote", "True")
            addXml("ShowTask", "True")
            addXml("ShowProfile", "True")
            addXml("ShowImage", "True")
            addXml("ShowStatusBar", "True")
            addXml("ShowToolBar", "True")
            addXml("MainWinSize", "0,0,0,0,0")
            addXml("expandNewCab", "False")
            addXml("ColumnWidth", "162,215,60,30,60,80,80,80")
            addXml("spcLeftRight", "152,858")
            addXml("RemPass", "FALSE")
            addXml("scanmode", "Black & White")
            addXml("scanquality", "Good                       200 DPI")
            addXml("scanpapersize", "Paper US Letter")
            addXml("scanfileformat", "PDF File (*.pdf)")
            addXml("WIA", "False")
            addXml("duplexscan", "False")
            addXml("correctcrookedpages", "True")
            addXml("skipblankpages", "False")
            addXml("multipagefile", "True")
            addXml("makenewfile", "False")
            addXml("noofpages", "")
            addXml("PreviewSize", "630,700,0,0,0")
            addXml("blnkpgnewfile", "False")
            addXml("scanthreashold", "0")
            addXml("scanbright", "0")
            addXml("scancontrast", "0")
            addXml("ocrflag", "False")
            addXml("PrintOptions", "False")
            addXml("PDFEditorSize", "0,0,0,0,0")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each call adds a separate new row that sets only the one named column, to the DVPro table by
    ''' default or to tblName. Repeated calls therefore give one row per value, not one row with
    ''' many columns.
    ''' </summary>
    Public Sub addXmlDS(ByVal tagname As String, ByVal value As String, Optional ByVal tblName As String = Nothing)
        Try
            Dim drNew As DataRow
            If tblName Is Nothing Then
                drNew = dsMain.Tables("DVPro").NewRow()
                ' Fails, and only shows a message when Show_Error is set, if the column or table
                ' does not exist in dsMain.
                drNew(tagname) = value
                dsMain.Tables("DVPro").Rows.Add(drNew)
            Else
                drNew = dsMain.Tables(tblName).NewRow()
                drNew(tagname) = value
                dsMain.Tables(tblName).Rows.Add(drNew)
            End If
        Catch ex As Exception
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>CreateXML - Creates an XML file to Store Default Values.</summary>
    Public Sub CreateXML()
        ' Builds a DataSet with a DVPro table holding one Property column and a DVRepo table with
        ' DESCRIPTION, LOCATION and CURR. WriteXml overwrites the settings file path with this
        ' DataSet's layout, not with the single root element that xmlWriteFirst writes.
        Dim dsXML As DataSet = New DataSet()
        Try
            Dim tblPro As DataTable = New DataTable("DVPro")
            Dim coProperty As DataColumn = New DataColumn("Property", Type.GetType("System.String"))
            tblPro.Columns.Add(coProperty)

            Dim tblRepo As DataTable = New DataTable("DVRepo")
            Dim coDesc As DataColumn = New DataColumn("DESCRIPTION", Type.GetType("System.String"))
            Dim coLoc As DataColumn = New DataColumn("LOCATION", Type.GetType("System.String"))
            Dim coCurr As DataColumn = New DataColumn("CURR", Type.GetType("System.String"))

            tblRepo.Columns.Add(coDesc)
            tblRepo.Columns.Add(coLoc)
            tblRepo.Columns.Add(coCurr)

            dsXML.Tables.Add(tblPro)
            dsXML.Tables.Add(tblRepo)
            dsXML.WriteXml(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")

        Catch ex As Exception
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the settings file is missing: it creates the folder, writes an empty root,
    ''' loads it into the shared doc, adds every default and saves. The order matters, because
    ''' addXml appends to doc.DocumentElement and fails without a loaded root. When the file exists,
    ''' doc is left as it is.
    ''' </summary>
    Public Sub CheckXMLFile()
        Try
            If Not System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml") Then
                If Not System.IO.Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex") Then
                    System.IO.Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex")
                End If
                xmlWriteFirst()
                doc = New XmlDocument
                ' With no resolver, loading the file never fetches external resources named in it.
                doc.XmlResolver = Nothing
                doc.Load(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
                DefaultEntry()
                doc.Save(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This overwrites any existing file. Passing Nothing as the encoding makes the writer use
    ''' UTF-8, and the result is only an XML declaration and an empty ZenvaVan root.
    ''' </summary>
    Public Sub xmlWriteFirst()
        Dim writer As XmlTextWriter = Nothing
        Try
            writer = New XmlTextWriter(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml", Nothing)
            writer.WriteStartDocument()
            writer.WriteStartElement("ZenvaVan")
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends a new element every time, even when the tag already exists. getXml and editXml read
    ''' only the first match, so a later duplicate is never seen.
    ''' </summary>
    Public Sub addXml(ByVal tagname As String, ByVal value As String, Optional ByVal fileName As String = Nothing)
        Try
            Dim xel As XmlElement
            Dim xnode As XmlNode

            xnode = doc.DocumentElement
            ' Tag names are stored in lower case, which is why every reader lowercases the tag it
            ' looks for.
            xel = doc.CreateElement(tagname.ToLower)  'node in which the value is added
            xel.InnerText = value 'value to be added to the xml file
            xnode.AppendChild(xel)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the file from disk, changes the text of the first element with this lowercased tag,
    ''' and saves. When the tag is missing, Item(0) is Nothing, the assignment throws, and the file
    ''' is left unchanged.
    ''' </summary>
    Public Sub editXml(ByVal tagname As String, ByVal text As String, Optional ByVal blnAddremove As Boolean = False)
        Dim doc1 As XmlDocument = New XmlDocument()
        Try
            doc1.XmlResolver = Nothing
            doc1.Load(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
            Application.DoEvents()
            Dim nodes As XmlNodeList = doc1.GetElementsByTagName(tagname.ToLower)
            If tagname.ToLower = "shortcut" Then
                If blnAddremove Then
                    ' Only for "shortcut" with blnAddremove set, the new text is appended after an
                    ' "@": "DV" plus "X" becomes "DV@X". For every other tag, or without the flag,
                    ' the text is replaced.
                    nodes.Item(0).InnerText = nodes.Item(0).InnerText & "@" & text
                Else
                    nodes.Item(0).InnerText = text
                End If
            Else
                nodes.Item(0).InnerText = text
            End If
            doc1.Save(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Function GetServerDateTime() As DateTime
        Try
            ' Reads the current timestamp from the database server through the one-row
            ' RDB$DATABASE table. On failure, the function returns the default DateTime value.
            GetServerDateTime = objDB.cmdExecuteScalar("select CAST('NOW' AS TIMESTAMP)FROM RDB$DATABASE ", False)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function GetFileName(ByVal strFileID As String) As String
        Try
            Dim FILENAME As String
            ' Single quotes in the ID are doubled so they stay inside the SQL literal.
            FILENAME = objDB.cmdExecuteScalar("select filename from container where fileid='" & Replace(strFileID, "'", "''") & "'", False).ToString()
            ' A result of "-1" is turned into Nothing. On an exception the function also returns
            ' Nothing.
            If FILENAME <> "-1" Then Return FILENAME Else Return Nothing
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' The local doc hides the module-level one, so each call reads the saved file fresh. It sees
    ''' editXml's saves but not additions to the shared doc that have not been saved. On any
    ''' failure, including a missing tag, it returns Nothing.
    ''' </summary>
    Public Function getXml(ByVal tag As String) As String
        Dim doc As XmlDocument = New XmlDocument()
        Dim nodes As XmlNodeList
        Dim xmlfile As String
        Try
            xmlfile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml"
            doc.XmlResolver = Nothing
            doc.Load(xmlfile)
            nodes = doc.GetElementsByTagName(tag.ToLower)
            getXml = nodes.Item(0).InnerText

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function Message(ByVal tag As String) As String
        Try
            Dim nodes As XmlNodeList
            ' Looks up the message tag in xmldoc as given, without lowercasing, and returns the
            ' first match's text or Nothing on failure.
            nodes = xmldoc.GetElementsByTagName(tag)
            Message = nodes.Item(0).InnerText

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

#Region "Metadata Functions"

    ''' <summary>
    ''' True when the path names an existing directory or file; any exception yields False.
    ''' </summary>
    Public Function IsFileFolderPhysicallyExist(ByVal strPath As String) As Boolean
        Try
            If strPath.ToString Is Nothing Then Return True
            If Directory.Exists(strPath) = True OrElse File.Exists(strPath) = True Then
                IsFileFolderPhysicallyExist = True
            Else
                IsFileFolderPhysicallyExist = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            IsFileFolderPhysicallyExist = False
        End Try
    End Function

    ''' <summary>
    ''' True only for an existing directory; a file at that path gives False.
    ''' </summary>
    Public Function ISFolderExistLocal(ByVal strID As String) As Boolean
        Try
            If Directory.Exists(strID) = True Then
                ISFolderExistLocal = True
            Else
                ISFolderExistLocal = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            ISFolderExistLocal = False
        End Try
    End Function


    ''' <summary>
    ''' Picks the table from the ID's shape, and the length test comes first: any 15-character ID is
    ''' checked in FILEVERSION even if it starts with FL. FD counts folders flagged N or Z, FL
    ''' counts files flagged N, and DR counts drawers. An empty or Nothing ID, or any other prefix,
    ''' falls through and returns False.
    ''' </summary>
    Public Function IsFileFolderExist(ByVal strFileID As String) As Boolean
        Try
            'checks both folder structure and file container
            If Len(strFileID) <> 0 Then
                If strFileID.Length = 15 Then
                    If objDB.cmdExecuteScalar("Select count(FILEID) from FILEVERSION where FILEID ='" & Replace(strFileID, "'", "''") & "'", False) <> 0 Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf strFileID.Substring(0, 2) = "FD" Then
                    If objDB.cmdExecuteScalar("Select count(FOLDERID) from FOLDERSTRUCTURE where FOLDERID ='" & Replace(strFileID, "'", "''") & "' AND (FOLDERDELETEFLAG ='N' or FOLDERDELETEFLAG='Z') ", False) <> 0 Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf strFileID.Substring(0, 2) = "FL" Then
                    If objDB.cmdExecuteScalar("Select count(FILEID) from CONTAINER where FILEID ='" & Replace(strFileID, "'", "''") & "' and FILEDELETEFLAG='N' ", False) <> 0 Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf strFileID.Substring(0, 2) = "DR" Then
                    If objDB.cmdExecuteScalar("Select count(DRAWERID) from DRAWER where DRAWERID ='" & Replace(strFileID, "'", "''") & "'", False) <> 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            ' Unlike the other lookups here, errors reach the caller instead of being turned into
            ' False.
            Throw ex
        End Try
    End Function 'ISFileExist

    ''' <summary>
    ''' Uses the same dispatch as IsFileFolderExist but ignores the delete flags and has no DR case.
    ''' It returns True whenever a row with the ID exists, whatever its flag. An unmatched prefix
    ''' returns False.
    ''' </summary>
    Public Function IsFileFolderDeleted(ByVal strFileID As String) As Boolean
        Try
            'checks both folder structure and file container
            If strFileID.Length = 15 Then
                If objDB.cmdExecuteScalar("Select count(FILEID) from FILEVERSION where FILEID ='" & Replace(strFileID, "'", "''") & "'", False) <> 0 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf strFileID.Substring(0, 2) = "FD" Then
                If objDB.cmdExecuteScalar("Select count(FOLDERID) from FOLDERSTRUCTURE where FOLDERID ='" & Replace(strFileID, "'", "''") & "'", False) <> 0 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf strFileID.Substring(0, 2) = "FL" Then
                If objDB.cmdExecuteScalar("Select count(FILEID) from CONTAINER where FILEID ='" & Replace(strFileID, "'", "''") & "'", False) <> 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            ' Any error, including a Nothing ID or one shorter than two characters, is logged and
            ' reported as False.
            Return False
        End Try
    End Function 'ISFileExist


#End Region


End Module
End Namespace
