' Keeps per-user settings in one shared XmlDocument that is loaded from a byte array, read and
' edited by lowercase element name, and serialized back to bytes. ReadUserXMLSettings loads the
' document and then rebuilds the shared table of defaults. SaveUserXMLSettings walks that table,
' fills each empty or absent element with its default, and returns the saved bytes. The table is
' filled only after a successful read, so saving before any read writes the document without
' defaults. Two older private routines do the same round trip through a file in the user's
' application data folder.
Imports System.IO
Imports System.Xml
Public Class XMLFlags
    Public Shared xmlUserSetting As New XmlDocument()
    ''' <summary>
    ''' Maps each setting name, in its original case, to its default text; the XML elements
    ''' themselves use the lowercased name.
    ''' </summary>
    Private Shared htXMLtag As New Hashtable()

    Private Shared Sub ReadUserXMLSettingsOld(ByVal strUserId As String, ByVal bt() As Byte)
        Dim fs As FileStream
        Try
            ' The file is removed first so that no earlier content remains before the new bytes
            ' are written.
            If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\ZenvaVan.xml") = True Then
                System.IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\ZenvaVan.xml")
            End If
            Try
                fs = New FileStream(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\ZenvaVan.xml", FileMode.Create, FileAccess.Write)
                ' Writes one byte fewer than the array holds. SaveUserXMLSettingsOld returns the
                ' file length plus one, because ReDim takes an upper bound, so a 100-byte file
                ' comes back as 101 bytes and this writes the 100 real ones.
                fs.Write(bt, 0, (bt.Length - 1))
                fs.Close()
                ' With no resolver, loading does not fetch external resources such as DTDs.
                xmlUserSetting.XmlResolver = Nothing
                xmlUserSetting.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\ZenvaVan.xml")
            Catch ex As Exception
                fs.Close()
                Exit Sub
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Shared Function SaveUserXMLSettingsOld() As Byte()
        Try
            If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\ZenvaVan.xml") = True Then
                System.IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\ZenvaVan.xml")
            End If
            xmlUserSetting.Save(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\ZenvaVan.xml")
            Dim bts() As Byte
            Dim fs As New FileStream(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\ZenvaVan.xml", FileMode.Open)
            ' ReDim takes an upper bound, so the array is one byte longer than the file and its
            ' last byte stays zero.
            ReDim bts(fs.Length)
            fs.Position = 0
            fs.Read(bts, 0, Convert.ToInt32(fs.Length))
            fs.Close()
            Return bts

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function
    Public Shared Sub ReadUserXMLSettings(ByVal bt() As Byte)
        Try
            Dim ms As New System.IO.MemoryStream(bt)
            xmlUserSetting.XmlResolver = Nothing
            xmlUserSetting.Load(ms)
            ' Runs only after a successful load, so a bad array leaves the defaults table as it
            ' was before the call.
            DefaultEntry()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Shared Sub DefaultEntry()
        Try
            ' Hashtable.Add throws on a duplicate key, so the table must be emptied before every
            ' rebuild.
            htXMLtag.Clear()

            htXMLtag.Add("Startdocs", "True")
            htXMLtag.Add("alternateRow", "False")
            htXMLtag.Add("colorOddrows", "True")
            htXMLtag.Add("useDVPDFView", "True")
            htXMLtag.Add("Skin", "Imaginary")
            htXMLtag.Add("ApplicationCloseTime", "")

            htXMLtag.Add("Donotpopupreminder", "False")
            htXMLtag.Add("donotnotifytask", "False")
            htXMLtag.Add("donotshowmaintask", "False")
            htXMLtag.Add("FileTaskDuration", "7")
            htXMLtag.Add("TaskUsers", "All")

            htXMLtag.Add("checkoutfileopen", "True")
            htXMLtag.Add("SubFolderFileCheckout", "True")
            htXMLtag.Add("CheckoutPath", "")
            htXMLtag.Add("ShowCheckoutForm", "False")
            htXMLtag.Add("DefaultApplication", "True")
            htXMLtag.Add("useDVPDFeditor", "True")
            htXMLtag.Add("NewVersion", "True")
            htXMLtag.Add("DelCheckinFile", "True")
            htXMLtag.Add("KeepCheckout", "False")
            htXMLtag.Add("SubFolderFileCheckin", "True")

            htXMLtag.Add("BurningDevice", "-1")
            htXMLtag.Add("CDWriteSpeed", "")
            htXMLtag.Add("DVDWriteSpeed", "")
            htXMLtag.Add("VerifyData", "True")
            htXMLtag.Add("ShowCDForm", "True")

            htXMLtag.Add("shortcut", "DV")
            ' This default is computed from the current machine's desktop path each time settings
            ' are read.
            htXMLtag.Add("OpDefaultLoc", Environment.GetFolderPath(Environment.SpecialFolder.Desktop))

            htXMLtag.Add("ShowNote", "True")
            htXMLtag.Add("ShowTask", "True")
            htXMLtag.Add("ShowProfile", "True")
            htXMLtag.Add("ShowImage", "True")

            htXMLtag.Add("MainWinSize", "0,0,0,0,0")
            htXMLtag.Add("expandNewCab", "False")
            htXMLtag.Add("ColumnWidth", "162,215,60,30,60,80,80,80")
            htXMLtag.Add("spcLeftRight", "190,190")
            htXMLtag.Add("RemPass", "FALSE")
            htXMLtag.Add("WIA", "False")
            htXMLtag.Add("PreviewSize", "900,700,50,25,0")
            htXMLtag.Add("ScannerSize", "1044,754,0,5,0")
            htXMLtag.Add("ScanSettingID", "SC0001")
            htXMLtag.Add("ScanType", "0")
            htXMLtag.Add("PrintOptions", "False")
            htXMLtag.Add("PDFEditorSize", "900,700,50,25,0")

            htXMLtag.Add("ondblclickcheckoutfile", "")

            htXMLtag.Add("pdfviewthumbnail", "V")
            htXMLtag.Add("pdfviewprofile", "V11")
            htXMLtag.Add("pdfeditprofile", "V11")

            htXMLtag.Add("DropFolder", "True")
            htXMLtag.Add("DropLoc", "My Computer")

            htXMLtag.Add("ImportDeleteSource", "False")
            htXMLtag.Add("ImportKeepSysDate", "False")

            Dim Desk, Personal As String
            ' ExportLoc holds two folders, the desktop path and the Documents path, joined by "?".
            Desk = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "?"
            Personal = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Desk = Desk & Personal
            htXMLtag.Add("ExportLoc", Desk)

            htXMLtag.Add("DefaultView", "LayoutView")
            htXMLtag.Add("SortBy", "")

            htXMLtag.Add("SrchProf", "False")
            htXMLtag.Add("SrchTxt", "True")
            htXMLtag.Add("SrchCntnt", "False")

            htXMLtag.Add("showbtmpnl", "True")

            htXMLtag.Add("SysIdle", "FALSE")
            htXMLtag.Add("IdleInterval", "15")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Appends a new lowercase child directly under the root element. If the document has no root,
    ''' the exception is only logged and the setting is not added.
    ''' </summary>
    Private Shared Sub AddXMLTag(ByVal elementname As String, ByVal elementvalue As String)
        Try
            Dim tag_PersonalInfo As XmlNode
            tag_PersonalInfo = xmlUserSetting.DocumentElement
            Dim tag_PersonalInfoDetail As XmlElement
            tag_PersonalInfoDetail = xmlUserSetting.CreateElement(elementname.ToLower)
            tag_PersonalInfoDetail.InnerText = elementvalue
            tag_PersonalInfo.AppendChild(tag_PersonalInfoDetail)
        Catch ex As Exception
            WriteLog("Error adding userxml-Tag:" & vbNewLine & ex.ToString)
        End Try
    End Sub
    Public Shared Function SaveUserXMLSettings() As Byte()
        Try
            For Each ss As String In htXMLtag.Keys
                Try
                    ' Finds the first element with this name anywhere in the document. When none
                    ' exists, Item(0) is Nothing and reading InnerText throws, which sends control
                    ' to the catch that appends the element.
                    Dim nl As XmlNodeList = xmlUserSetting.GetElementsByTagName(ss.ToLower)
                    ' An element that already has text keeps the user's value; only empty ones
                    ' receive the default.
                    If nl.Item(0).InnerText = "" Then

                        ' Defaults that are themselves empty, such as CheckoutPath, leave an empty
                        ' element unchanged.
                        If htXMLtag(ss) <> "" Then
                            nl.Item(0).InnerText = htXMLtag(ss)
                            WriteLog("Value of Tag: <" & ss & "> has been set to <" & htXMLtag(ss) & ">")
                        End If
                    End If
                Catch ex As Exception
                    ' A missing element is created with its default, even when that default is
                    ' empty.
                    AddXMLTag(ss.ToLower, htXMLtag(ss))
                End Try

            Next
            Dim ms As New System.IO.MemoryStream
            xmlUserSetting.Save(ms)
            ' ToArray copies the whole stream regardless of its position, so no rewind is needed
            ' after Save.
            Dim bt() As Byte = ms.ToArray()
            Return bt

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    Public Shared Function getXml(ByVal tag As String) As String
        Try
            Dim nl As XmlNodeList
            nl = xmlUserSetting.GetElementsByTagName(tag.ToLower)
            ' The result is "" both for a tag whose text is empty and for a missing tag, because
            ' the exception is caught below. Only a missing tag is logged.
            Return nl.Item(0).InnerText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            Return ""
        End Try
    End Function
    Public Shared Sub editXml(ByVal tagname As String, ByVal text As String, Optional ByVal blnAddremove As Boolean = False)
        Dim xmls As New Xml.XmlDocument
        Try

            Dim nl As XmlNodeList
            nl = xmlUserSetting.GetElementsByTagName(tagname.ToLower)

            ' Only "shortcut" can be appended to. With blnAddremove set, a value of "DV" plus text
            ' "X" becomes "DV@X"; every other tag is always overwritten.
            If tagname.ToLower = "shortcut" Then
                If blnAddremove = True Then
                    nl.Item(0).InnerText = nl.Item(0).InnerText & "@" & text
                Else
                    nl.Item(0).InnerText = text
                End If
            Else
                nl.Item(0).InnerText = text
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
