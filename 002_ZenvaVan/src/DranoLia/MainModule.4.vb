' Answers questions about stored documents and folders through the shared objDB connection:
' whether an item is checked out or routed, which IDs to issue next, where an item lives, and how
' to record or archive its audit events. It also keeps the icon caches and adjusts the main form.
' Items are told apart by the first two letters of their ID, with "FD" for folders and "FL" for
' files. CheckDocState builds on IsCheckOut and IsRoute, and PermanentAuditEventDel builds on
' GetPath. GetLocalIcon and GetIconIDX both append to IconArrayMain and the icon lists, so their
' indexes must stay aligned. Most failures are written with WriteLog, shown when Show_Error is
' set, and turned into the return type's default, but IsCheckOut, GetMaxNo, Max_ID, GetIconIDX,
' AddEvent and PermanentAuditEventDel let errors reach the caller.
Option Strict Off
Option Explicit On

Imports System.IO
Imports FirebirdSql.Data.FirebirdClient

Namespace DranoLia
Partial Module MainModule

    ''' <summary>
    ''' Returns True only when the item's CHECKOUTFLG is 1. A 15-character "FL" ID returns False
    ''' without a query, and any other prefix also returns False. An ID shorter than two characters
    ''' throws in Substring, which is logged and rethrown, so callers such as CheckDocState see the
    ''' error.
    ''' </summary>
    Public Function IsCheckOut(ByVal strObjectID As String) As Boolean
        Try
            Dim i As Short
            If strObjectID.Substring(0, 2) = "FD" Then
                i = objDB.cmdExecuteScalar("Select CHECKOUTFLG from FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(strObjectID, "'", "''") & "'")
                If i = 1 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf strObjectID.Substring(0, 2) = "FL" Then
                If strObjectID.Length = 15 Then
                    Return False
                End If
                i = objDB.cmdExecuteScalar("Select CHECKOUTFLG from CONTAINER WHERE FILEID='" & Replace(strObjectID, "'", "''") & "'")
                If i = 1 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counts the rows for this item that are checked out by the current strUserId and returns True
    ''' only when exactly one matches. 15-character IDs and other prefixes return False. Errors are
    ''' logged and swallowed, so a failed query also reads as False.
    ''' </summary>
    Public Function IsCheckoutByMe(ByVal filefolderId As String) As Boolean
        Dim retrive As Short
        Try
            If filefolderId.Substring(0, 2) = "FD" Then
                If filefolderId.Length = 15 Then Return False
                retrive = objDB.cmdExecuteScalar("select count(*) from folderstructure where   folderid='" & Replace(filefolderId, "'", "''") & "' and checkoutby = '" & Replace(strUserId, "'", "''") & "'")
                If retrive = 1 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf filefolderId.Substring(0, 2) = "FL" Then
                If filefolderId.Length = 15 Then Return False
                retrive = objDB.cmdExecuteScalar("select count(*) from container where   fileid='" & Replace(filefolderId, "'", "''") & "' and checkoutby = '" & Replace(strUserId, "'", "''") & "'")
                If retrive = 1 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Treats an item as routed when at least one TASKDOCUMENTS row names it. No prefix check is
    ''' made, and on error the default False is returned.
    ''' </summary>
    Public Function IsRoute(ByVal strObjectID As String) As Boolean
        Try
            Dim i As Short
            i = objDB.cmdExecuteScalar("Select count(*) from TASKDOCUMENTS WHERE FILEID='" & Replace(strObjectID, "'", "''") & "'")
            If i > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Combines the two flags into a state code: checked out and routed gives "CR", only checked
    ''' out gives "C", only routed gives "R", and neither gives "". Folders are never treated as
    ''' routed. If IsCheckOut throws, the error is caught here and the function returns Nothing
    ''' instead of a code.
    ''' </summary>
    Public Function CheckDocState(ByVal FileFolderID As String) As String
        Dim blnCheckOut As Boolean = False
        Dim blnRoute As Boolean = False
        Try
            If Not IsCheckOut(FileFolderID) = False Then blnCheckOut = True Else blnCheckOut = False
            If FileFolderID.Substring(0, 2) = "FL" Then
                If Not IsRoute(FileFolderID) = False Then blnRoute = True Else blnRoute = False
            Else
                blnRoute = False
            End If
            If blnCheckOut = True And blnRoute = True Then Return "CR"
            If blnCheckOut = True And blnRoute = False Then Return "C"
            If blnCheckOut = False And blnRoute = True Then Return "R"
            Return ""
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds the next ID as the prefix followed by a zero-padded number, so the whole string is
    ''' IntIdLength characters long. Example: PFix "FL", IntIdLength 10, and generator value 42 give
    ''' "FL" &amp; "00000042" = "FL00000042". PadLeft never truncates, so a number longer than the
    ''' width makes a longer ID.
    ''' </summary>
    Public Function GetMaxNo(ByRef fld As String, ByRef tb As String, ByRef PFix As String, ByVal IntIdLength As Short) As String
        Try
            Dim a As String
            Dim strtemp As String
            strtemp = PFix.Substring(0, 2)
            ' Each known two-letter prefix has its own Firebird generator, and GEN_ID(..., 1)
            ' increments it and returns the new value. Each call therefore gets a distinct number
            ' even when several clients call at once.
            Select Case strtemp
                Case "DR"
                    a = objDB.cmdExecuteScalar("select GEN_ID(NEW_DRAWER,1) FROM RDB$DATABASE", True)
                Case "FD"
                    a = objDB.cmdExecuteScalar("select GEN_ID(NEW_FOLDER,1) FROM RDB$DATABASE", True)
                Case "FL"
                    a = objDB.cmdExecuteScalar("select GEN_ID(NEW_FILE,1) FROM RDB$DATABASE", True)
                Case "UR"
                    a = objDB.cmdExecuteScalar("select GEN_ID(NEW_USER,1) FROM RDB$DATABASE", True)
                Case "GR"
                    a = objDB.cmdExecuteScalar("select GEN_ID(NEW_GROUP,1) FROM RDB$DATABASE", True)
                Case "TK"
                    a = objDB.cmdExecuteScalar("select GEN_ID(NEW_TASK,1) FROM RDB$DATABASE", True)
                Case "TR"
                    a = objDB.cmdExecuteScalar("select GEN_ID(TASK_ROUTING,1) FROM RDB$DATABASE", True)
                Case "PF"
                    a = objDB.cmdExecuteScalar("select GEN_ID(NEW_PROFILE,1) FROM RDB$DATABASE", True)
                Case "PR"
                    a = objDB.cmdExecuteScalar("select GEN_ID(NEW_PROPERTY,1) FROM RDB$DATABASE", True)
                Case Else
                    ' Any other prefix falls back to the table's current maximum, where "-1" is
                    ' read as an empty table. The stored value's first two characters are stripped
                    ' as its prefix, and the rest is incremented with Val. Example: max "AB0007"
                    ' gives "0007", then 7 + 1 = 8, then "8" before padding.
                    a = IIf(objDB.cmdExecuteScalar("select max(" & fld & ") from " & tb).ToString = "-1", "", objDB.cmdExecuteScalar("select max(" & fld & ") from " & tb))
                    If a <> "" Then
                        a = a.Substring(2)
                        a = Val(a) + 1
                    Else
                        a = "1"
                    End If
            End Select
            a = a.PadLeft(IntIdLength - PFix.Length, "0")
            GetMaxNo = PFix & a
        Catch ex As System.Exception
            Select Case Err.Number
                Case 5
            End Select
            ' On any failure the current transaction of objDB is rolled back before the error is
            ' rethrown, so an insert that needed this ID is not left half done.
            objDB.RollbackTran()
            WriteLog(ex.ToString)
            Throw
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns the column's maximum plus one. Example: a maximum of 41 gives 42.
    ''' </summary>
    Public Function Max_ID(ByVal fieldname As String, ByVal tabname As String) As Long
        Dim intMaxUS As Long
        Try
            intMaxUS = objDB.cmdExecuteScalar("Select max(" & fieldname & ") From " & tabname)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            ' The error goes to the caller, whose insert then does not run with a made-up ID.
            Throw
        Finally
            ' A result of -1 means the table is empty, so the first ID is 1.
            If intMaxUS = -1 Then intMaxUS = 0
            Max_ID = intMaxUS + 1
        End Try
    End Function

    Public Sub OptimizeMemory()
        Try
            Dim _ProcessHandle As Process
            _ProcessHandle = Process.GetCurrentProcess
            ' Passes -1 for both the minimum and maximum size, which is the Win32 way of asking
            ' Windows to trim the process working set as far as it can.
            SetProcessWorkingSetSize(_ProcessHandle.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub SetTabPageHeaderWidth()
        Dim objTPage As DevExpress.XtraTab.XtraTabPage
        Try
            ' With exactly five tabs, auto-fill is turned off and every header's padding is
            ' trimmed away. With fewer than five, every header except the last is set to exactly
            ' 30 characters. With more than five, nothing changes.
            If objMain.tcMain.TabPages.Count = 5 Then
                objMain.tcMain.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.False
                For Each objTPage In objMain.tcMain.TabPages
                    objTPage.Text = objTPage.Text.Trim
                Next
            ElseIf objMain.tcMain.TabPages.Count < 5 Then
                objMain.tcMain.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.False
                For Each objTPage In objMain.tcMain.TabPages
                    If Not objTPage Is objMain.tcMain.TabPages(objMain.tcMain.TabPages.Count - 1) Then
                        ' The length test uses the trimmed text, but the untrimmed text is what
                        ' gets padded or cut. Example: "Inbox" becomes "Inbox" plus 25 spaces. A
                        ' 40-character title becomes its first 27 characters plus "...", which is
                        ' 30 characters.
                        If objTPage.Text.Trim.Length < 30 Then
                            objTPage.Text = objTPage.Text.PadRight(30)
                        Else
                            objTPage.Text = objTPage.Text.Substring(0, 27) & "..."
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the value is longer than 150 characters, so True flags an over-long
    ''' property value. A Nothing input fails on ToString, is logged, and returns the default False.
    ''' </summary>
    Public Function CheckPropertyValue(ByVal strVal As String) As Boolean
        Try
            If Not strVal.ToString Is Nothing Then
                If Not strVal.ToString.Length > 150 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when StrValue contains any character listed in Pattern, by putting Pattern's
    ''' characters into one regex character class. If both strings contain "]", or both contain "+",
    ''' it returns True at once, because both characters are then removed from the class.
    ''' </summary>
    Public Function Checkstring(ByVal StrValue As String, ByVal Pattern As String) As Boolean
        Dim strtemp As String
        Try
            If (InStr(StrValue, "]") > 0 And InStr(Pattern, "]") > 0) Or (InStr(StrValue, "+") > 0 And InStr(Pattern, "+") > 0) Then
                Return True
            End If
            Pattern = Pattern.Replace("]", "")
            ' Backslash, "^" and "-" are escaped so they match literally inside the class.
            ' Doubling parentheses, braces and quotes leaves the set of characters unchanged.
            ' Example: Pattern "/:*?" becomes "([/:*?])", which matches "a:b".
            strtemp = Pattern.Replace("\", "\\")
            strtemp = strtemp.Replace(")", "))")
            strtemp = strtemp.Replace("(", "((")
            strtemp = strtemp.Replace("{", "{{")
            strtemp = strtemp.Replace("}", "}}")
            strtemp = strtemp.Replace("^", "\^")
            strtemp = strtemp.Replace("-", "\-")
            strtemp = strtemp.Replace("+", "")
            strtemp = strtemp.Replace("""", """""")
            Pattern = "([" & strtemp & "])"
            If Text.RegularExpressions.Regex.Match(StrValue, Pattern).Success Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Calls the GETPATH stored procedure with the first 10 characters of the ID and the
    ''' delete-state flag, and returns the first column of the first row. An empty result or any
    ''' error gives "False&gt;False", in the same "&gt;"-separated form that PermanentAuditEventDel
    ''' splits. When no row comes back, the result stays Nothing.
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String, Optional ByVal stateDelete As String = "N") As String
        Dim lstFields As ArrayList
        Dim lstValues As ArrayList
        Dim r As FbDataReader = Nothing
        Try
            lstFields = New ArrayList
            lstValues = New ArrayList

            lstFields.Add("FID")
            lstValues.Add(filefolderid.Substring(0, 10))
            lstFields.Add("STATE")
            lstValues.Add(stateDelete)

            r = objDB.storeProcedureReader("GETPATH", lstFields, lstValues)
            If r.Read Then
                GetPath = r(0).ToString
                If GetPath = "" Then GetPath = "False>False"
            End If
            r.Close()

        Catch ex As Exception
            WriteLog(ex.ToString)
            GetPath = "False>False"
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            ' Runs on both the success and error paths. It closes the reader if it is still open
            ' and disposes the shared command used for the procedure.
            If r IsNot Nothing AndAlso Not r.IsClosed Then r.Close()
            objDB.fbCmd.Dispose()
            lstFields = Nothing
            lstValues = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the folderheader of the given folder. On error it is logged and the result is
    ''' Nothing.
    ''' </summary>
    Public Function GetHeaderID(ByVal hdrid As String) As String
        Try
            GetHeaderID = objDB.cmdExecuteScalar("select folderheader from folderstructure where folderid='" & Replace(hdrid, "'", "''") & "'")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    Public Function GetFolderID(ByVal drid As String) As String
        Try
            GetFolderID = objDB.cmdExecuteScalar("select folderID from DRAWER where DRAWERid='" & Replace(drid, "'", "''") & "'")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    Public Sub refreshPersonalTasks()
        Dim lstFields As ArrayList
        Dim lstValues As ArrayList
        Try
            ' The shared dtPersonalTask is emptied first and then refilled for strUserId, so the
            ' table never mixes old and new rows. If the procedure fails, the table is left empty.
            Call dtPersonalTask.Rows.Clear()
            lstFields = New ArrayList
            lstValues = New ArrayList

            lstFields.Add("userid")
            lstValues.Add(strUserId)

            objDB.storeProcedureDataTable("GET_PERSONAL_TASKS", dtPersonalTask, lstFields, lstValues)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            lstFields = Nothing
            lstValues = Nothing
        End Try
    End Sub

    Public Function SetNoPreviewImage() As Image
        Try
            Dim st As Stream
            ' Looks the resource up in the namespace of objMain's type. If it is not found,
            ' Nothing is returned and the preview controls are left as they were.
            st = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(objMain.GetType(), "preview.jpg")
            If st Is Nothing Then Exit Function

            ' The stream is not closed, because an image made by FromStream needs its stream open
            ' for as long as the image is used.
            SetNoPreviewImage = Bitmap.FromStream(st)
            objMain.pnlPrevNext.Visible = False
            objMain.cmdPrevPg.Visible = False
            objMain.cmdNextPg.Visible = False
            objMain.cmdOpenFile.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    Public Function GetLocalIcon(ByVal fullPath As String) As Integer
        Dim strExt As String
        Dim iconIDX As Integer
        Try
            strExt = Path.GetExtension(fullPath)
            ' Files with no extension, and .lnk, .exe and .ico files, are cached under their full
            ' path, so each such file gets its own icon. Other files share one entry per
            ' extension. The match is case-sensitive, so ".EXE" is keyed by extension.
            If strExt.Trim = "" Then
                strExt = fullPath
            ElseIf strExt = ".lnk" Then
                strExt = fullPath
            ElseIf strExt = ".exe" Then
                strExt = fullPath
            ElseIf strExt = ".ico" Then
                strExt = fullPath
            End If
            iconIDX = IconArrayMain.IndexOf(strExt)
            ' On a cache miss, the small icon, the large icon and a combo item pointing at the new
            ' last image index are added together, and then the key is appended. This keeps an
            ' IconArrayMain position equal to the image index in both lists.
            If iconIDX = -1 Then
                iconList.Images.Add(clsIcon.GetDefaultIcon(strExt, 0, True))
                iconlistlarge.Images.Add(clsIcon.GetDefaultIcon(strExt, 0, False))
                iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", iconList.Images.Count - 1, iconList.Images.Count - 1)})
                IconArrayMain.Add(strExt)
                iconIDX = IconArrayMain.IndexOf(strExt)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            ' Set in Finally, so an error before any lookup returns 0.
            GetLocalIcon = iconIDX
        End Try
    End Function

    ''' <summary>
    ''' Keys are stored lowercased but the icon is fetched with the original text. Unlike
    ''' GetLocalIcon there is no Try, so a failure in the icon lookup reaches the caller.
    ''' </summary>
    Public Function GetIconIDX(ByVal ext As String) As Integer
        Dim idx As Integer
        ' An empty extension is cached under the fixed key "Norvatro". Keys are lowercased, so
        ' lookups here ignore case.
        If ext.Trim = "" Then
            ext = "Norvatro"
        End If
        idx = IconArrayMain.IndexOf(ext.ToLower)
        If idx = -1 Then
            iconList.Images.Add(clsIcon.GetDefaultIcon((ext), 0, True))
            iconlistlarge.Images.Add(clsIcon.GetDefaultIcon((ext), 0, False))
            iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", iconList.Images.Count - 1, iconList.Images.Count - 1)})
            IconArrayMain.Add(ext.ToLower)
            idx = IconArrayMain.IndexOf(ext.ToLower)
        End If
        GetIconIDX = idx
    End Function

    Public Sub AddEvent(ByVal fileid As String, ByVal Ev As AuditEvent, Optional ByRef OverWrite As Boolean = False)
        Dim strEvCol As String
        Dim lstFields As ArrayList
        Dim lstValues As ArrayList
        Dim ev_Count As Integer
        Dim evType As Integer

        ' Only file IDs of at most 10 characters are audited. Anything containing "FD" in any
        ' case, or longer than 10 characters, is ignored.
        If InStr(fileid, "FD", CompareMethod.Text) > 0 Or fileid.Length > 10 Then Exit Sub
        Select Case Ev
            Case AuditEvent.Add
                strEvCol = "AAdd"
                ' An Add or Move that overwrites an existing item is recorded as event type 17
                ' instead of its usual type. NewVersion shares the VersionChanged column but is
                ' logged as type 18.
                If Not OverWrite Then evType = 0 Else evType = 17
            Case AuditEvent.ChangedOwner
                strEvCol = "ChangeOwner"
                evType = 1
            Case AuditEvent.ChangedSecurity
                strEvCol = "ChangeSecurity"
                evType = 2
            Case AuditEvent.CheckedIn
                strEvCol = "CheckedIn"
                evType = 3
            Case AuditEvent.CheckedOut
                strEvCol = "CheckedOut"
                evType = 4
            Case AuditEvent.Copy
                strEvCol = "aCopy"
                evType = 5
            Case AuditEvent.Move
                strEvCol = "aMove"
                If Not OverWrite Then evType = 6 Else evType = 17
            Case AuditEvent.Delete
                strEvCol = "MovedtoTrash"
                evType = 7
            Case AuditEvent.PermanentDeleted
                strEvCol = "PermanentDeleted"
                evType = 8
            Case AuditEvent.ProfileChanged
                strEvCol = "ProfileChanged"
                evType = 9
            Case AuditEvent.Renamed
                strEvCol = "ARename"
                evType = 10
            Case AuditEvent.Restore
                strEvCol = "ARestoreD"
                evType = 11
            Case AuditEvent.Routed
                strEvCol = "ARouted"
                evType = 12
            Case AuditEvent.Scanned
                strEvCol = "AScanned"
                evType = 13
            Case AuditEvent.VersionChanged
                strEvCol = "VersionChanged"
                evType = 14
            Case AuditEvent.Viewed
                strEvCol = "AViewed"
                evType = 15
            Case AuditEvent.AuditTrail
                strEvCol = "Changeaudit"
                evType = 16
            Case AuditEvent.NewVersion
                strEvCol = "VersionChanged"
                evType = 18
            Case AuditEvent.DeleteVersion
                Exit Sub
            Case Else
                Exit Sub
        End Select
        Dim sql As String = "select " & strEvCol & " from auditTrail where fileid= '" & Replace(fileid, "'", "''") & "'"
        ' Reads this event's column from the file's auditTrail row, and ADDAUDITEVENT runs only
        ' when that value is 1. No Try is used, so database errors go to the caller.
        ev_Count = objDB.cmdExecuteScalar(sql)
        If ev_Count = 1 Then
            lstFields = New ArrayList
            lstValues = New ArrayList

            lstFields.Add("FILEID")
            lstValues.Add(fileid)

            lstFields.Add("USERID")
            lstValues.Add(strUserId)

            lstFields.Add("EVENTTYPE")
            lstValues.Add(evType)

            objDB.storeProcedureNonQuery("ADDAUDITEVENT", lstFields, lstValues)
            lstFields = Nothing
            lstValues = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Copies every audit event of the file, with its container filename, to PERMANENT_DELTRAIL,
    ''' and then deletes the file's auditevent and audittrail rows. An error in any step reaches the
    ''' caller before the later steps run.
    ''' </summary>
    Public Sub PermanentAuditEventDel(ByVal fileid As String, Optional ByVal strNamepath As String = "NA")
        Dim strEvCol2 As String
        Dim lstFields As ArrayList
        Dim lstValues As ArrayList
        Dim i As Integer
        Dim ds As New DataSet
        strEvCol2 = "select a.fileid,c.filename,a.eventtime,a.event,a.userid " _
                    & "from auditevent a,Container c where a.fileid=c.fileid and  a.fileid='" & Replace(fileid, "'", "''") & "'"
        ds = objDB.cmdDataset(strEvCol2)
        If strNamepath = "NA" Then
            ' When no path is given, the second ">" segment of GetPath is used. A "False>False" or
            ' missing result leaves "False", which has no directory part.
            Dim pt() As String = Split(GetPath(fileid), ">")
            If pt.Length > 1 Then strNamepath = pt(1) Else strNamepath = "False"
        End If
        ' Only the parent folder is kept. Example: "Finance\Q1\report.pdf" becomes "Finance\Q1",
        ' which is then given a fixed root prefix for each archived row.
        strNamepath = Path.GetDirectoryName(strNamepath)
        lstFields = New ArrayList
        lstValues = New ArrayList
        For i = 0 To ds.Tables(0).Rows.Count - 1

            lstFields.Add("FILENAME")
            lstValues.Add(ds.Tables(0).Rows(i).Item("filename"))

            lstFields.Add("FILEPATH")
            lstValues.Add("Docsvault\" & strNamepath)

            lstFields.Add("USERID")
            lstValues.Add(ds.Tables(0).Rows(i).Item("userid"))

            lstFields.Add("EVENTTYPE")
            lstValues.Add(ds.Tables(0).Rows(i).Item("event"))

            lstFields.Add("EVENTDATE")
            lstValues.Add(ds.Tables(0).Rows(i).Item("eventtime"))

            objDB.storeProcedureNonQuery("PERMANENT_DELTRAIL", lstFields, lstValues)
            ' The same parameter lists are reused for every row, so they are cleared after each
            ' call to stop the next call getting duplicate parameters.
            lstFields.Clear()
            lstValues.Clear()
        Next i
        ' The rows are deleted only after all of them have been archived. If an archive call
        ' fails, the deletes are not reached.
        strEvCol2 = "delete from auditevent where fileid='" & Replace(fileid, "'", "''") & "'"
        objDB.cmdExecuteNonQuery(strEvCol2)

        strEvCol2 = "delete from audittrail where fileid='" & Replace(fileid, "'", "''") & "'"
        objDB.cmdExecuteNonQuery(strEvCol2)
    End Sub


End Module
End Namespace
