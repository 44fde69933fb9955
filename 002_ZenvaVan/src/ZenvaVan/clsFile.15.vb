' Moves a file's version history onto a target record, driven by shared state: blnDupFile and
' blnCreateVersion pick the mode and strMaxFileID names the target, so they must be set before
' Move_Version runs. SqlText escapes every value concatenated into the SQL sent through objDB.
' Move_Version may first turn the file already at the destination into a version, then copies flag
' assignments and repoints audit events. It then walks the source's FileVersion rows and registers
' each on the destination through clsVer_Audit.Addversion. Each version file is then moved at once
' over mySocket with a CUT5 message, recorded in arrSource, or skipped when the socket is down.
Imports ZenvaVan.MainModule
Imports GalbeRio.ModMain
Imports System.Management
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Smo
Imports System.io
Imports DevExpress.XtraGrid.Columns
Imports GdPicture
Imports System.Windows.Forms
Imports System.Data
Imports System.Math
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Namespace ZenvaVan
Partial Public Class clsFile

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
    ''' becomes O''Neil; a Nothing value gives an empty string, since Convert.ToString returns
    ''' String.Empty for a null object.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Shared Function Move_Version(ByVal SfilePath As String, ByVal DestPath As String, ByVal RowIndex As Integer, Optional ByVal Vnotes As String = "", Optional ByVal creationdt As String = Nothing) As Boolean
        ' Both shared lists are recreated on every call, so entries from an earlier call are
        ' dropped; only the duplicate-without-versioning path below fills them.
        arrDestination = New System.Collections.ArrayList()
        arrSource = New System.Collections.ArrayList()
        Dim strExtension As String
        Dim CurrentFileID As String
        Dim Filename As String
        Dim IsTagged As Boolean = False
        Dim IsCurrentFileTagged As Boolean

        Dim FileName_WithoutExt As String
        Dim DestFileName_WithoutExt As String

        FileName_WithoutExt = Path.GetFileNameWithoutExtension(SfilePath)
        strExtension = Path.GetExtension(SfilePath)
        DestFileName_WithoutExt = Path.GetFileNameWithoutExtension(DestPath)

        clsVer = New clsVer_Audit()

        ' Duplicate with versioning: the file already at the destination is registered as a
        ' version of the destination name, using the size stored in container for strMaxFileID,
        ' and is then moved to that version's name.
        If blnCreateVersion = True And blnDupFile = True Then
            Dim v_currentDate As Double = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & SqlText(strMaxFileID) & "'", False)

            ' In VB a Nothing string compares equal to "", so an omitted creationdt also falls
            ' back to today's date, which CDate parses back.
            If creationdt = "" Then
                creationdt = Now.Date.ToString()
            End If

            Filename = clsVer.Addversion(DestFileName_WithoutExt, DestPath & strExtension, v_currentDate, CDate(creationdt), False, Vnotes.ToString, "")
            AddEvent(FileName_WithoutExt, AuditEvent.VersionChanged, 2)
            ' The CUT5 message carries the source and target full paths, each ended by '>'; e.g.
            ' with DestPath C:\d\REPORT0001, extension .pdf and Addversion returning V1, it reads
            ' CUT5C:\d\REPORT0001.pdf>C:\d\V1.pdf>.
            mySocket.SendMessage(mySocket.clientsocket, "CUT5" & DestPath & strExtension & ">" & Path.GetDirectoryName(DestPath) & "\" & Filename & strExtension & ">")
            mySocket.RecevieMessage()
        End If

        ' Duplicate without versioning: the target record takes over the source's flag
        ' assignments, and a source with no flags clears the target's instead.
        If blnDupFile = True And blnCreateVersion = False Then

            Dim flags As New DataSet
            objDB.cmdDataset("Select * from FlagAssign where fileid = '" & SqlText(FileName_WithoutExt) & "'", flags, "Flag")

            Dim index As Integer

            If flags.Tables(0).Rows.Count = 0 Then
                objDB.cmdExecuteNonQuery("Delete from FlagAssign where Fileid ='" & SqlText(strMaxFileID.ToString) & "'", Nothing, Nothing, Nothing, Nothing)
            Else

                For index = 0 To flags.Tables(0).Rows.Count - 1
                    ' Only the first pass replaces the target's existing flag; each later source
                    ' flag is inserted alongside it.
                    If index = 0 AndAlso objDB.cmdExecuteScalar("select count(*) from FlagAssign where Fileid ='" & SqlText(strMaxFileID.ToString) & "'", False).ToString <> "0" Then
                        ' This update rewrites every FlagAssign row of the target, so afterwards
                        ' the target holds only the first source flag plus the ones inserted on
                        ' later passes.
                        objDB.cmdExecuteNonQuery("Update FlagAssign set Flagid = '" & SqlText(flags.Tables(0).Rows(index)(0)) & "' where Fileid ='" & SqlText(strMaxFileID.ToString) & "'", Nothing, Nothing, Nothing, Nothing)
                    Else
                        objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & SqlText(flags.Tables(0).Rows(index)(0)) & "',Null,'" & SqlText(strMaxFileID.ToString) & "')", Nothing, Nothing, Nothing, Nothing)
                    End If

                Next

            End If

        End If

        ' Audit events logged under the source id, including any added by the versioning branch
        ' above, are moved to strMaxFileID; the same update runs again after the version rows are
        ' handled.
        objDB.cmdExecuteNonQuery("Update auditevent set Fileid ='" & SqlText(strMaxFileID) & "' where fileid ='" & SqlText(FileName_WithoutExt) & "'", Nothing, Nothing, Nothing, Nothing)

        Try
            ' Only the first 10 characters of fileid are compared with the source name, so a
            ' 12-character name can never match. Ordering by fileid sets the order in which
            ' versions are re-created on the destination.
            sqlStr = "select fileid, filepath,filesize,filecreatedate,versionnote from FileVersion " & " where substring(fileid from 1 for 10)='" & SqlText(FileName_WithoutExt) & "' order by fileid"

            Dim fileversion As DataTable = objDB.cmdDataTable(sqlStr)

            Dim i As Integer
            For i = 0 To fileversion.Rows.Count - 1
                ' Set on every pass, so after the loop it is False only when the source had no
                ' version rows.
                IsCurrentFileTagged = True
                CurrentFileID = fileversion.Rows(i).Item(0)

                If blnDupFile = True Then
                    ' Versions are chained: each pass registers the row under the destination
                    ' name, moves the source version file onto the new name, and deletes the
                    ' source row.
                    If blnCreateVersion = True Then

                        Dim version_copy As String
                        version_copy = Path.GetDirectoryName(SfilePath) & "\" & CurrentFileID & strExtension

                        Filename = clsVer.Addversion(DestFileName_WithoutExt, DestPath & strExtension, fileversion.Rows(i).Item("filesize"), fileversion.Rows(i).Item("filecreatedate"), True, fileversion.Rows(i).Item("versionnote"), "")
                        AddEvent(DestFileName_WithoutExt, AuditEvent.VersionChanged, 2)
                        ' From here DestPath names the version file just created (without its
                        ' extension), and later passes build on it.
                        DestPath = Path.GetDirectoryName(DestPath) & "\" & Filename

                        mySocket.SendMessage(mySocket.clientsocket, ("CUT5" & version_copy & ">" & DestPath & strExtension & ">"))
                        mySocket.RecevieMessage()

                        sqlStr = "delete from fileversion where fileid='" & SqlText(CurrentFileID) & "'"
                        objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing, Nothing, Nothing)

                    Else

                        ' On the first source version only, the destination's own versions are
                        ' collected into arrDestination and their rows deleted. That leaves the
                        ' destination with only the source's versions.
                        If IsTagged = False Then

                            Dim TagFiles As DataTable
                            TagFiles = objDB.cmdDataTable("select * from fileversion" & " where substring(fileid from 1 for 10)='" & SqlText(DestFileName_WithoutExt) & "' order by fileid")

                            Dim strF As String
                            Dim j As Integer
                            For j = 0 To TagFiles.Rows.Count - 1
                                strF = Path.GetDirectoryName(TagFiles.Rows(j).Item("filepath"))
                                strF = strF & "\" & TagFiles.Rows(j).Item("fileid") & Path.GetExtension(TagFiles.Rows(j).Item("filepath"))
                                arrDestination.Add(strF)
                            Next j

                            TagFiles.Dispose()

                            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & SqlText(DestFileName_WithoutExt) & "'", Nothing, Nothing, Nothing, Nothing)
                            IsTagged = True

                        End If

                        ' DestPath is not advanced here, so every row is registered against the
                        ' same destination path. The move is kept in arrSource as a source>target
                        ' pair instead of being sent, and the source row stays in FileVersion.
                        Filename = clsVer.Addversion(DestFileName_WithoutExt, DestPath & strExtension, fileversion.Rows(i).Item("filesize"), fileversion.Rows(i).Item("filecreatedate"), True, fileversion.Rows(i).Item("versionnote"), "")
                        AddEvent(DestFileName_WithoutExt, AuditEvent.VersionChanged, 2)
                        arrSource.Add(Path.GetDirectoryName(SfilePath) & "\" & CurrentFileID & strExtension & ">" & Path.GetDirectoryName(DestPath) & "\" & Filename & strExtension)

                    End If
                Else
                    ' Without duplication a version is moved only while the socket is connected;
                    ' otherwise the row is skipped and kept.
                    If mySocket.IsSocketConnected(mySocket.clientsocket) Then

                        Dim version_copy As String
                        version_copy = Path.GetDirectoryName(SfilePath) & "\" & CurrentFileID & strExtension

                        Filename = clsVer.Addversion(DestFileName_WithoutExt, DestPath & strExtension, fileversion.Rows(i).Item("filesize"), fileversion.Rows(i).Item("filecreatedate"), True, fileversion.Rows(i).Item("versionnote"), "")
                        AddEvent(DestFileName_WithoutExt, AuditEvent.VersionChanged, 2)
                        DestPath = Path.GetDirectoryName(DestPath) & "\" & Filename

                        mySocket.SendMessage(mySocket.clientsocket, ("CUT5" & version_copy & ">" & DestPath & strExtension & ">"))
                        mySocket.RecevieMessage()

                        sqlStr = "delete from fileversion where fileid='" & SqlText(CurrentFileID) & "'"
                        objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing, Nothing, Nothing)

                    End If
                End If
            Next
            fileversion.Dispose()

            ' When the source had no versions, the duplicate-without-versioning case still removes
            ' the destination's old versions. The delete covers all of them, so the first
            ' connected pass does all the work.
            If IsCurrentFileTagged = False Then
                If blnDupFile = True And blnCreateVersion = False Then
                    sqlStr = "select fileid from FileVersion" & " where substring(fileid from 1 for 10)='" & SqlText(DestFileName_WithoutExt) & "'"
                    Dim fileversion_destByVer As DataTable = objDB.cmdDataTable(sqlStr)
                    Dim i1 As Integer
                    For i1 = 0 To fileversion_destByVer.Rows.Count - 1
                        If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                            sqlStr = "delete from FileVersion" & " where substring(fileid from 1 for 10)='" & SqlText(DestFileName_WithoutExt) & "'"
                            objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing, Nothing, Nothing)
                        End If
                    Next
                    fileversion_destByVer.Dispose()

                End If
            End If

            objDB.cmdExecuteNonQuery("Update auditevent set Fileid ='" & SqlText(strMaxFileID) & "' where fileid ='" & SqlText(FileName_WithoutExt) & "'", Nothing, Nothing, Nothing, Nothing)

            Return True

        Catch ex As Exception
            ' Failures are logged, shown when show_error is set, and rethrown, so True is returned
            ' only after every step above has finished.
            GalbeRio.ModMain.WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
            Throw ex

        End Try


    End Function

End Class
End Namespace
