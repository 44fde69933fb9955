#Region "Imports"

Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid
Imports System.Xml.XPath
Imports System.Runtime.InteropServices
Imports System.IO.File
Imports System.Data.OleDb
Imports System.Xml.Serialization
Imports FirebirdSql.Data.FirebirdClient
#End Region
Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Search In DB Files"
    ''' <summary>
    ''' Searches every stored file version in the database and adds each match as a row of
    ''' dtSearchTab. It first rewrites the user's filter text into a SQL WHERE clause over
    ''' FILEVERSION and CONTAINER, adding a join to the flag tables when cbkFlag is checked. It
    ''' keeps a row only when the search scope is "Docsvault" or the item's resolved path contains
    ''' the selected path. When blnSearchThread becomes True, the loop stops and rows already added
    ''' stay in the table. On any error the method logs it, tells the user, and leaves the partial
    ''' results.
    ''' </summary>
    Private Sub SearchInAllversionFromDB()
        Dim objDs As DataSet
        Dim strsql As String
        Dim strSplit() As String
        Dim strTex As String
        Dim intRow As Integer
        Dim drNew As DataRow
        Dim strVersion As String
        Dim m_intFileIcon As Integer
        Dim fileExt As String
        Dim strext As String
        Dim dr As FbDataReader
        Dim intflagid As Integer
        Try
            strTex = strSearchText
            ' Uppercasing first lets the replacements match whatever case the user typed, so bare
            ' field names become table-qualified columns. For example, "filename like 'a%'"
            ' becomes "CONTAINER.FILENAME LIKE 'A%'".
            strTex = strTex.ToUpper
            strTex = strTex.Replace("FILENAME", "CONTAINER.FILENAME")
            strTex = strTex.Replace("FILEDESC", "CONTAINER.FILEDESC")
            strTex = strTex.Replace("OWNERID", "FILEVERSION.USERID")
            strTex = strTex.Replace("FILESIZE", "FILEVERSION.FILESIZE")
            strTex = strTex.Replace("VERSIONNOTE", "FILEVERSION.VERSIONNOTE")
            If cbkFlag.Checked = False Then
                ' A version is linked to its container when the first 10 characters of
                ' FILEVERSION.FILEID equal CONTAINER.FILEID.
                strsql = "SELECT FILEVERSION.FILEID, FILEVERSION.USERID, FILEVERSION.VERSIONNOTE, FILEVERSION.FILECREATEDATE,FILEVERSION.FILESIZE,FILEVERSION.THUMBNAIL,CONTAINER.*  FROM FILEVERSION ,CONTAINER " & " WHERE " & strTex & " AND  SUBSTRLEN(FILEVERSION.FILEID,1,10) = CONTAINER.FILEID"
            Else
                ' Because the flag tables are joined with inner joins, this branch returns only
                ' files that have at least one flag assigned.
                strsql = "SELECT FILEVERSION.FILEID, FILEVERSION.USERID, FILEVERSION.VERSIONNOTE, " & _
                        " FLAGMASTER.FLGNAME, FLAGMASTER.FLAGIMAGEID , " & _
                        " FILEVERSION.FILECREATEDATE,FILEVERSION.FILESIZE,FILEVERSION.THUMBNAIL, " & _
                        " CONTAINER.*  FROM FILEVERSION ,CONTAINER" & _
                        " INNER JOIN (FLAGMASTER INNER JOIN FLAGASSIGN ON " & _
                        " FLAGMASTER.FLAGID = FLAGASSIGN.FLAGID) ON " & _
                        " Container.FILEID = FLAGASSIGN.FILEID " & _
                        " WHERE " & strTex & " AND " & _
                        " SUBSTRLEN(FILEVERSION.FILEID, 1, 10) = Container.FILEID "
            End If
            objDs = objDB.cmdDataset(strsql)
            For intRow = 0 To objDs.Tables(0).Rows.Count - 1
                If blnSearchThread = True Then Exit Sub
                ' GetPath is given the 10-character container part of the version ID. Only the
                ' text before the first ">" is used as the item's path.
                strSplit = GetPath(objDs.Tables(0).Rows(intRow).Item(0).ToString.Substring(0, 10), "N").Split(">"c)
                If strSearchPath(0).ToString = "Docsvault" OrElse InStr(strSplit(0).ToString, strSearchPath(1).ToString) <> 0 Then
                    drNew = dtSearchTab.NewRow
                    drNew.Item("Name") = objDs.Tables(0).Rows(intRow).Item("FileName")
                    ' CInt rounds the size to whole KB, so 5000 bytes gives 4.88 and then 5, shown
                    ' as "5 KB". For 300 bytes the value rounds to 0, and the "####" format prints
                    ' nothing, giving " KB". That string sorts below "1 KB", so the branch below
                    ' shows "1 KB" instead.
                    strVersion = Format(CInt(Val(objDs.Tables(0).Rows(intRow).Item("FILESIZE")) / 1024), "####").ToString + " KB"
                    If strVersion < "1 KB" Then
                        drNew.Item("Display Size") = "1 KB"
                    Else
                        drNew.Item("Display Size") = strVersion
                    End If
                    drNew.Item("Created Date") = objDs.Tables(0).Rows(intRow).Item("FILECREATEDATE")
                    drNew.Item("Check Out") = ""
                    drNew.Item("Description") = objDs.Tables(0).Rows(intRow).Item("FileDesc")
                    ' The stored path is the directory part of the resolved path followed by the
                    ' full version ID, not the file name.
                    drNew.Item("Path") = strSplit(0).Substring(0, strSplit(0).LastIndexOf("\") + 1) & objDs.Tables(0).Rows(intRow).Item(0).ToString
                    drNew.Item("Version") = ""
                    drNew.Item("Icon") = ""
                    ' IDs beginning with "FD" get icon 0 and tag "b". All other IDs get an icon
                    ' chosen by extension and tag "C".
                    If objDs.Tables(0).Rows(intRow).Item("FileID").Substring(0, 2) = "FD" Then
                        drNew.Item("Icon") = 0
                    Else
                        fileExt = CType(objDs.Tables(0).Rows(intRow).Item("FileName"), String)
                        ' The extension is taken from the last dot onward, so "a.tar.gz" gives
                        ' ".gz". A name with no dot is passed to GetIconIDX whole.
                        If InStr(fileExt, ".") Then
                            strext = fileExt.Substring(fileExt.LastIndexOf("."))
                        Else
                            strext = fileExt.ToString
                        End If
                        drNew.Item("Icon") = GetIconIDX(strext, m_intFileIcon, False)
                    End If
                    drNew.Item("Type") = ""
                    If objDs.Tables(0).Rows(intRow).Item("FILESIZE").ToString <> "" Then
                        drNew.Item("Size") = CDbl(objDs.Tables(0).Rows(intRow).Item("FILESIZE"))
                    End If
                    If objDs.Tables(0).Rows(intRow).Item(0).ToString.Substring(0, 2) = "FD" Then
                        drNew.Item("Tag") = "b"
                    Else
                        drNew.Item("Tag") = "C"
                    End If
                    drNew.Item("ID") = objDs.Tables(0).Rows(intRow).Item(0)
                    drNew.Item("thumbnail") = objDs.Tables(0).Rows(intRow).Item("thumbnail")
                    'Image 
                    If IsDBNull(objDs.Tables(0).Rows(intRow).Item("Thumbnail")) Then
                        Dim FileExtension As String = Path.GetExtension(CStr(drNew.Item("Name")))
                        Dim i As Image = getLargeIcon(FileExtension)
                        drNew.Item("Picture") = i
                    Else
                        Dim b() As Byte = CType(objDs.Tables(0).Rows(intRow).Item("thumbnail"), System.Byte())
                        Dim objms As New System.IO.MemoryStream(b)
                        Dim objImg As Image = New Bitmap(objms)
                        drNew.Item("Picture") = objImg
                    End If

                    If Not IsDBNull(objDs.Tables(0).Rows(intRow).Item("Notes")) Then
                        drNew.Item("Notes") = objDs.Tables(0).Rows(intRow).Item("Notes")
                    Else
                        drNew.Item("Notes") = ""
                    End If

                    If cbkFlag.Checked = False Then
                        intflagid = -1
                        ' In the unflagged search each row runs its own flag lookup. If a file has
                        ' several flags, the last row read sets both the name and the icon.
                        ' FLAGICON stays -1 when the file has no flag.
                        dr = objDB.cmdExecuteReader("select FLAGMASTER.FLAGIMAGEID,FLAGMASTER.FLGNAME from flagmaster ,flagassign " & _
                        " where flagmaster.flagid = flagassign.flagid and flagassign.FILEID = '" & objDs.Tables(0).Rows(intRow).Item("FileId") & "'")
                        While dr.Read
                            intflagid = dr(0)
                            drNew.Item("FLAGNAME") = dr(1)
                        End While

                        If intflagid <> -1 Then
                            drNew.Item("FLAGICON") = intflagid
                        Else
                            drNew.Item("FLAGICON") = -1
                        End If
                        dr.Close()
                    Else
                        drNew.Item("FLAGICON") = CInt(objDs.Tables(0).Rows(intRow).Item("FLAGIMAGEID"))
                        drNew.Item("FLAGNAME") = objDs.Tables(0).Rows(intRow).Item("FLGNAME")
                    End If

                    dtSearchTab.Rows.Add(drNew)
                    ' DoEvents keeps the form responsive during a long search. It also gives
                    ' blnSearchThread a chance to change before the next row is checked.
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
        Catch ex As Exception
            ' The per-row reader may still be open if the failure happened mid-row, so it is
            ' closed here.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            WriteLog(ex.ToString)
            ' Show_Error chooses between showing the full exception text and showing a general
            ' message.
            If Show_Error Then MsgBox(ex.ToString) Else MsgBox("The search could not be completed. The results shown may be incomplete.")
        End Try
    End Sub
#End Region


End Class
End Namespace
