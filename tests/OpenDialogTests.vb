Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports OpenDialog

' The client's import picker, called the way DranoLia's frmAddFileFolder calls it:
' New clsOpenDialog(folder), FilterPattern / Multiselect / Title, then showOpenDialog(skin).
' The modal frmImport is driven from a WinForms timer inside its own message loop (Xvfb display).
Public Class OpenDialogTests

    ''' <summary>
    ''' Creates a fresh folder under the temp path with a fixed layout that the tests rely on:
    ''' invoice.txt and contract.pdf at the top, and page1.tif inside the subfolder Scans. The Guid
    ''' in "N" format (32 hex digits, no dashes) gives each call its own folder.
    ''' </summary>
    Private Shared Function MakeFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "odtry_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Scans"))
        File.WriteAllText(Path.Combine(dir, "invoice.txt"), "invoice")
        File.WriteAllText(Path.Combine(dir, "contract.pdf"), "%PDF-1.4")
        File.WriteAllText(Path.Combine(dir, "Scans", "page1.tif"), "tif")
        ' The dialog opens on the desktop folder: point the desktop at the folder made for the try.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", dir)
        Return dir
    End Function

    ''' <summary>
    ''' Searches the whole control tree, including nested containers, and takes the first match. A
    ''' missing name throws IndexOutOfRangeException and a control of the wrong type throws
    ''' InvalidCastException, so a renamed control fails at the lookup.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Return DirectCast(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' OnClick is protected, so it is reached by reflection. Invoke dispatches virtually, so a
    ''' Button's own OnClick override runs and the form's Click handlers fire as if the user had
    ''' clicked.
    ''' </summary>
    Private Shared Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Runs the dialog; act gets the shown form once it has loaded.</summary>
    Private Shared Function RunDialog(ByVal dlg As clsOpenDialog, ByVal act As Action(Of Form)) As ArrayList
        ' The timer ticks on the UI thread inside the modal loop that showOpenDialog runs, so the
        ' handler can touch the dialog's controls directly. The 300 ms interval is only the
        ' polling step until the dialog appears.
        Dim tmr As New Timer With {.Interval = 300}
        ' Makes act run at most once per dialog, even if another Tick is handled while act is
        ' still running.
        Dim done As Boolean = False
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     ' Matching on the type name needs no compile-time reference
                                     ' to the form class. The Visible check waits until the form
                                     ' has been shown, so act sees its loaded list.
                                     If f.GetType().Name = "frmImport" AndAlso f.Visible AndAlso Not done Then
                                         done = True
                                         tmr.Stop()
                                         Try
                                             act(f)
                                         Finally
                                             ' Closes the dialog whether act returned or threw.
                                             ' Without this, a failing act would leave
                                             ' showOpenDialog blocked. If OK or Cancel already
                                             ' closed it, Visible is False and nothing more
                                             ' happens.
                                             If f.Visible Then f.Close()
                                         End Try
                                         Exit For
                                     End If
                                 Next
                             End Sub
        ' The timer must start before the call below, because that call does not return until the
        ' dialog closes.
        tmr.Start()
        Try
            Return dlg.showOpenDialog("0")
        Finally
            ' The timer is disposed even when showOpenDialog throws, so it cannot keep polling
            ' into a later test's dialog.
            tmr.Dispose()
        End Try
    End Function

    <Fact>
    Public Sub ImportDialogHandsBackTheChosenFiles()
        Dim dir As String = MakeFolder()
        Dim dlg As New clsOpenDialog(dir)
        ' With an all-files filter, contract.pdf must be listed as well, which the first assert
        ' checks.
        dlg.FilterPattern = "*.*|All files"
        dlg.Multiselect = True
        dlg.Title = "Import files and folders..."

        ' Each item's Tag holds the full path of the entry, and the asserts compare against those
        ' paths.
        Dim listed As New List(Of String)
        Dim result As ArrayList = RunDialog(dlg, Sub(frm)
                                                     Dim lv As ListView = Find(Of ListView)(frm, "lvdrfl")
                                                     For Each it As ListViewItem In lv.Items
                                                         listed.Add(CStr(it.Tag))
                                                         ' Selects one file and the folder, so OK must hand
                                                         ' back both kinds of entry.
                                                         If CStr(it.Tag).EndsWith("invoice.txt") OrElse CStr(it.Tag).EndsWith("Scans") Then it.Selected = True
                                                     Next
                                                     Click(Find(Of Control)(frm, "btnOk"))
                                                 End Sub)

        Assert.Contains(Path.Combine(dir, "contract.pdf"), listed)
        Assert.NotNull(result)
        ' Sorting ordinally removes any dependence on list order. "Scans" sorts before
        ' "invoice.txt" because 'S' (0x53) comes before 'i' (0x69).
        Assert.Equal(New String() {Path.Combine(dir, "Scans"), Path.Combine(dir, "invoice.txt")},
                     result.Cast(Of String)().OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
    End Sub

    <Fact>
    Public Sub ImportDialogBrowsesIntoASubfolderAndRemembersIt()
        Dim dir As String = MakeFolder()
        Dim dlg As New clsOpenDialog(dir)
        dlg.Multiselect = True
        Dim listed As New List(Of String)
        Dim result As ArrayList = RunDialog(dlg, Sub(frm)
                                                     Dim lv As ListView = Find(Of ListView)(frm, "lvdrfl")
                                                     For Each it As ListViewItem In lv.Items
                                                         ' Leaves only Scans selected, so the double-click
                                                         ' below opens that folder and no other.
                                                         it.Selected = CStr(it.Tag).EndsWith("Scans")
                                                     Next
                                                     ' After the double-click, the list holds the
                                                     ' subfolder's entries, so the loop below sees and
                                                     ' selects only those.
                                                     GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, New Object() {EventArgs.Empty})
                                                     For Each it As ListViewItem In lv.Items
                                                         listed.Add(CStr(it.Tag))
                                                         it.Selected = True
                                                     Next
                                                     Click(Find(Of Control)(frm, "btnOk"))
                                                 End Sub)

        Assert.Equal(New String() {Path.Combine(dir, "Scans", "page1.tif")}, listed.ToArray())
        Assert.Equal(New String() {Path.Combine(dir, "Scans", "page1.tif")}, result.Cast(Of String)().ToArray())
        ' strNewDefaultLoc holds the folder the dialog was showing when OK was pressed, here the
        ' subfolder it browsed into.
        Assert.Equal(Path.Combine(dir, "Scans"), dlg.strNewDefaultLoc)
    End Sub

    <Fact>
    Public Sub CancelledDialogReturnsNothingAndKeepsTheLastFolder()
        Dim dir As String = MakeFolder()
        Dim dlg As New clsOpenDialog(dir)
        ' A sentinel value: a cancelled dialog must leave it as it is.
        dlg.strNewDefaultLoc = "unchanged"
        Dim result As ArrayList = RunDialog(dlg, Sub(frm) Click(Find(Of Control)(frm, "btnCancel")))
        ' A cancel yields Nothing, not an empty list.
        Assert.Null(result)
        Assert.Equal("unchanged", dlg.strNewDefaultLoc)
    End Sub

    <Fact>
    Public Sub FileTypeFilterListsWholeExtensionsOnly()
        Dim dir As String = MakeFolder()
        File.WriteAllText(Path.Combine(dir, "letter.doc"), "doc")
        File.WriteAllText(Path.Combine(dir, "main.c"), "int main;")
        Dim listed As New List(Of String)
        ' CallByName sets EditValue by late binding, so the test needs no reference to the lookup
        ' control's type.
        RunDialog(New clsOpenDialog(dir), Sub(frm)
                                              ' Office Documents: "*.doc,...": "c" is only a fragment of "doc".
                                              CallByName(Find(Of Control)(frm, "lkupFileType"), "EditValue", CallType.Let, "*.doc,*.xls,*.ppt,*.rtf,*.docx,*.xlsx,*.pptx")
                                              For Each it As ListViewItem In Find(Of ListView)(frm, "lvdrfl").Items
                                                  listed.Add(CStr(it.Tag))
                                              Next
                                          End Sub)
        Assert.Contains(Path.Combine(dir, "letter.doc"), listed)
        ' main.c must stay out of the list, because "c" matches only part of the "doc" extension.
        Assert.DoesNotContain(Path.Combine(dir, "main.c"), listed)
    End Sub

    ' A folder path (no "\\server") given to the network listing for the grid lists the folder's
    ' subfolders.
    <Fact>
    Public Sub NetworkListingOfAFolderListsItsSubfolders()
        Dim dir As String = MakeFolder()
        Try
            ' If turns a Nothing result into an empty list, so a missing result shows up as a
            ' failed comparison rather than an exception.
            Dim found As ArrayList = New clsEntireNetwork(True).EntireNetwork(dir)
            Assert.Equal({Path.Combine(dir, "Scans")}, If(found, New ArrayList).Cast(Of String).ToArray())
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
