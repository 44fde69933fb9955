Imports Xunit
Imports DranoLia
Imports DranoLia.MainModule
Imports Docs = Tests.AppDocumentsTests

' 002 App: the number editors (SpinEdit) of the client's forms, a number typed into them, driven
' as the screen drives them, on DVPro.FDB.
<Collection("DVPro client")>
Public Class AppEditorsTests

    ' Types text into the number box of spin (its NumericUpDown's text box); the focus stays where it is.
    Private Shared Sub Type(spin As DevExpress.XtraEditors.SpinEdit, text As String)
        Dim box As TextBox = spin.Controls.OfType(Of NumericUpDown)().Single().Controls.OfType(Of TextBox)().Single()
        box.Text = text
        Application.DoEvents()
    End Sub

    ' In the PDF editor, Delete Page with a page range typed (From 2, To 3) and OK by its
    ' mnemonic, the focus still in To: pages 2 and 3 of the four are deleted.
    <Fact>
    Public Sub DeletePagesTakesTheTypedRange()
        Docs.Start()
        Dim file As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "del" & Guid.NewGuid().ToString("N") & ".pdf")
        Dim ed As frmPdfEditor = Nothing
        Try
            AppPdfTests.MakePdf(file, 401, 402, 403, 404)
            ed = New frmPdfEditor("FL_EDITORS", file)
            ed.Show()
            Application.DoEvents()
            Using ans As New AppPdfTests.Answerer()
                ans.Add(Function(f) TypeOf f Is frmPdfDelete,
                        Sub(f)
                            Dim d As frmPdfDelete = DirectCast(f, frmPdfDelete)
                            d.rdgrpDelete.SelectedIndex = 1
                            d.spnFrom.Focus()
                            Type(d.spnFrom, "2")
                            d.spnTo.Focus()
                            Type(d.spnTo, "3")
                            d.btnOk.PerformClick()
                            ' A range it refuses leaves the dialog open.
                            If d.Visible Then d.btncancel.PerformClick()
                        End Sub)
                ans.Add(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
                Docs.Handler(ed, "btndeletepg_ItemClick")
                Assert.Empty(ans.Errors)
            End Using
            Dim widths As New List(Of Integer)
            For i As Integer = 1 To ed.AxVSPDFEdit1.pageCount
                Dim w, h As Double
                ed.AxVSPDFEdit1.getPageSize(i, w, h)
                widths.Add(CInt(Math.Round(w)))
            Next
            Assert.Equal({401, 404}, widths.ToArray())
        Finally
            If ed IsNot Nothing Then ed.Dispose()
            System.IO.File.Delete(file)
        End Try
    End Sub

    ' Options, Tasks: 45 typed for the days after which done tasks are filed, where the
    ' editor allows up to 31, and OK: 31 is stored.
    <Fact>
    Public Sub TaskDaysTypedBeyondTheLimitStoreTheLimit()
        Docs.Start()
        Dim before As String = getXml("FileTaskDuration")
        Dim f As New frmOptions
        Try
            f.Show()
            Application.DoEvents()
            f.trvOptions.FocusedNode = f.trvOptions.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).First(Function(n) n.GetDisplayText(0) = "Tasks")
            Docs.Handler(f, "trvOptions_Click")
            f.spinMarkDone.Focus()
            Type(f.spinMarkDone, "45")
            f.cmdOk.PerformClick()
            Assert.Equal("31", getXml("FileTaskDuration"))
        Finally
            f.Dispose()
            editXml("FileTaskDuration", before)
        End Try
    End Sub
End Class
