Imports Xunit

Public Class PostUninstallerTests
    ' The post-uninstall form (started with argument S): its steps run on their own thread, each
    ' one is shown done, and the form closes itself at the end.
    <Fact>
    Public Sub StepsRunAndTheFormClosesItself()
        Using frm As New PostUninstaller.PostUnistaller
            Dim doneShown As Boolean = False
            AddHandler frm.FormClosing, Sub(s, e) doneShown = frm.Controls.Find("lblDoneDocsvault", True)(0).Visible AndAlso frm.Controls.Find("lblDoneSQL", True)(0).Visible
            frm.ShowDialog()
            Assert.True(doneShown)
        End Using
    End Sub
End Class
