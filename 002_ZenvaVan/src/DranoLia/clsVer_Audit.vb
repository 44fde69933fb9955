' Provides a combo box item that pairs display text with a hidden value and an optional
' description, plus a class that records new document versions and audit-trail settings through
' the shared objDB helper. Addversion reads the container row's owner, note, thumbnail, page count
' and link target, and switches to the link target when there is one. It builds a padded version
' id from the count that GetmaxVersion returns, inserts the version through the NewFileVersion
' procedure and writes the owner back to the container. Save_AuditTrail maps a dash-separated
' settings string onto a file or folder audit procedure and then raises an event. Every query
' reuses the sqlStr field, so one instance should not run these methods at the same time.
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports System.Drawing.Imaging
Imports System.Data.SqlClient

Namespace DranoLia
#Region "Controls using in some form"
''' <summary>
''' Holds a display name, a value and an optional second description; GetData and GetDesc hand back
''' the value and the description for the item picked from the list.
''' </summary>
Public Class DataItem
    Dim ItemData As String
    Dim Name As String
    Dim Name1 As String

    Public Sub New(ByVal NameArgument As String, ByVal Value As String, Optional ByVal Name1Argument As String = Nothing)
        Try
            Me.Name = NameArgument
            Me.ItemData = Value
            Me.Name1 = Name1Argument
        Catch ex As Exception
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    'This value is shown in the ComboBox list.
    Public Overrides Function ToString() As String
        Dim strName As String
        Try
            strName = Name
        Catch ex As Exception
            If Show_Error Then MsgBox(ex.ToString)
        End Try
        Return strName
    End Function
    Public Function GetData() As String
        Dim GetData1 As String
        Try
            GetData1 = ItemData
        Catch ex As Exception
            If Show_Error Then MsgBox(ex.ToString)
        End Try
        Return GetData1
    End Function
    Public Function GetDesc() As String
        Dim GetDesc1 As String
        Try
            GetDesc1 = Name1
        Catch ex As Exception
            If Show_Error Then MsgBox(ex.ToString)
        End Try
        Return GetDesc1
    End Function
End Class

