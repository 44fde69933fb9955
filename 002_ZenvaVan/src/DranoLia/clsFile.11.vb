Imports System.Data
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient

Namespace DranoLia
Partial Public Class clsFile
    ''' <summary>
    ''' Carries the source file's version history over to the destination ID, following the shared
    ''' flags blnCreateVersion and blnDupFile, and acts on shared state set elsewhere (strMaxFileID,
    ''' objDB, mySocket, strDocsPath). It returns True when it finishes; on an error it logs the
    ''' exception and rethrows it, so it never returns False.
    ''' </summary>
    Private Shared Function Move_Version(ByVal SfilePath As String, ByVal DestPath As String, ByVal RowIndex As Integer, Optional ByVal Vnotes As String = "", Optional ByVal creationdt As String = Nothing) As Boolean
        Dim DestFileID As String
        Dim strSourceFileID As String
        Dim blnFVersion As Boolean = False
        Dim strExtension As String
        Dim strNewFileID As String
        Dim blnTransaction As Boolean
        '----------xxxxxxxxxxx created for dupfile handling xxxxxxxxxx----------
        arrDestination = New ArrayList
        ' Both lists are rebuilt on every call. In replace mode no files are moved here:
        ' arrDestination gathers the old destination version paths and arrSource gathers
        ' source-to-destination move pairs.
        arrSource = New ArrayList
        ' IDs are file names without their extension. Version rows belong to a file when the first
        ' 10 characters of their fileid equal its ID.
        strSourceFileID = System.IO.Path.GetFileNameWithoutExtension(SfilePath)
        strExtension = System.IO.Path.GetExtension(SfilePath)
        DestFileID = System.IO.Path.GetFileNameWithoutExtension(DestPath)
        clsVer = New clsVer_Audit
        If (blnCreateVersion) Then
            If blnDupFile = True Then
                Dim filesize As Double
                ' The current duplicate, row strMaxFileID, is first kept as a version of its own.
                ' Its size comes from container, and its file is renamed to the new version ID
                ' before the source's versions are added after it.
                filesize = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & strMaxFileID & "'", False)
                ' An omitted creationdt is Nothing, which VB's string equality treats as equal to
                ' "", so both cases fall back to today's date.
                If creationdt = "" Then creationdt = CType(Now, Date).Date.ToString
                strNewFileID = clsVer.Addversion(DestFileID, DestPath & strExtension, filesize, creationdt, , Vnotes.ToString)
                AddEvent(strSourceFileID, AuditEvent.CopySource)
                mySocket.FileMove(strDocsPath & "\" & DestPath & strExtension, strDocsPath & "\" & Path.GetDirectoryName(DestPath) & "\" & strNewFileID & strExtension)
            End If
        End If
        '-----------xxxxx target file version changes(always retain file version) xxxxxxxxxx--------------
        If blnDupFile And Not blnCreateVersion Then
            Dim dt As New DataSet
            objDB.cmdDataset("Select * from FlagAssign where fileid = '" & strSourceFileID & "'", dt, "Flag")
            ' The target's flags become the source's: none when the source has none.
            objDB.cmdExecuteNonQuery("Delete from FlagAssign where Fileid ='" & strMaxFileID.ToString & "'")
            For I As Integer = 0 To dt.Tables(0).Rows.Count - 1
                ' Only the first column of each source flag row is copied, with a null middle
                ' column, under strMaxFileID.
                objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & dt.Tables(0).Rows(I).Item(0) & "',Null,'" & strMaxFileID.ToString & "')")
            Next
        End If
        ' In every mode, the source's audit events are moved to strMaxFileID.
        objDB.cmdExecuteNonQuery("Update auditevent set Fileid ='" & strMaxFileID & "' where fileid ='" & strSourceFileID & "'")
        Dim drVersion As FbDataReader = Nothing
        Try
            'get all linked sources
            sqlStr = "select fileid, filepath,filesize,filecreatedate,versionnote from FileVersion  where substring(fileid from 1 for 10)='" & strSourceFileID & "' order by fileid"
            ' For example, source ID ABCDEFGHIJ reads rows ABCDEFGHIJ01 and then ABCDEFGHIJ02, in
            ' fileid order.
            drVersion = objDB.cmdExecuteReader(sqlStr)
            While drVersion.Read
                ' Records that at least one source version exists; the cleanup after the loop
                ' depends on it.
                blnFVersion = True
                Dim FileID As String = drVersion.Item(0)
                If (blnDupFile) Then
                    'agar duplicatefile ke liye copy kar rahe hain aur versions ko milana hai
                    If blnCreateVersion Then
                        ' Merge mode: each source version gets a new version ID under the
                        ' destination, its file is moved right away, and its old row is deleted.
                        Dim strSourceFilePath As String = IO.Path.GetDirectoryName(SfilePath) & "\" & FileID & strExtension
                        strNewFileID = clsVer.Addversion(DestFileID, DestPath & strExtension, CDbl(drVersion.Item("filesize")), drVersion.Item("filecreatedate"), True, CStr(drVersion.Item("versionnote")))
                        AddEvent(DestFileID, AuditEvent.CopySource)
                        Dim strNewVersionPath As String = IO.Path.GetDirectoryName(DestPath) & "\" & strNewFileID & strExtension
                        mySocket.FileMove(strDocsPath & "\" & strSourceFilePath, strDocsPath & "\" & strNewVersionPath)
                        sqlStr = "delete from fileversion where fileid='" & FileID & "'"
                        objDB.cmdExecuteNonQuery(sqlStr)
                    Else ' agar duplicatefile ke liye copy kar rahe hain aur versions ko replace karna hai
                        ' blnTransaction starts False on every call, so the destination's old
                        ' versions are gathered and deleted only once, before the first source
                        ' version is added.
                        If Not blnTransaction Then
                            'get all entries that need to be moved to audittrail - first save the details before they are deleted
                            ' just like in the deletecontainer
                            Dim dr As FbDataReader = objDB.cmdExecuteReader("select * from fileversion where substring(fileid from 1 for 10)='" & DestFileID & "' order by fileid")
                            While (dr.Read)
                                Dim strDestVersionPath As String = Path.GetDirectoryName(dr.Item("filepath"))
                                strDestVersionPath = strDestVersionPath & "\" & dr.Item("fileid") & IO.Path.GetExtension(dr.Item("filepath"))
                                arrDestination.Add(strDestVersionPath)
                            End While
                            dr.Close() : dr = Nothing
                            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & DestFileID & "'") 'fileversion is not deleted in audittrail, when replace version option is selected.
                            blnTransaction = True
                        End If
                        ' Unlike the merge branch, the source version's row and file are left in
                        ' place; only the move is queued.
                        strNewFileID = clsVer.Addversion(DestFileID, DestPath & strExtension, CDbl(drVersion.Item("filesize")), drVersion.Item("filecreatedate"), True, CStr(drVersion.Item("versionnote")))
                        AddEvent(DestFileID, AuditEvent.CopySource)
                        ' Each entry is the source version path and the new destination version
                        ' path, separated by '>'.
                        arrSource.Add(Path.GetDirectoryName(SfilePath) & "\" & FileID & strExtension & ">" & Path.GetDirectoryName(DestPath) & "\" & strNewFileID & strExtension)
                    End If
                Else
                    Dim strSourceFilePath As String = IO.Path.GetDirectoryName(SfilePath) & "\" & FileID & strExtension
                    ' Here DestPath is passed without strExtension appended, while the duplicate
                    ' branches append it.
                    strNewFileID = clsVer.Addversion(DestFileID, DestPath, CDbl(drVersion.Item("filesize")), drVersion.Item("filecreatedate"), True, CStr(drVersion.Item("versionnote")))
                    AddEvent(DestFileID, AuditEvent.CopySource)
                    Dim strNewVersionPath As String = IO.Path.GetDirectoryName(DestPath) & "\" & strNewFileID & strExtension
                    mySocket.FileMove(strDocsPath & "\" & strSourceFilePath, strDocsPath & "\" & strNewVersionPath)
                    sqlStr = "delete from fileversion where fileid='" & FileID & "'"
                    objDB.cmdExecuteNonQuery(sqlStr)
                End If
            End While
            drVersion.Close() : drVersion = Nothing
            ' With no source versions in replace mode, the destination's versions are still
            ' removed, so the target ends with no history.
            If Not blnFVersion Then
                If blnDupFile And Not blnCreateVersion Then
                    sqlStr = "select fileid from FileVersion where substring(fileid from 1 for 10)='" & DestFileID & "'"
                    Dim drFV As FbDataReader = objDB.cmdExecuteReader(sqlStr)
                    While drFV.Read
                        ' The first pass deletes every matching row. Any later pass, from rows
                        ' already read, deletes nothing.
                        sqlStr = "delete from FileVersion where substring(fileid from 1 for 10)='" & DestFileID & "'"
                        objDB.cmdExecuteNonQuery(sqlStr)
                    End While
                    drFV.Close()
                End If
            End If
            Return True
        Catch ex As Exception
            ' The reader is closed first so it stays open only when no exception happens.
            If drVersion IsNot Nothing Then drVersion.Close()
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
            Throw ex
        End Try
    End Function
End Class
End Namespace
