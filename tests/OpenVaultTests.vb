Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit
Imports DBOperation

' The repository picker, called the way the client calls it (frmPdfExtract, frmMain: "SCAN"; frmPdfMerge
' and the scanner's Append: "APPEND_PDF_VISAGE"):
' New frmOpenvault(user, "SCAN", "", False, "*.msg", "DV", False), ShowDialog, then arrIDPath / arrNamePath /
' LastID. It reads DVPro.FDB made by install.sh (registry HKLM Software\Melranex\DVPro). The modal form is
' driven from a WinForms timer in its own message loop (Xvfb display).
Public Class OpenVaultTests

    ''' <summary>
    ''' Builds the connection string from the local host name and the install's DocsLocation
    ''' registry value. "Tab/DVPro.FDB" is appended with no separator, so DocsLocation must end with
    ''' one: "/srv/docs/" gives "/srv/docs/Tab/DVPro.FDB". A missing key makes OpenSubKey return
    ''' Nothing and throw on GetValue.
    ''' </summary>
    Private Shared Function OpenDb() As clsDBOperation
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro")
        Return New clsDBOperation("Server=" & Dns.GetHostName() & ";Database=" & CStr(key.GetValue("DocsLocation")) &
                                  "Tab/DVPro.FDB;User=SYSDBA;Password=masterkey")
    End Function

    ''' <summary>
    ''' Returns the first control with that name anywhere in the form's tree. It throws if there is
    ''' none or if the match is not a T.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Return DirectCast(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Calls a protected Control method that takes one EventArgs, chosen by name (here "OnClick" or
    ''' "OnDoubleClick"). Invoke dispatches to the control's override. An unknown name makes
    ''' GetMethod return Nothing, and the Invoke then throws.
    ''' </summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal method As String)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Opens the picker for user UR0001 with fixed arguments; only openFor varies, and it defaults
    ''' to "SCAN". A form shown with ShowDialog is hidden rather than disposed when it closes, so
    ''' the caller can still read arrIDPath, arrNamePath, LastID and DialogResult from the returned
    ''' form.
    ''' </summary>
    Private Shared Function ShowPicker(ByVal act As Action(Of Form), Optional ByVal openFor As String = "SCAN") As OpenVault.frmOpenvault
        Dim frm As New OpenVault.frmOpenvault("UR0001", openFor, "", False, "*.msg", "DV", False)
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 ' Ticks before the form is shown do nothing. Stopping the timer
                                 ' before act means act is not started again while it runs.
                                 If Not frm.Visible Then Return
                                 tmr.Stop()
                                 Try
                                     act(frm)
                                 Finally
                                     ' Ends the modal loop even if act throws or leaves the picker
                                     ' open. If OK already closed it, Visible is False and this
                                     ' does nothing.
                                     If frm.Visible Then frm.Close()
                                 End Try
                             End Sub
        tmr.Start()
        frm.ShowDialog()
        tmr.Dispose()
        Return frm
    End Function

    ''' <summary>
    ''' Selects each item whose text equals text exactly and deselects every other item. With no
    ''' match, nothing is left selected, and a later OK then acts as if there were no choice.
    ''' </summary>
    Private Shared Sub Choose(ByVal lv As ListView, ByVal text As String)
        For Each it As ListViewItem In lv.Items
            it.Selected = (it.Text = text)
        Next
    End Sub

    <Fact>
    Public Sub PickerListsCabinetsAndFoldersAndReturnsTheChosenFolder()
        ' A folder made for the try in the cabinet "Accounts Payable", through the client's NEWFOLDER procedure.
        Dim db As clsDBOperation = OpenDb()
        ' The cabinet's folder id becomes the first segment of the expected ID path.
        Dim cabinetFolder As String = CStr(db.cmdExecuteScalar("select folderid from drawer where drawername = 'Accounts Payable'"))
        Dim cabinets As New List(Of String)
        ' The picker's root list must match this list exactly, in this order: cabinet names sorted
        ' without regard to case.
        Using rd = db.cmdExecuteReader("select drawername from drawer order by upper(drawername)")
            While rd.Read : cabinets.Add(rd.GetString(0)) : End While
        End Using
        ' "FD9" plus seven random digits, for example "FD91234567". Putting the id in fname makes
        ' the display name distinct among the cabinet's folders.
        Dim fid As String = "FD9" & New Random().Next(1000000, 9999999).ToString()
        Dim fname As String = "Invoices " & fid
        ' The picker stores the folder it was closed in (HKLM ...\DVPro OpenVault); the try puts the value back.
        Dim lastVault As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        ' Parameter names and values are paired by position, so the two lists must keep the same
        ' length and order. FHEAD gets the cabinet's folder id, which places the new folder under
        ' that cabinet.
        db.storeProcedureNonQuery("NEWFOLDER", New ArrayList From {"PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"},
                                  New ArrayList From {2, 2, 1, "UR0001", fid, cabinetFolder, fname, "N", "made for the try"})
        Try
            Dim listedCabinets As New List(Of String)
            Dim listedFolders As New List(Of String)
            ' Records the root list, opens the cabinet with a double-click, records its folders,
            ' then selects the new folder and presses OK.
            Dim frm = ShowPicker(Sub(f)
                                     Dim lv As ListView = Find(Of ListView)(f, "lvdrfl")
                                     For Each it As ListViewItem In lv.Items : listedCabinets.Add(it.Text) : Next
                                     Choose(lv, "Accounts Payable")
                                     Raise(lv, "OnDoubleClick")
                                     For Each it As ListViewItem In lv.Items : listedFolders.Add(it.Text) : Next
                                     Choose(lv, fname)
                                     Raise(Find(Of Control)(f, "btnOk"), "OnClick")
                                 End Sub)

            ' listedCabinets was read before anything was opened, so it holds the root level.
            Assert.Equal(cabinets, listedCabinets)
            Assert.Contains(fname, listedFolders)
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' The ID path is "\" + cabinet folder id + "\" + folder id. For a cabinet folder
            ' "FD0000001" and fid "FD91234567", that gives "\FD0000001\FD91234567".
            Assert.Equal("\" & cabinetFolder & "\" & fid, CStr(frm.arrIDPath(0)))
            Assert.Equal("Melranex\Accounts Payable\" & fname, CStr(frm.arrNamePath(0)))
            ' LastID is the id of the last segment of that path, the chosen folder.
            Assert.Equal(fid, frm.LastID)
        Finally
            ' Removes the rows that NEWFOLDER created for the id, whatever the asserts did. The
            ' stored OpenVault value is put back only if it existed before the test.
            db.cmdExecuteNonQuery("delete from foldersetting where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            db.cmdExecuteNonQuery("delete from folderstructure where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            db.closeConnection()
            If lastVault IsNot Nothing Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", lastVault)
        End Try
    End Sub

    ' The PDF editor's Append/Merge picker (frmPdfMerge: "APPEND_PDF_VISAGE") lists files with folders:
    ' an opened cabinet shows its folders.
    <Fact>
    Public Sub PdfAppendPickerListsTheFoldersOfAnOpenedCabinet()
        Dim db As clsDBOperation = OpenDb()
        Dim cabinetFolder As String = CStr(db.cmdExecuteScalar("select folderid from drawer where drawername = 'Accounts Payable'"))
        Dim fid As String = "FD9" & New Random().Next(1000000, 9999999).ToString()
        Dim lastVault As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        db.storeProcedureNonQuery("NEWFOLDER", New ArrayList From {"PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"},
                                  New ArrayList From {2, 2, 1, "UR0001", fid, cabinetFolder, "Bills " & fid, "N", "made for the try"})
        Try
            Dim listed As New List(Of String)
            ' "APPEND_PDF_VISAGE" changes only the picker's mode; the test checks just that
            ' opening the cabinet lists the new folder.
            ShowPicker(Sub(f)
                           Dim lv As ListView = Find(Of ListView)(f, "lvdrfl")
                           Choose(lv, "Accounts Payable")
                           Raise(lv, "OnDoubleClick")
                           For Each it As ListViewItem In lv.Items : listed.Add(it.Text) : Next
                       End Sub, "APPEND_PDF_VISAGE")
            Assert.Contains("Bills " & fid, listed)
        Finally
            db.cmdExecuteNonQuery("delete from foldersetting where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            db.cmdExecuteNonQuery("delete from folderstructure where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            db.closeConnection()
            If lastVault IsNot Nothing Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", lastVault)
        End Try
    End Sub

    ' More cabinets with long names than one list column holds: on first show each column of the
    ' list starts after the longest name of the one before, so no two names are drawn over each other.
    <Fact>
    Public Sub FirstShowListsLongCabinetNamesWithoutOverlap()
        Dim db As clsDBOperation = OpenDb()
        ' Cabinet ids are "DR" + tag + i and folder ids are "FD" + tag + i. Because i runs over
        ' two-digit numbers, every id has the same length: tag 123456 and i 10 give "DR12345610"
        ' and "FD12345610".
        Dim tag As String = New Random().Next(100000, 999999).ToString()
        Dim ids As New List(Of String)
        Dim lastVault As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        Try
            ' Creates 18 cabinets (10 to 27), each with a long name that contains tag and i.
            For i As Integer = 10 To 27
                Dim dr As String = "DR" & tag & i, fd As String = "FD" & tag & i
                ids.Add(fd)
                db.storeProcedureNonQuery("NEWDRAWER", New ArrayList From {"INTID", "UID", "CID", "CNAME", "CDESC", "FMAX", "ICONID"},
                                          New ArrayList From {1, "UR0001", dr, "Cabinet of scanned supplier correspondence " & tag & i, "made for the try", fd, 1})
                ' Each new cabinet's folder also gets a FOLDERRIGHT row for UR0001, the user the
                ' picker is opened for.
                db.cmdExecuteNonQuery("insert into FOLDERRIGHT (FOLDERID, USERID, RIGHTFLAG, FLOWNER, UTYPE, CUID) values (@FID, 'UR0001', 'YYYYYYYYY', 'UR0001', '1', 'UR0001')",
                                      New ArrayList From {"FID"}, New ArrayList From {fd})
            Next
            ' The bounds are taken on first show, before anything is scrolled or resized.
            Dim bounds As New List(Of Drawing.Rectangle)
            ShowPicker(Sub(f)
                           For Each it As ListViewItem In Find(Of ListView)(f, "lvdrfl").Items : bounds.Add(it.Bounds) : Next
                       End Sub, "APPEND_PDF_VISAGE")
            ' With 18 cabinets made here, reaching 30 items requires at least 12 more items to be
            ' listed.
            Assert.True(bounds.Count >= 30)
            ' At least one item placed right of x = 0 shows the list has wrapped into more than
            ' one column. A single column would pass the overlap check trivially.
            Assert.True(bounds.Exists(Function(b) b.X > 0))
            ' Checks every pair once: 30 items give 30 × 29 / 2 = 435 comparisons. A failure
            ' message prints both rectangles.
            For i As Integer = 0 To bounds.Count - 1
                For j As Integer = i + 1 To bounds.Count - 1
                    Assert.False(bounds(i).IntersectsWith(bounds(j)), bounds(i).ToString() & " " & bounds(j).ToString())
                Next
            Next
        Finally
            ' For each folder id, clears the three per-folder tables and then the DRAWER row.
            For Each fd As String In ids
                For Each t As String In {"FOLDERRIGHT", "FOLDERSETTING", "FOLDERSTRUCTURE"}
                    db.cmdExecuteNonQuery("delete from " & t & " where FOLDERID = @FID", New ArrayList From {"FID"}, New ArrayList From {fd})
                Next
                db.cmdExecuteNonQuery("delete from DRAWER where FOLDERID = @FID", New ArrayList From {"FID"}, New ArrayList From {fd})
            Next
            db.closeConnection()
            If lastVault IsNot Nothing Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", lastVault)
        End Try
    End Sub

    ' The side bar's shortcuts (the user's settings, "shortcut": ids joined by "@") where one folder has
    ' since been deleted: the shortcuts stored after it are still listed.
    <Fact>
    Public Sub ShortcutToADeletedFolderLeavesTheLaterShortcutsListed()
        Dim db As clsDBOperation = OpenDb()
        Dim cabinetFolder As String = CStr(db.cmdExecuteScalar("select folderid from drawer where drawername = 'Accounts Payable'"))
        ' n stays at most 9999997, so n + 1 still has seven digits and both ids take the form
        ' "FD9" plus seven digits.
        Dim n As Integer = New Random().Next(1000000, 9999998)
        Dim gone As String = "FD9" & n.ToString(), kept As String = "FD9" & (n + 1).ToString()
        Dim lastVault As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        ' Stores the user-settings XML as text so the Finally block can reload it.
        Dim lastSettings As String = GalbeRio.XMLFlags.xmlUserSetting.OuterXml
        For Each fid As String In {gone, kept}
            db.storeProcedureNonQuery("NEWFOLDER", New ArrayList From {"PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"},
                                      New ArrayList From {2, 2, 1, "UR0001", fid, cabinetFolder, "Receipts " & fid, "N", "made for the try"})
        Next
        ' gone is created normally and then flagged as deleted, so its shortcut points to a
        ' deleted folder.
        db.cmdExecuteNonQuery("update folderstructure set FOLDERDELETEFLAG = 'Y' where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {gone})
        Try
            ' The shortcut value is "DV" followed by both ids, joined by "@". gone comes before
            ' kept, so a skipped deleted entry must not stop the later shortcut from being listed.
            GalbeRio.XMLFlags.xmlUserSetting.LoadXml("<settings><shortcut>DV@" & gone & "@" & kept & "</shortcut></settings>")
            Dim captions As New List(Of String)
            ShowPicker(Sub(f)
                           ' Collects the caption of every item in the side bar.
                           For Each it As DevExpress.XtraNavBar.NavBarItem In Find(Of DevExpress.XtraNavBar.NavBarControl)(f, "NavBarControl1").Items
                               captions.Add(it.Caption)
                           Next
                       End Sub)
            ' Exactly two captions: the root, then kept's folder. The deleted folder contributes
            ' none.
            Assert.Equal({"Melranex", "Receipts " & kept}, captions)
        Finally
            If lastSettings <> "" Then GalbeRio.XMLFlags.xmlUserSetting.LoadXml(lastSettings) Else GalbeRio.XMLFlags.xmlUserSetting.RemoveAll()
            For Each fid As String In {gone, kept}
                db.cmdExecuteNonQuery("delete from foldersetting where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
                db.cmdExecuteNonQuery("delete from folderstructure where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            Next
            db.closeConnection()
            If lastVault IsNot Nothing Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", lastVault)
        End Try
    End Sub

    ' The client's Relation picker (frmMain: "RELATION") with two folders chosen: each name path is the
    ' opened cabinet's path and that folder's own name, in the order of the ID paths.
    <Fact>
    Public Sub RelationPickerNamesEachChosenFolderUnderTheCabinet()
        Dim db As clsDBOperation = OpenDb()
        Dim cabinetFolder As String = CStr(db.cmdExecuteScalar("select folderid from drawer where drawername = 'Accounts Payable'"))
        Dim n As Integer = New Random().Next(1000000, 9999998)
        ' Two consecutive ids, both seven digits after "FD9".
        Dim fids() As String = {"FD9" & n.ToString(), "FD9" & (n + 1).ToString()}
        Dim lastVault As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        For Each fid As String In fids
            db.storeProcedureNonQuery("NEWFOLDER", New ArrayList From {"PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"},
                                      New ArrayList From {2, 2, 1, "UR0001", fid, cabinetFolder, "Letters " & fid, "N", "made for the try"})
        Next
        Try
            Dim frm = ShowPicker(Sub(f)
                                     Dim lv As ListView = Find(Of ListView)(f, "lvdrfl")
                                     Choose(lv, "Accounts Payable")
                                     Raise(lv, "OnDoubleClick")
                                     For Each it As ListViewItem In lv.Items
                                         ' Selects both new folders and deselects everything else
                                         ' in the cabinet.
                                         it.Selected = fids.Any(Function(fid) it.Text = "Letters " & fid)
                                     Next
                                     Raise(Find(Of Control)(f, "btnOk"), "OnClick")
                                 End Sub, "RELATION")
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' One ID path for each selected folder.
            Assert.Equal(2, frm.arrIDPath.Count)
            ' Each expected name is built from the last segment of the matching ID path:
            ' "\FD0000001\FD91234567" yields "FD91234567", so the name ends in "Letters
            ' FD91234567". Mapping element by element checks that names come in the same order as
            ' the ids.
            Assert.Equal(frm.arrIDPath.Cast(Of String)().Select(Function(p) "Melranex\Accounts Payable\Letters " & p.Substring(p.LastIndexOf("\") + 1)),
                         frm.arrNamePath.Cast(Of String)())
        Finally
            For Each fid As String In fids
                db.cmdExecuteNonQuery("delete from foldersetting where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
                db.cmdExecuteNonQuery("delete from folderstructure where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            Next
            db.closeConnection()
            If lastVault IsNot Nothing Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", lastVault)
        End Try
    End Sub

    ' A folder whose name ends the opened cabinet's name ("Payable" in "Accounts Payable"): opening it
    ' adds its name to the path as well, and OK hands back the path down to it.
    <Fact>
    Public Sub OpeningAFolderNamedLikeTheEndOfThePathAddsItsName()
        Dim db As clsDBOperation = OpenDb()
        Dim cabinetFolder As String = CStr(db.cmdExecuteScalar("select folderid from drawer where drawername = 'Accounts Payable'"))
        Dim fid As String = "FD9" & New Random().Next(1000000, 9999999).ToString()
        Dim lastVault As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        ' The folder is named "Payable", the same word that ends the opened cabinet's name
        ' "Accounts Payable".
        db.storeProcedureNonQuery("NEWFOLDER", New ArrayList From {"PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"},
                                  New ArrayList From {2, 2, 1, "UR0001", fid, cabinetFolder, "Payable", "N", "made for the try"})
        Try
            Dim frm = ShowPicker(Sub(f)
                                     Dim lv As ListView = Find(Of ListView)(f, "lvdrfl")
                                     Choose(lv, "Accounts Payable")
                                     Raise(lv, "OnDoubleClick")
                                     Choose(lv, "Payable")
                                     Raise(lv, "OnDoubleClick")
                                     ' With no selection, OK must hand back the folder that is
                                     ' currently open, not a selected item.
                                     lv.SelectedItems.Clear()
                                     Raise(Find(Of Control)(f, "btnOk"), "OnClick")
                                 End Sub)
            ' The name path must gain "Payable" as its own segment, even though the cabinet
            ' segment before it already ends in that word.
            Assert.Equal("\" & cabinetFolder & "\" & fid, CStr(frm.arrIDPath(0)))
            Assert.Equal("Melranex\Accounts Payable\Payable", CStr(frm.arrNamePath(0)))
        Finally
            db.cmdExecuteNonQuery("delete from foldersetting where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            db.cmdExecuteNonQuery("delete from folderstructure where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            db.closeConnection()
            If lastVault IsNot Nothing Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", lastVault)
        End Try
    End Sub

    ' The Relation picker: OK at the root with nothing chosen keeps it open, and a folder chosen
    ' after it is the only path handed back.
    <Fact>
    Public Sub RelationOkAtTheRootLeavesNoPathForTheLaterChoice()
        Dim db As clsDBOperation = OpenDb()
        Dim cabinetFolder As String = CStr(db.cmdExecuteScalar("select folderid from drawer where drawername = 'Accounts Payable'"))
        Dim fid As String = "FD9" & New Random().Next(1000000, 9999999).ToString()
        Dim lastVault As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        db.storeProcedureNonQuery("NEWFOLDER", New ArrayList From {"PRF", "SEC", "INTID", "UID", "FID", "FHEAD", "FNAME", "FDELFLG", "FDESC"},
                                  New ArrayList From {2, 2, 1, "UR0001", fid, cabinetFolder, "Minutes " & fid, "N", "made for the try"})
        Try
            Dim frm = ShowPicker(Sub(f)
                                     Dim lv As ListView = Find(Of ListView)(f, "lvdrfl")
                                     ' The first OK at the root has nothing selected. The picker
                                     ' stays open, so act carries on with the same form.
                                     lv.SelectedItems.Clear()
                                     Raise(Find(Of Control)(f, "btnOk"), "OnClick")
                                     Choose(lv, "Accounts Payable")
                                     Raise(lv, "OnDoubleClick")
                                     Choose(lv, "Minutes " & fid)
                                     Raise(Find(Of Control)(f, "btnOk"), "OnClick")
                                 End Sub, "RELATION")
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' A single name path: the first OK, with nothing chosen, added no entry.
            Assert.Equal({"Melranex\Accounts Payable\Minutes " & fid}, frm.arrNamePath.Cast(Of String)())
        Finally
            db.cmdExecuteNonQuery("delete from foldersetting where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            db.cmdExecuteNonQuery("delete from folderstructure where folderid = @FID", New ArrayList From {"FID"}, New ArrayList From {fid})
            db.closeConnection()
            If lastVault IsNot Nothing Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", lastVault)
        End Try
    End Sub

    ' OK at the root with nothing chosen is no choice: the picker stays open and hands back no path.
    <Fact>
    Public Sub OkAtTheRootWithoutAChoiceReturnsNothing()
        Dim lastVault As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault")
        ' Read inside act, before ShowPicker's Finally closes the form.
        Dim stillOpen As Boolean
        Try
            Dim frm = ShowPicker(Sub(f)
                                     Find(Of ListView)(f, "lvdrfl").SelectedItems.Clear()
                                     Raise(Find(Of Control)(f, "btnOk"), "OnClick")
                                     stillOpen = f.Visible
                                 End Sub)
            Assert.True(stillOpen)
            ' arrIDPath must be an empty list; Assert.Empty fails on Nothing as well.
            Assert.Empty(frm.arrIDPath)
            ' The form was closed by ShowPicker's Close rather than by OK, so its DialogResult is
            ' not OK.
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
        Finally
            If lastVault IsNot Nothing Then Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", lastVault)
        End Try
    End Sub

End Class
