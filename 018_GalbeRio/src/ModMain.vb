' Holds shared state and helpers: a flag that switches every title between its normal and
' not-for-sale text, a size-capped text log, an extension lookup, a character check and a reverse
' lookup in an XML file. arrExtension starts empty, so FillGDPictureSupoortedExtensions must run
' before CanOpenbyGDPictureViewer can return True. The helpers catch their own exceptions, send
' the text to WriteLog, and show a message box only when show_error is True.
Imports System.Xml
Imports System.IO
Public Module ModMain
    ''' <summary>
    ''' Only gates the message boxes; the log entry is written either way.
    ''' </summary>
    Public show_error As Boolean = False
    Private _strDVTitleClient As String = "Melranex Professional"
    Private _strDVTitleClient_NFR As String = "Melranex Professional – NOT FOR SALE"
    Private _strDVTitleLongClient As String = "Melranex Professional"
    Private _strDVTitleLongClient_NFR As String = "Melranex Professional: RESERLLER COPY – NOT FOR SALE"

    Private _strDVTitleServer As String = "Melranex Professional"
    Private _strDVTitleServer_NFR As String = "Melranex Professional: RESERLLER COPY – NOT FOR SALE"
    Private _strDVTitleLongServer As String = "Melranex Professional"
    Private _strDVTitleLongServer_NFR As String = "Melranex Professional: RESERLLER COPY – NOT FOR SALE"

    Private blnNFR As Boolean = False
    ''' <summary>
    ''' Holds upper-case extensions without the dot, filled only by
    ''' FillGDPictureSupoortedExtensions.
    ''' </summary>
    Private arrExtension As New ArrayList()

    ''' <summary>
    ''' Untyped, so any assigned value is converted to Boolean when stored in blnNFR.
    ''' </summary>
    Public Property NFR()
        Get
            Return blnNFR
        End Get
        Set(ByVal Value)
            blnNFR = Value
        End Set
    End Property

    ''' <summary>
    ''' Each title property returns its not-for-sale text while NFR is True and its normal text
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property strDVTitleClient()
        Get
            If blnNFR = False Then
                Return _strDVTitleClient
            Else
                Return _strDVTitleClient_NFR
            End If
        End Get
    End Property

    Public ReadOnly Property strDVTitleLongClient()
        Get
            If blnNFR = False Then
                Return _strDVTitleLongClient
            Else
                Return _strDVTitleLongClient_NFR
            End If
        End Get
    End Property

    Public ReadOnly Property strDVTitleServer()
        Get
            If blnNFR = False Then
                Return _strDVTitleServer
            Else
                Return _strDVTitleServer_NFR
            End If
        End Get
    End Property

    Public ReadOnly Property strDVTitleLongServer()
        Get
            If blnNFR = False Then
                Return _strDVTitleLongServer
            Else
                Return _strDVTitleLongServer_NFR
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each entry is a blank line, a timestamp line and the action text, written to one shared log
    ''' under the common application data folder.
    ''' </summary>
    Public Sub WriteLog(ByVal action As String)
        Dim objWriter As StreamWriter
        Try
            ' A new log, or one over 1,000,000 bytes which is deleted first, starts with a header
            ' line holding the version read from the registry. Otherwise the entry is appended.
            If Not File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\DVPro_Log.log") Then
                objWriter = File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\DVPro_Log.log")
                objWriter.WriteLine("[" & Now() & "]  Software version " + Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version").ToString() & "-----")
            ElseIf FileLen(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\DVPro_Log.log") > 1000000 Then
                File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\DVPro_Log.log")
                objWriter = File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\DVPro_Log.log")
                objWriter.WriteLine("[" & Now() & "]  Software version " + Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version").ToString() & "-----")
            Else
                objWriter = File.AppendText(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\DVPro_Log.log")
            End If
            objWriter.WriteLine(" ")
            objWriter.WriteLine("[" & Now() & "] ")
            objWriter.WriteLine(action)
            objWriter.Close()
        Catch ex As Exception
            ' Any failure, including a missing registry value, is swallowed. The writer is closed
            ' only if it was opened before the failure.
            If Not objWriter Is Nothing Then
                objWriter.Close()
            End If
        End Try
    End Sub
    Public Sub WriteLogServer(ByVal action As String)
        WriteLog(action)
    End Sub
    ''' <summary>
    ''' Matching ignores case. For ".jpg", the dot is removed and "JPG" is found, so True. A null
    ''' Extn throws, is logged, and gives False.
    ''' </summary>
    Public Function CanOpenbyGDPictureViewer(ByVal Extn As String) As Boolean
        Try
            ' Removes every dot, not only a leading one.
            Extn = Extn.Replace(".", "")  'Remove '.' which is passed as parameter
            If arrExtension.Contains(Extn.ToUpper) Then
                CanOpenbyGDPictureViewer = True
            Else
                CanOpenbyGDPictureViewer = False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

    Public Sub FillGDPictureSupoortedExtensions()
        Try
            arrExtension.Clear()
            ' The array is sized for 30 entries and lists 30 values, so its length and the
            ' initializer agree.
            Dim arrFormats As String() = New String(29) {"TIFF", "TIF", "PDF", "GIF", "JPG", "JPEG", "JPE", "PNG", "WMF", "BMP", "WBMP", "ICO", "CUR", "JBG", "DDS", "KOA", "PCX", "PNM", "HDR", "JNG", "EXR", "DDS", "PPM", "SGI", "PBM", "PGM", "PFM", "XBM", "XPM", "IFF"}
            arrExtension.AddRange(arrFormats)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True if any character of StrValue appears in Pattern. For Pattern "abc", the regex
    ''' becomes "([abc])", so "xbz" gives True and "xyz" False.
    ''' </summary>
    Public Function Checkstring(ByVal StrValue As String, ByVal Pattern As String) As Boolean
        Try
            ' Both strings containing "]" or both containing "+" is settled here, before those
            ' characters are removed from the pattern below.
            If ((InStr(StrValue, "]") > 0 And InStr(Pattern, "]") > 0) Or (InStr(StrValue, "+") > 0 And InStr(Pattern, "+") > 0)) Then
                Return True
            End If
            ' A leading or trailing dot counts as a match whatever the pattern is.
            If StrValue.StartsWith(".") Or StrValue.EndsWith(".") Then
                Return True
            End If
            ' Escapes characters that would end the class or form a range. Doubled brackets,
            ' braces and quotes only repeat members of the class.
            Pattern = Pattern.Replace("]", "")
            Pattern = Pattern.Replace("\", "\\")
            Pattern = Pattern.Replace("-", "\-")
            Pattern = Pattern.Replace(")", "))")
            Pattern = Pattern.Replace("(", "((")
            Pattern = Pattern.Replace("{", "{{")
            Pattern = Pattern.Replace("}", "}}")
            Pattern = Pattern.Replace("^", "\^")
            Pattern = Pattern.Replace("+", "")
            Pattern = Pattern.Replace("""", """""")
            Pattern = "([" & Pattern & "])"
            Dim regexp As New System.Text.RegularExpressions.Regex(Pattern)
            Dim match As System.Text.RegularExpressions.Match
            match = regexp.Match(StrValue)

            If match.Success Then
                Checkstring = True 'A match is found
            Else
                Checkstring = False 'No match
            End If
        Catch ex As Exception
            ' Nothing is returned after a failure, so the function gives False.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Searches in reverse: it returns the name of the first child of the root whose inner XML
    ''' equals strTagValue. For &lt;B&gt;on&lt;/B&gt; and "on", it returns "B".
    ''' </summary>
    Public Function FindXMlText(ByVal strTagValue As String) As String
        Try
            Dim doc As New XmlDataDocument()
            ' With no resolver, the load does not fetch external resources that the file refers
            ' to.
            doc.XmlResolver = Nothing
            doc.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Melranex\COStatusPro.xml")
            Dim xmlnode As XmlNode
            xmlnode = doc.DocumentElement
            Dim nodelist As XmlNodeList
            nodelist = xmlnode.ChildNodes
            For Each mainNode As XmlNode In nodelist
                If mainNode.InnerXml = strTagValue Then
                    FindXMlText = mainNode.Name
                    Exit Function
                End If
            Next
            doc = Nothing
            ' Nothing is returned both when no child matches and when the load fails.
            FindXMlText = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            FindXMlText = Nothing
        End Try
    End Function
End Module
