Imports Xunit
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports DBOperation

' The Firebird schema of the client (002 Resources/DranoLia.NewDataScript.sql) as the install step
' (install.sh) creates it, and the client's messages file. Needs the install step and the server.
Public Class SchemaTests

    Private Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../.."))
    Private Shared ReadOnly DocsLocation As String = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"))

    ' The client's own connection string (MainModule.3.vb ServerLogin): the host name, and the
    ' database named with a backslash as the code builds it.
    Private Shared Function ClientDB() As clsDBOperation
        Return New clsDBOperation("Server=" & System.Net.Dns.GetHostName() & ";Database=" & DocsLocation & "Tab\DVPro.FDB;User=SYSDBA;Password=masterkey")
    End Function

    Private Shared Function Names(db As clsDBOperation, sql As String) As List(Of String)
        Dim list As New List(Of String)
        For Each r As DataRow In db.cmdDataset(sql).Tables(0).Rows
            list.Add(CStr(r(0)).Trim())
        Next
        Return list
    End Function

    ' What the client's code calls (tables in its SQL text, generators in GetMaxNo, procedures
    ' through storeProcedure*/EXECUTE PROCEDURE), plus what 009 and 016 call besides.
    <Fact>
    Public Sub InstalledDatabaseHoldsEverythingTheClientCalls()
        Dim tables() As String = Split("AUDITEVENT AUDITTRAIL CONTAINER DOCSREPO DRAWER DRAWERICON FILEPROFILE FILEVERSION FLAGASSIGN FLAGMASTER FOLDERPROFILE FOLDERSETTING FOLDERSTRUCTURE GROUPMASTER INDEX_DELETE OUTLOOKUSERMASTER PERMANENTDELTRAIL PROFILE PROFILEPROPERTIES PROPERTIES PROPERTYVALUE RECYCLEBIN RULEACTION RULECON RULEMASTER RULEPROFILE SAVESEARCH SELCOLUMN SETTING SSPROFILE TASK TASKDOCUMENTS USERGROUP USERMASTER USERRIGHT")
        Dim generators() As String = Split("NEW_DRAWER NEW_FOLDER NEW_FILE NEW_USER NEW_GROUP NEW_TASK TASK_ROUTING NEW_PROFILE NEW_PROPERTY")
        Dim procedures() As String = Split("ADDAUDITEVENT ADDPROFILE ADDSAVESEARCH ADDSSPROFILE ADDTASKMEMBER ADDTASKNOTE ASSIGN_GENERALPROPERTY CHECKED_OUT_BY CHECK_NEW_TASK_AND_NOTES CHECK_PROFILE_PROPERTY DEFAULTCABINET DEFAULTFLAG DEFAULTPROFPROP DELETETASK DELETE_COLOUMNCHOSER DELGROUP DELPROFNEW DELUSER DRFLCOUNT FILLFOLDERFILES FILL_IN_TASKS FILL_OUT_TASKS FILL_PERSONAL_TASKS FOLDERSIZE GETALLUSERS GETPATH GETTASKMEMBER GETTASKNOTES GET_FOLDERS_FILES GET_PERSONAL_TASKS GET_TASK_DOCUMENTS INSERTRECYCLEBIN MARK_READ_TASK MARK_READ_TASK_NOTE NEWDRAWER NEWFILE NEWFILEVERSION NEWFOLDER NEWFOLDERPROFILE NEWPROPERTY PARENTAUDITTRAIL PARENTFOLDERPROFILE PARENTRIGHTFOLDER PERMANENT_DELTRAIL READ_TASK_NOTE_COUNTERS RESPONSE_TASK_ALERT SELECTDRFL SETPRIORITY SETSTATUS TASKMANIPULATION TASKREADER UGRIGHT UPDATECOLOUMNCHOSER UPDATEFOLDERPROFILE UPDATEGENERATOR UPDATEGROUP UPDATEOLUSER UPDATEPROFILE UPDATEPROPERTY UPDATESNOOZEREMINDER UPDATEUSER ICONLIST")
        Dim db As clsDBOperation = ClientDB()
        Assert.True(db.blnConOpen, If(db.firebirdException Is Nothing, "", db.firebirdException.Message))
        Try
            Dim have As List(Of String) = Names(db, "select rdb$relation_name from rdb$relations where rdb$system_flag = 0")
            Assert.Empty(tables.Where(Function(t) Not have.Contains(t)))
            have = Names(db, "select rdb$generator_name from rdb$generators where rdb$system_flag = 0")
            Assert.Empty(generators.Where(Function(g) Not have.Contains(g)))
            have = Names(db, "select rdb$procedure_name from rdb$procedures")
            Assert.Empty(procedures.Where(Function(p) Not have.Contains(p)))
            Assert.Contains("SUBSTRLEN", Names(db, "select rdb$function_name from rdb$functions"))
        Finally
            db.closeConnection()
        End Try
    End Sub

    ' The data the start needs: IsCorrectDB ends the program unless SETTING.DBVERSION (SR_NO 1)
    ' equals the registry version; ServerLogin works as UR0001; DEFAULTCABINET made the twelve
    ' cabinets, each with its folder row below the cabinet and the generators past their ids.
    <Fact>
    Public Sub InstalledDatabaseHoldsTheDataTheStartChecks()
        Dim db As clsDBOperation = ClientDB()
        Try
            Assert.Equal(CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version")), CStr(db.cmdExecuteScalar("Select dbversion from setting where SR_NO = 1", False)))
            Assert.Equal("1", CStr(db.cmdExecuteScalar("select delflag from usermaster where userid = 'UR0001'")))
            ' Other tests may add cabinets of their own: the seeded twelve come first.
            Dim ds As DataSet = db.cmdDataset("select first 12 d.drawerid, f.folderheader from drawer d left join folderstructure f on f.folderid = d.folderid order by d.drawerid")
            Assert.Equal(12, ds.Tables(0).Rows.Count)
            For Each r As DataRow In ds.Tables(0).Rows
                Assert.Equal(CStr(r(0)), CStr(r(1)))
            Next
            Assert.True(CLng(db.cmdExecuteScalar("select gen_id(NEW_FOLDER, 0) from rdb$database")) >= 12L)
            Assert.Equal("YYYNNNNNN", CStr(db.cmdExecuteScalar("select rightflag from folderright where folderid = 'FD00000001' and userid = 'GR02'")))
        Finally
            db.closeConnection()
        End Try
    End Sub

    Private Shared Function Params(ParamArray items() As Object) As ArrayList
        Return New ArrayList(items)
    End Function

    Private Shared Function FoldersFiles(db As clsDBOperation, fid As String, state As String) As List(Of String)
        Dim list As New List(Of String)
        Dim ds As DataSet = db.storeProcedureDataset("GET_FOLDERS_FILES", Params("FID", "STATE", "FOLDERFLAG"), Params(fid, state, "N"))
        For Each r As DataRow In ds.Tables(0).Rows
            list.Add(CStr(r(0)) & "|" & CStr(r(1)))
        Next
        Return list
    End Function

    ' A cabinet, a folder in it and a file in the folder, made the way frmNewCabinetFolder and
    ' clsFileII make them, inside a transaction that is rolled back.
    Private Shared Sub MakeCabinetFolderFile(db As clsDBOperation)
        db.storeProcedureNonQuery("NEWDRAWER", Params("INTID", "UID", "CID", "CNAME", "CDESC", "FMAX", "ICONID"),
                                  Params(1, "UR0001", "DR99999901", "Test Cabinet", "made by a test", "FD99999901", 30))
        db.storeProcedureNonQuery("NEWFOLDER", Params("PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"),
                                  Params(2, 2, 1, "UR0001", "FD99999902", "FD99999901", "Invoices", "N", "2026"))
        db.storeProcedureNonQuery("NEWFILE", Params("FID", "FLID", "FNAME", "FDESC", "FSIZE", "UID", "vernote", "THUMBNAIL", "NOTES", "LINKTO", "PAGECOUNT", "OCRFLAG"),
                                  Params("FL99999901", "FD99999902", "a.pdf", "first invoice", 1234, "UR0001", "", DBNull.Value, "", DBNull.Value, 1, 0))
    End Sub

    <Fact>
    Public Sub NewDrawerNewFolderNewFileAreListedByGetFoldersFiles()
        Dim db As clsDBOperation = ClientDB()
        db.BeginTran()
        Try
            MakeCabinetFolderFile(db)
            Assert.Equal("FD99999901", CStr(db.cmdExecuteScalar("select folderid from drawer where drawerid = 'DR99999901'")))
            Assert.Equal("DR99999901", CStr(db.cmdExecuteScalar("select folderheader from folderstructure where folderid = 'FD99999901'")))
            ' The folder takes the thumbnail row of its parent (50 for a new cabinet).
            Assert.Equal(50, CInt(db.cmdExecuteScalar("select orderid from foldersetting where folderid = 'FD99999902' and propertyid = 'TH0000' and userid = 'UR0001'")))
            Dim ds As DataSet = db.cmdDataset("select folderid, filesize, ownerid, versions, filedeleteflag from container where fileid = 'FL99999901'")
            Assert.Equal(New Object() {"FD99999902", 1234D, "UR0001", 1, "N"}, ds.Tables(0).Rows(0).ItemArray.Select(Function(v) If(TypeOf v Is String, CStr(v).Trim(), v)).ToArray())
            Assert.Equal(New List(Of String) From {"FD99999901\FD99999902|Test Cabinet\Invoices",
                                                   "FD99999901\FD99999902\FL99999901|Test Cabinet\Invoices\a.pdf"},
                         FoldersFiles(db, "FD99999901", "N"))
            ' The grid's list of the folder's files (clsGrid.4, three arguments).
            Dim grid As DataRow = db.storeProcedureDataset("FILLFOLDERFILES", Params("INTID", "FFID", "UID"), Params(3, "FD99999902", "UR0001")).Tables(0).Rows(0)
            Assert.Equal({"FL99999901", "a.pdf", "1234"}, {CStr(grid("FDID")), CStr(grid("FFNAME")), CStr(grid("FSIZE"))})
            ' An id path as FID (clsDeleteFileFolders passes the sub folder's path) keeps that path.
            Assert.Equal(New List(Of String) From {"FD99999901\FD99999902\FL99999901|Test Cabinet\Invoices\a.pdf"},
                         FoldersFiles(db, "FD99999901\FD99999902", "N"))
        Finally
            db.RollbackTran()
            db.closeConnection()
        End Try
    End Sub

    ' A file checked out (clsCheckInCheckout's update) shows its holder's id in the grid's "Check Out"
    ' cell (free: empty).
    <Fact>
    Public Sub ACheckedOutFileNamesItsHolder()
        Dim db As clsDBOperation = ClientDB()
        db.BeginTran()
        Try
            MakeCabinetFolderFile(db)
            Dim args As ArrayList = Params(3, "FD99999902", "UR0001")
            Assert.Equal("", Convert.ToString(db.storeProcedureDataset("FILLFOLDERFILES", Params("INTID", "FFID", "UID"), args).Tables(0).Rows(0)("CKOUT")))
            db.cmdExecuteNonQuery("Update container set CHECKOUTFLG='1', CHECKOUTBY=@UID where fileid=@FID", Params("UID", "FID"), Params("UR0001", "FL99999901"))
            Assert.Equal("UR0001", CStr(db.storeProcedureDataset("FILLFOLDERFILES", Params("INTID", "FFID", "UID"), args).Tables(0).Rows(0)("CKOUT")))
        Finally
            db.RollbackTran()
            db.closeConnection()
        End Try
    End Sub

    ' STATE "Y" (restore, purge) takes the items in the recycle bin, "N" (copy, export) leaves
    ' them out; GETPATH with "N" gives no path for a deleted file.
    <Fact>
    Public Sub DeletedItemsAreListedOnlyWithStateY()
        Dim db As clsDBOperation = ClientDB()
        db.BeginTran()
        Try
            MakeCabinetFolderFile(db)
            db.cmdExecuteNonQuery("update container set filedeleteflag = 'Y' where fileid = 'FL99999901'")
            Assert.Equal(1, FoldersFiles(db, "FD99999901", "N").Count)
            Assert.Equal(2, FoldersFiles(db, "FD99999901", "Y").Count)
            ' GETPATH does not check the item itself (the recycle bin restores through its path); with
            ' STATE 'N' a deleted folder above it ends the path.
            db.cmdExecuteNonQuery("update folderstructure set folderdeleteflag = 'Y' where folderid = 'FD99999902'")
            Assert.Equal("", CStr(db.storeProcedureDataset("GETPATH", Params("FID", "STATE"), Params("FL99999901", "N")).Tables(0).Rows(0)(0)))
            Assert.Equal("FD99999901\FD99999902\FL99999901>Test Cabinet\Invoices\a.pdf",
                         CStr(db.storeProcedureDataset("GETPATH", Params("FID", "STATE"), Params("FL99999901", "Y")).Tables(0).Rows(0)(0)))
        Finally
            db.RollbackTran()
            db.closeConnection()
        End Try
    End Sub

    ' A transaction that cannot start (here: the connection is closed) is reported, so the caller
    ' does not run its statements one by one as if inside it.
    <Fact>
    Public Sub BeginTranOnAClosedConnectionIsReported()
        Dim db As clsDBOperation = ClientDB()
        db.closeConnection()
        Assert.ThrowsAny(Of Exception)(Sub() db.BeginTran())
    End Sub

    ' A rollback that fails (the connection was closed under the transaction) is reported and ends
    ' the transaction, so Dispose does not commit it and closes the connection.
    <Fact>
    Public Sub AFailedRollbackIsReportedAndEndsTheTransaction()
        Dim db As clsDBOperation = ClientDB()
        db.BeginTran()
        db.closeConnection()
        db.OpenConnection()
        Assert.ThrowsAny(Of Exception)(Sub() db.RollbackTran())
        db.Dispose()
        Assert.Equal(ConnectionState.Closed, db.fbcon.State)
    End Sub

    ' Message(tag) reads xmldoc.GetElementsByTagName(tag)(0).InnerText: every tag the built client
    ' code passes to Message needs an element with text in the embedded message.xml.
    <Fact>
    Public Sub MessagesFileHasATextForEveryTagTheClientUses()
        Dim src As String = Path.Combine(Repo, "002_ZenvaVan", "src")
        Dim leftOut As New HashSet(Of String)(Regex.Matches(File.ReadAllText(Path.Combine(src, "App.vbproj")), "LeftOut Include=""\$\(AppSrc\)([^""]+)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value))
        Dim tags As New HashSet(Of String)
        For Each dir As String In {"DranoLia", "ZenvaVan"}
            For Each f As String In Directory.GetFiles(Path.Combine(src, dir))
                If Not f.ToLower().EndsWith(".vb") OrElse leftOut.Contains(dir & "/" & Path.GetFileName(f)) Then Continue For
                For Each m As Match In Regex.Matches(File.ReadAllText(f), "\bMessage\(""([^""]+)""\)")
                    tags.Add(m.Groups(1).Value)
                Next
            Next
        Next
        Dim xml As New Xml.XmlDocument()
        xml.Load(Path.Combine(src, "Resources", "DranoLia.message.xml"))
        Assert.Contains("SR6", tags)
        Assert.Empty(tags.Where(Function(t) xml.GetElementsByTagName(t).Count = 0 OrElse xml.GetElementsByTagName(t)(0).InnerText.Trim() = ""))
    End Sub

End Class
