Imports Xunit
Imports DranoLia
Imports DranoLia.MainModule
Imports Docs = Tests.AppDocumentsTests

' 002 App: editing in place in the main window's tree and grid and in the forms' grids, driven as
' the screen drives them (menu item, text typed into the editor that opens, Enter), on DVPro.FDB.
<Collection("DVPro client")>
Public Class AppGridTests

    ' The control holding the keyboard focus inside c.
    Private Shared Function Focused(c As Control) As Control
        For Each ch As Control In c.Controls
            If ch.ContainsFocus Then Return If(Focused(ch), ch)
        Next
        Return Nothing
    End Function

    ' Types text into the editor that has the focus in c and presses Enter there (the key goes
    ' through the control's key processing as a pressed key does).
    Private Shared Sub Type(c As Control, text As String)
        Application.DoEvents()
        Dim box As Control = Focused(c)
        Assert.IsAssignableFrom(Of TextBoxBase)(box)
        box.Text = text
        Dim m As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(box.Handle, &H100, New IntPtr(CInt(Keys.Enter)), IntPtr.Zero)
        box.PreProcessMessage(m)
        Application.DoEvents()
    End Sub

    ' C2: Edit > Rename on a folder's grid row (details view) opens the Name cell's editor; the
    ' name typed there renames the folder.
    <Fact>
    Public Sub RenameInGrid()
        Docs.Start()
        Dim cab() As String = Nothing
        Try
            cab = Docs.NewCabinet("C2 grid " & Guid.NewGuid().ToString("N").Substring(0, 8))
            Assert.Empty(Docs.NewFolder(cab(1), "Old name"))
            Dim id As String = CStr(Docs.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0", cab(1)))
            Docs.OpenFolder(cab(1), id)
            If blnthumbnail Then
                Docs.Handler(objMain, "tbtnThumbnail_ItemClick")
                Docs.OpenFolder(cab(1), id)
            End If
            blnClickOnGrid = True
            Docs.Handler(objMain, "mnuRename_ItemClick")
            Type(objMain.gvActiveView.GridControl, "New name")
            Assert.Equal("New name", CStr(Docs.Scalar("select FOLDERNAME from FOLDERSTRUCTURE where FOLDERID = @p0", id)))
        Finally
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
        End Try
    End Sub
End Class
