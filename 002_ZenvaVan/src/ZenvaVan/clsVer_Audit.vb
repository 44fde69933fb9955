' Stores new file versions and audit-trail settings through the shared objDB helper, using the
' current user in strUserId and the WriteLog and show_error error handling imported from ModMain.
' Addversion reads a file's container row, follows its Linkto, and builds a 15-character version
' id from the file id and the container's versions count before calling NewFileVersion.
' Addversion4 calls the same procedure with a different parameter set and takes the id from its
' output list. Save_AuditTrail maps a dash-separated settings string onto audit flags for a file
' or folder, then records an audit event. Each method logs, optionally shows and rethrows any
' exception.
Imports GalbeRio.ModMain

Namespace ZenvaVan
Public Class clsVer_Audit
    ''' <summary>
    ''' Holds the SQL text of the most recent query, overwritten before every query in Addversion
    ''' and GetmaxVersion, so it carries no meaning between calls.
    ''' </summary>
    Private sqlStr As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Builds six parallel lists in which one index describes one procedure parameter (name, value,
    ''' direction, type, size), so entries must be added to every list in the same order.
    ''' </summary>
    Public Function Addversion4(ByVal File_Version As Char, ByVal destFileid As String, ByVal destFilepath As String, ByVal srcFileID As String) As String
        Try
            Dim infields As New ArrayList()
            Dim invalues As New ArrayList()
            Dim variabledir As New ArrayList()
            Dim outputfields As New ArrayList()
            Dim outtypes As New ArrayList()
            Dim outsizes As New ArrayList()


            infields.Add("FILE_VERSION")
            invalues.Add(File_Version)
            variabledir.Add(1)
            outtypes.Add(SqlDbType.Char)
            outsizes.Add(1)

            infields.Add("SRCFILEID")
            invalues.Add(srcFileID)
            variabledir.Add(1)
            outtypes.Add(SqlDbType.Char)
            outsizes.Add(15)

            infields.Add("DESTFILEPATH")
            invalues.Add(destFilepath)
            variabledir.Add(1)
            outtypes.Add(SqlDbType.VarChar)
            outsizes.Add(255)

            infields.Add("DESTFILEID")
            invalues.Add(destFileid)
            variabledir.Add(1)
            outtypes.Add(SqlDbType.Char)
            outsizes.Add(10)

            infields.Add("CURRENTUSER")
            invalues.Add(strUserId)
            variabledir.Add(1)
            outtypes.Add(SqlDbType.Char)
            outsizes.Add(6)

            ' MAXVERID is the only entry with direction 2 and a DBNull value, and the id this
            ' method returns is read from outputfields after the call.
            infields.Add("MAXVERID")
            invalues.Add(DBNull.Value)
            variabledir.Add(2)
            outtypes.Add(SqlDbType.Char)
            outsizes.Add(15)

            ' outputfields starts empty and must be filled by this call, otherwise outputfields(0)
            ' throws and the catch block logs and rethrows.
            objDB.storeProcedureNonQuery("NewFileVersion", infields, invalues, variabledir, outputfields, outtypes, outsizes)
            Dim strFileid As String = outputfields(0).ToString
            infields.Clear()
            invalues.Clear()
            variabledir.Clear()
            outtypes.Clear()
            outsizes.Clear()
            outputfields.Clear()
            Return strFileid
        Catch err As Exception
            ' Logs the full exception text, shows it in a message box only when show_error is
            ' True, and then rethrows so the caller still sees the failure.
            WriteLog(err.ToString)
            If show_error = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(err.ToString)
            End If
            Throw (err)
        End Try
    End Function

    Public Function Addversion(ByVal fileid As String, ByVal filepath As String, ByVal filesize As Double, ByVal filedate As Date, Optional ByVal UseNotes As Boolean = False, Optional ByVal VerNotes As String = "", Optional ByVal FileNamePath As String = "") As String
        Try
            Dim fieldnames, fieldvalues As ArrayList
            Dim intPagecount As Integer
            Dim strLinkTo As String
            Dim nextversion As Integer
            Dim thumbnail As Object
            Dim versionowner As String
            Dim versionnote As String
            sqlStr = "select versionowner,versionnote,thumbnail,pagecount,linkto from container where fileid ='" & SqlText(fileid) & "'"

            ' Without notes, the owner and note are copied from the container row. With notes, the
            ' current user and VerNotes are used instead.
            If UseNotes = False Then
                sqlStr = "select versionowner from container where fileid ='" & SqlText(fileid) & "'"
                versionowner = objDB.cmdExecuteScalar(sqlStr)

                sqlStr = "select versionnote from container where fileid= '" & SqlText(fileid) & "'"
                versionnote = objDB.cmdExecuteScalar(sqlStr)
            Else
                versionowner = strUserId
                versionnote = VerNotes
            End If

            ' A stored note of "-1" is saved as an empty note.
            If versionnote = "-1" Then versionnote = ""

            ' The thumbnail, page count, owner and note all come from the row of the fileid that
            ' was passed in, even when Linkto redirects the version below.
            sqlStr = "select thumbnail from container where fileid='" & SqlText(fileid) & "'"
            thumbnail = objDB.cmdExecuteScalar(sqlStr, True)

            sqlStr = "select PageCount from container where fileid='" & SqlText(fileid) & "'"
            intPagecount = objDB.cmdExecuteScalar(sqlStr)

            sqlStr = "select Linkto from container where fileid = '" & SqlText(fileid) & "'"
            strLinkTo = objDB.cmdExecuteScalar(sqlStr)

            ' Any Linkto other than "-1" replaces fileid, so the version is numbered from, and
            ' stored under, the linked file.
            If strLinkTo <> "-1" Then
                fileid = strLinkTo
            End If

            ' The container's versions value is used unchanged as the new verno. It is not
            ' incremented here.
            nextversion = GetmaxVersion(fileid)
            ' The id is padded with zeros so the number fills it to 15 characters. With
            ' "FL00000123" and version 3, padding gives "FL000001230000" and appending gives
            ' "FL0000012300003". Version 12 pads to 13 characters instead. An id that is already
            ' too long is not cut.
            fileid = fileid.PadRight(15 - nextversion.ToString.Length, "0"c)
            fileid = fileid & nextversion
            fieldnames = New ArrayList()
            fieldvalues = New ArrayList()
            fieldnames.Add("fileid")
            fieldvalues.Add(fileid)
            fieldnames.Add("verno")
            fieldvalues.Add(nextversion)
            fieldnames.Add("filepath")
            fieldvalues.Add(filepath)
            fieldnames.Add("filesize")
            fieldvalues.Add(filesize)
            fieldnames.Add("FDATE")
            fieldvalues.Add(filedate)
            fieldnames.Add("Userid")
            fieldvalues.Add(versionowner)
            fieldnames.Add("Vernote")
            fieldvalues.Add(versionnote)
            fieldnames.Add("Thumbnail")
            fieldvalues.Add(thumbnail)
            fieldnames.Add("PageCount")
            fieldvalues.Add(intPagecount)

            objDB.storeProcedureNonQuery("NewFileVersion", fieldnames, fieldvalues)

            ' The first 10 characters of the built id are used as the container key, which matches
            ' the base id only when it is exactly 10 characters long. After a Linkto redirect this
            ' updates the linked file's row.
            objDB.cmdExecuteNonQuery("update container set versionowner='" & SqlText(versionowner) & "' where fileid='" & SqlText(fileid.Substring(0, 10)) & "'", Nothing, Nothing, Nothing, Nothing)

            Return fileid
        Catch err As Exception
            WriteLog(err.ToString)
            If show_error = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(err.ToString)
            End If
            Throw (err)
        End Try
    End Function

    Private Function GetmaxVersion(ByVal fileid As String) As Integer
        Try
            ' Returns the container's versions column for this file, converted to Integer.
            sqlStr = "select versions from container where fileid ='" & SqlText(fileid) & "'"
            Dim nextversion As Integer = objDB.cmdExecuteScalar(sqlStr)
            Return nextversion
        Catch err As Exception
            WriteLog(err.ToString)
            If show_error = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(err.ToString)
            End If
            Throw (err)
        End Try

    End Function

    ''' <summary>
    ''' The first two characters of fileid choose the target. "FL" writes a file audit row with a
    ''' null folderid, and "FD" writes a folder row with a null FILEID. With any other prefix proc
    ''' stays Nothing and only the USERID and audit entries are sent. An id shorter than two
    ''' characters throws.
    ''' </summary>
    Public Sub Save_AuditTrail(ByVal fileid As String, ByVal strSettings As String)
        Dim fieldnames, fieldvalues As ArrayList
        Dim proc As String = Nothing

        Try
            fieldnames = New ArrayList()
            fieldvalues = New ArrayList()

            Dim values() As String
            ' strSettings must split into at least 18 dash-separated fields, indexes 0 to 17, or
            ' the index lookups below throw. Fields map out of order, for example index 15 goes to
            ' AVIEWED and index 0 goes to AADD.
            values = Split(strSettings, "-")

            If fileid.Substring(0, 2) = "FL" Then
                proc = "ADDAUDITTRAIL"
                fieldnames.Add("FILEFLAG")
                fieldvalues.Add(0)
                fieldnames.Add("FILEID")
                fieldvalues.Add(fileid)
                fieldnames.Add("folderid")
                fieldvalues.Add(DBNull.Value)
            ElseIf fileid.Substring(0, 2) = "FD" Then
                proc = "ADDAUDITTRAILFOLDER"
                fieldnames.Add("FILEFLAG")
                fieldvalues.Add(1)
                fieldnames.Add("FILEID")
                fieldvalues.Add(DBNull.Value)
                fieldnames.Add("folderid")
                fieldvalues.Add(fileid)
            End If

            fieldnames.Add("USERID")
            fieldvalues.Add(strUserId)
            fieldnames.Add("AVIEWED")
            fieldvalues.Add(values(15))
            fieldnames.Add("AADD")
            fieldvalues.Add(values(0))
            fieldnames.Add("ARENAME")
            fieldvalues.Add(values(9))
            fieldnames.Add("ADELETE")
            fieldvalues.Add(values(6))
            fieldnames.Add("PERMANENTDEL")
            fieldvalues.Add(values(7))
            fieldnames.Add("ACOPY")
            fieldvalues.Add(values(4))
            fieldnames.Add("AMOVE")
            fieldvalues.Add(values(5))
            fieldnames.Add("VERSIONCHANGED")
            fieldvalues.Add(values(14))
            fieldnames.Add("ASCANNED")
            fieldvalues.Add(values(12))
            fieldnames.Add("AROUTED")
            fieldvalues.Add(values(11))
            fieldnames.Add("CHECKEDIN")
            fieldvalues.Add(values(2))
            fieldnames.Add("CHECKEDOUT")
            fieldvalues.Add(values(3))
            fieldnames.Add("ARESTORED")
            fieldvalues.Add(values(10))
            fieldnames.Add("PROFILECHANGED")
            fieldvalues.Add(values(8))
            fieldnames.Add("CHANGEDOWNER")
            fieldvalues.Add(values(1))
            fieldnames.Add("CHANGEDSECURITY")
            fieldvalues.Add(values(13))
            fieldnames.Add("SUBSETTINGS")
            fieldvalues.Add(values(16))
            fieldnames.Add("CHANGEAUDIT")
            fieldvalues.Add(values(17))

            objDB.storeProcedureNonQuery(proc, fieldnames, fieldvalues)
            fieldnames.Clear()
            fieldnames = Nothing
            fieldvalues.Clear()
            fieldvalues = Nothing
            ' Records a ChangeAudit event for the same id only after the stored procedure call
            ' returns without an exception.
            AddEvent(fileid, AuditEvent.ChangeAudit, 2)
        Catch err As Exception
            WriteLog(err.ToString)
            If show_error = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(err.ToString)
            End If
            Throw (err)
        End Try
    End Sub


End Class
End Namespace
