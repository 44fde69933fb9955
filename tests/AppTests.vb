Imports Xunit
Imports Microsoft.Win32
Imports DranoLia
Imports DranoLia.MainModule
Imports FirebirdSql.Data.FirebirdClient

' 002 App, the Firebird client. Needs the install step (DVPro.FDB, the registry values an installer
' writes), the Firebird server and a display (Xvfb).
<Collection("DVPro client")>
Public Class AppTests

    ' The start behind the licence check, as Sub Main runs it after ProductRegistration
    ' (messages, settings file, ServerLogin, IsCorrectDB, the main window): the vault root of the
    ' tree holds the cabinets of DVPro.FDB.
    <Fact>
    Public Sub StartBehindTheLicenceCheckShowsTheCabinetsOfTheVault()
        ' The program makes one main window a process (its datasets are the module's): the tests of
        ' the client share it (AppDocumentsTests.Start runs the same steps).
        AppDocumentsTests.Start()
        ' IsCorrectDB is Private in MainModule: it ends the program when the database is of another version.
        Assert.True(CBool(GetType(frmMain).Assembly.GetType("DranoLia.MainModule").GetMethod("IsCorrectDB", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing)))
        Dim folderId As String = Nothing
        Try
            Dim expected As New List(Of String)
            Using con As New FbConnection(connectionString)
                con.Open()
                Using cmd As New FbCommand("select DRAWERNAME from DRAWER", con)
                    Using rd As FbDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            expected.Add(CStr(rd(0)))
                        End While
                    End Using
                End Using
            End Using
            Dim dvRoot As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In objMain.trvExplorer.Nodes
                If CStr(n.Tag) = "DV" Then dvRoot = n
            Next
            Assert.NotNull(dvRoot)
            Dim actual As New List(Of String)
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In dvRoot.Nodes
                Assert.StartsWith("DR", CStr(n.Tag))
                actual.Add(CStr(n(0)))
            Next
            Assert.NotEmpty(expected)
            expected.Sort()
            actual.Sort()
            Assert.Equal(expected, actual)
            ' The first tab lists the vault root: its grid rows are the same cabinets.
            Dim gridNames As New List(Of String)
            For intRow As Integer = 0 To objMain.gvActiveView.RowCount - 1
                gridNames.Add(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "Name")))
            Next
            gridNames.Sort()
            Assert.Equal(expected, gridNames)

            ' A cabinet opened in the tree lists its folders in the grid; the folder is made the way
            ' frmNewCabinetFolder makes one (NEWFOLDER).
            Dim cabinet As DevExpress.XtraTreeList.Nodes.TreeListNode = dvRoot.Nodes(0)
            Dim folderName As String = "Folder " & Guid.NewGuid().ToString("N").Substring(0, 8)
            Dim names As New ArrayList From {"PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"}
            folderId = GetMaxNo("", "", "FD", 10)
            Dim values As New ArrayList From {"1", "1", "1", strUserId, folderId, CStr(cabinet("Path")), folderName, "0", ""}
            objDB.storeProcedureNonQuery("NEWFOLDER", names, values)
            objMain.trvExplorer.SetFocusedNode(cabinet)
            objMain.FillTabPage()
            Application.DoEvents()
            Dim folderNames As New List(Of String)
            For intRow As Integer = 0 To objMain.gvActiveView.RowCount - 1
                folderNames.Add(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "Name")))
            Next
            Assert.Contains(folderName, folderNames)
        Finally
            If folderId IsNot Nothing Then
                For Each table As String In New String() {"FOLDERSETTING", "FOLDERRIGHT", "FOLDERSTRUCTURE"}
                    AppDocumentsTests.Exec("delete from " & table & " where FOLDERID = @p0", folderId)
                Next
            End If
        End Try
    End Sub

    ' A setting changed before exit (mnuExit: UpdateUserSetting) is stored with the user and
    ' read back by the login of the next start, which also tells the Office add-ins it is logged in.
    <Fact>
    Public Sub SettingsSavedAtExitAreReadAtTheNextLogin()
        AppDocumentsTests.Start()
        Dim before As String = getXml("FileTaskDuration")
        Try
            editXml("FileTaskDuration", "13")
            objMain.UpdateUserSetting()
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).DeleteValue("LIn", False)
            Assert.True(ServerLogin(False, False))
            Assert.Equal("13", getXml("FileTaskDuration"))
            Assert.Equal("True", Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("LIn"))
        Finally
            editXml("FileTaskDuration", before)
            objMain.UpdateUserSetting()
            ServerLogin(False, False)
        End Try
    End Sub

    ' frmUser's phone, mobile and fax boxes take digits and the signs of a phone number; the
    ' filter swallows every other key (e.Handled = IsPhoneNumber(e.KeyChar)).
    <Fact>
    Public Sub PhoneNumberFilterSwallowsLettersOnly()
        For Each ch As Char In "0123456789+-() " & ChrW(8)
            Assert.False(IsPhoneNumber(ch))
        Next
        For Each ch As Char In "aZ#*."
            Assert.True(IsPhoneNumber(ch))
        Next
    End Sub

    ' New cabinet, folder and file ids (frmNewCabinetFolder, import): the prefix and the next value
    ' of the generator, padded to the id length; each call gives a new id.
    <Fact>
    Public Sub NewIdsArePrefixedPaddedAndIncreasing()
        If objDB Is Nothing Then Assert.True(ServerLogin(False, False))
        Dim first As String = GetMaxNo("", "", "DR", 10)
        Dim second As String = GetMaxNo("", "", "DR", 10)
        Assert.Matches("^DR\d{8}$", first)
        Assert.Equal(CLng(first.Substring(2)) + 1, CLng(second.Substring(2)))
        Assert.Matches("^UR\d{4}$", GetMaxNo("", "", "UR", 6))
    End Sub

    ' The next ids on a lost connection: the error goes back to the caller. The rule wizard's next
    ' rule id (getMaxRule) goes to the wizard's save, which rolls back, rather than the query being
    ' tried again for ever; the next id of a table (Max_ID, e.g. a new property value's PID) rather
    ' than 1, an id already taken, coming back.
    <Fact>
    Public Sub NextIdsOnALostConnectionFail()
        If objDB Is Nothing Then Assert.True(ServerLogin(False, False))
        Dim saved As clsDBOperation = objDB
        Dim lost As New clsDBOperation(connectionString)
        lost.closeConnection()
        objDB = lost
        Try
            Dim t As Threading.Tasks.Task(Of Integer) = Threading.Tasks.Task.Run(Function() getMaxRule())
            Assert.ThrowsAny(Of Exception)(Sub() t.Wait(10000))
            Assert.ThrowsAny(Of Exception)(Function() Max_ID("PID", "PROPERTYVALUE"))
        Finally
            objDB = saved
        End Try
    End Sub

    ' The Firebird password prompt (frmDBpwd) checks the database of the Firebird folder with the
    ' password typed, so a server whose SYSDBA password is not the default one lets its own in.
    <Fact>
    Public Sub FirebirdFolderIsCheckedWithThePasswordTyped()
        Dim fbDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "fb" & Guid.NewGuid().ToString("N").Substring(0, 8))
        ' The server takes "<folder>\DVPro.fdb" as its file name.
        Dim fbDb As String = "Server=" & Environment.MachineName & ";User=SYSDBA;Password=masterkey;Database=" & fbDir & "\DVPro.fdb"
        Try
            IO.Directory.CreateDirectory(fbDir)
            IO.File.WriteAllText(IO.Path.Combine(fbDir, "DVPro.fdb"), "")
            FbConnection.CreateDatabase(fbDb)
            Assert.False(FirebirdOpen(fbDir, "not the password"))
            Assert.True(FirebirdOpen(fbDir, "masterkey"))
        Finally
            Try
                FbConnection.DropDatabase(fbDb)
            Catch ex As Exception
            End Try
            IO.Directory.Delete(fbDir, True)
        End Try
    End Sub
End Class