#End Region
Public Class clsVer_Audit

    Dim sqlStr As String

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal, for example
    ''' O'Neil becomes O''Neil; Nothing is passed through unchanged.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

#Region "add Version"

    ''' <summary>
    ''' AddVersion : used to add a version to a document only the file path is passed
    ''' </summary>
    ''' <param name="fileid"></param>
    ''' <param name="filepath"></param>
    ''' <param name="filesize"></param>
    ''' <param name="filedate"></param>
    ''' <returns>returns version id</returns>
    ''' <remarks></remarks>
    Public Function Addversion(ByVal fileid As String, ByVal filepath As String, ByVal filesize As Double, ByVal filedate As DateTime, _
    Optional ByVal UseNotes As Boolean = False, Optional ByVal VerNotes As String = "", Optional ByVal FileNamePath As String = "") As String
        Try
            Dim fields As ArrayList
            Dim values As ArrayList
            Dim verline As Integer
            Dim versionowner, versionnotes As String

            ' With UseNotes False the owner and note come from the container row; otherwise the
            ' current user and the caller's VerNotes are used instead.
            If UseNotes = False Then
                sqlStr = "select versionowner from container where fileid ='" & SqlText(fileid) & "'"
                versionowner = objDB.cmdExecuteScalar(sqlStr)
                sqlStr = "select versionnote from container where fileid= '" & SqlText(fileid) & "'"
                versionnotes = objDB.cmdExecuteScalar(sqlStr)
            Else
                versionowner = strUserId
                versionnotes = VerNotes

            End If


            ' A stored note of "-1" is written to the version as an empty note.
            If versionnotes = "-1" Then versionnotes = ""

            ' Thumbnail, page count and link target are read using the id passed in, before any
            ' switch to a linked document.
            sqlStr = "select thumbnail from container where fileid='" & SqlText(fileid) & "'"
            Dim iData As Object
            iData = objDB.cmdExecuteScalar(sqlStr, True)

            sqlStr = "select PageCount from container where fileid='" & SqlText(fileid) & "'"
            Dim intPCount As Integer = objDB.cmdExecuteScalar(sqlStr)

            sqlStr = "select Linkto from container where fileid = '" & SqlText(fileid) & "'"
            Dim strLinkto As String = objDB.cmdExecuteScalar(sqlStr)
            ' A Linkto of "-1" keeps the id as given; any other value makes the version number and
            ' the new id come from the linked document.
            If strLinkto <> "-1" Then
                fileid = strLinkto
            End If

            ' The container's versions column is used as the new version number without being
            ' incremented here.
            verline = GetmaxVersion(fileid)

            ' Pads to 15 minus the number of digits, then appends the number, giving 15 characters
            ' for shorter ids: "FL00000012" with version 3 pads to "FL000000120000" and becomes
            ' "FL0000001200003"; an id of 15 characters or more is not padded and only gets the
            ' number appended.
            fileid = fileid.PadRight(15 - verline.ToString.Length, "0"c)
            fileid = fileid & verline
            fields = New ArrayList()
            values = New ArrayList()



            fields.Add("fileid")
            values.Add(fileid)

            fields.Add("verno")
            values.Add(verline)

            fields.Add("filepath")
            values.Add(filepath)
            fields.Add("filesize")
            values.Add(filesize)
            fields.Add("FDATE")
            values.Add(filedate)
            fields.Add("Userid")
            values.Add(versionowner)
            fields.Add("Vernote")
            values.Add(versionnotes)
            fields.Add("Thumbnail")
            values.Add(iData)
            fields.Add("PageCount")
            values.Add(intPCount)
            objDB.storeProcedureNonQuery("NewFileVersion", fields, values)

            ' Takes the first ten characters of the built id as the container id, which matches
            ' the source id when container ids are ten characters long.
            objDB.cmdExecuteNonQuery("update container set versionowner='" & SqlText(versionowner) & "' where fileid='" & SqlText(fileid.Substring(0, 10)) & "'")


            Return fileid
        Catch ex As Exception
            ' Failures are logged, shown only when Show_Error is set, and then thrown again so the
            ' caller still sees them.
            WriteLog(ex.ToString)
            If Show_Error Then
                XtraMessageBox.Show(ex.ToString)
            End If

            Throw ex

        End Try
    End Function
    ''' <summary>
    ''' Reads the versions column of the container row for this id and converts it to an Integer for
    ''' use as the next version number.
    ''' </summary>
    Private Function GetmaxVersion(ByVal fileid As String) As Integer
        Try


            sqlStr = "select versions from container where fileid ='" & SqlText(fileid) & "'"
            Dim verline As Integer = objDB.cmdExecuteScalar(sqlStr)
            Return verline

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                XtraMessageBox.Show(ex.ToString)
            End If
            Throw ex
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Ids starting with "FL" go to ADDAUDITTRAIL with FILEFLAG 0 and a null folder, and ids
    ''' starting with "FD" go to ADDAUDITTRAILFOLDER with FILEFLAG 1 and a null file id; an id
    ''' shorter than two characters makes Substring throw.
    ''' </summary>
    Public Sub Save_AuditTrail(ByVal fileid As String, ByVal strSettings As String)
        Try
            Dim fields As New ArrayList
            Dim values As New ArrayList
            Dim ProcName As String
            ' strSettings must split into at least 18 parts, because indexes 0 to 17 are all read
            ' below, and fewer parts raise an index error before anything is stored.
            Dim sSettings() As String = Split(strSettings, "-")
            If fileid.Substring(0, 2) = "FL" Then
                ProcName = "ADDAUDITTRAIL"
                fields.Add("FILEFLAG")
                values.Add(0)
                fields.Add("FILEID")
                values.Add(fileid)
                fields.Add("folderid")
                values.Add(DBNull.Value)
            ElseIf fileid.Substring(0, 2) = "FD" Then
                ProcName = "ADDAUDITTRAILFOLDER"
                fields.Add("FILEFLAG")
                values.Add(1)
                fields.Add("FILEID")
                values.Add(DBNull.Value)
                fields.Add("folderid")
                values.Add(fileid)
            End If
            ' The split parts are not taken in order; for example part 15 feeds AVIEWED and part 0
            ' feeds AADD, so changing the string layout means changing this mapping.
            fields.Add("USERID")
            values.Add(strUserId)
            fields.Add("AVIEWED")
            values.Add(sSettings(15))
            fields.Add("AADD")
            values.Add(sSettings(0))
            fields.Add("ARENAME")
            values.Add(sSettings(9))
            fields.Add("ADELETE")
            values.Add(sSettings(6))
            fields.Add("PERMANENTDEL")
            values.Add(sSettings(7))
            fields.Add("ACOPY")
            values.Add(sSettings(4))
            fields.Add("AMOVE")
            values.Add(sSettings(5))
            fields.Add("VERSIONCHANGED")
            values.Add(sSettings(14))
            fields.Add("ASCANNED")
            values.Add(sSettings(12))
            fields.Add("AROUTED")
            values.Add(sSettings(11))
            fields.Add("CHECKEDIN")
            values.Add(sSettings(2))
            fields.Add("CHECKEDOUT")
            values.Add(sSettings(3))
            fields.Add("ARESTORED")
            values.Add(sSettings(10))
            fields.Add("PROFILECHANGED")
            values.Add(sSettings(8))
            fields.Add("CHANGEDOWNER")
            values.Add(sSettings(1))
            fields.Add("CHANGEDSECURITY")
            values.Add(sSettings(13))
            fields.Add("SUBSETTINGS")
            values.Add(sSettings(16))
            fields.Add("CHANGEAUDIT")
            values.Add(sSettings(17))
            objDB.storeProcedureNonQuery(ProcName, fields, values)
            fields.Clear()
            fields = Nothing
            values.Clear()
            values = Nothing
            ' The AudittrailChanged event is raised only after the stored procedure has completed
            ' without an exception.
            AddEvent(fileid, AuditEvent.AudittrailChanged, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                XtraMessageBox.Show(ex.ToString)
            End If

            Throw ex
        End Try
    End Sub
End Class
End Namespace
