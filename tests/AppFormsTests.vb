Imports Xunit
Imports DranoLia

' How the forms draw: the dialogs keep their designed client size, labels draw their captions, and
' labels with AllowHtmlString draw their tags as bold and italic words. Needs the install step,
' Firebird and a display (Xvfb).
<Collection("DVPro client")>
Public Class AppFormsTests

    ' How far from its left edge what the control paints has ink (dark pixels); 0: none.
    Private Shared Function InkWidth(ByVal c As Control) As Integer
        Using b As New Bitmap(c.Width, c.Height)
            c.DrawToBitmap(b, New Rectangle(0, 0, c.Width, c.Height))
            For x As Integer = b.Width - 1 To 0 Step -1
                For y As Integer = 0 To b.Height - 1
                    Dim p As Color = b.GetPixel(x, y)
                    If CInt(p.R) + p.G + p.B < 300 Then Return x + 1
                Next
            Next
        End Using
        Return 0
    End Function

    ' The audit query's "Purge Options" opens frmPurgeAudit as a modal dialog whose Purge and
    ' Cancel buttons lie inside its client area.
    <Fact>
    Public Sub PurgeDialogShowsItsButtons()
        AppDocumentsTests.Start()
        Dim inside As Boolean = False
        Using audit As New frmAuditevents(1, "")
            audit.Show()
            Assert.True(AppDocumentsTests.Driving("frmPurgeAudit",
                Sub(f)
                    Dim p As frmPurgeAudit = DirectCast(f, frmPurgeAudit)
                    inside = p.ClientRectangle.Contains(p.cmdPurge.Bounds) AndAlso p.ClientRectangle.Contains(p.cmdCancel.Bounds)
                    p.cmdCancel.PerformClick()
                End Sub,
                Sub() AppDocumentsTests.Handler(audit, "lnkPurgeAudit_OpenLink")))
        End Using
        Assert.True(inside)
    End Sub

    ' The PDF editor's File > File Properties (frmPdfFlProp, made with the document's values as
    ' the editor makes it) draws the caption of every label.
    <Fact>
    Public Sub PdfFilePropertiesDrawsEveryLabel()
        Using f As New frmPdfFlProp("Ann", "hand", "ui", "python", "Labels", "Notes", "No", "Yes", "labels.pdf")
            f.Show()
            Application.DoEvents()
            For Each l As Label In f.Controls.OfType(Of Label)()
                Assert.True(InkWidth(l) > 0, l.Name & " is blank")
            Next
        End Using
    End Sub

    ' Quick e-mail: Delete pressed while typing in the To box (the form sees the key first) leaves
    ' the attachments listed; pressed in the attachment list, it drops the focused one.
    <Fact>
    Public Sub DeleteInTheToBoxKeepsTheAttachments()
        AppDocumentsTests.Start()
        Using f As New ZenvaVan.frmQuickEmail(New ArrayList From {"C:\a.txt", "C:\b.txt"})
            f.Show()
            f.txtTo.Focus()
            Application.DoEvents()
            AppDocumentsTests.Handler(f, "frmQuickEmail_KeyDown", New KeyEventArgs(Keys.Delete))
            Assert.Equal(2, f.GridView1.RowCount)
            f.GridControl1.Focus()
            Application.DoEvents()
            AppDocumentsTests.Handler(f, "frmQuickEmail_KeyDown", New KeyEventArgs(Keys.Delete))
            Assert.Equal(1, f.GridView1.RowCount)
        End Using
    End Sub

    ' 014 setup (VeldaLix S): "<b>Repository Location:</b>" is drawn as its words in bold, without
    ' the tags: its ink ends past the plain words' width and within the bold words' width.
    <Fact>
    Public Sub SetupLabelDrawsItsBoldTagAsBold()
        Using f As New VeldaLix.frmSetup()
            f.Show()
            Application.DoEvents()
            Dim lbl As DevExpress.XtraEditors.LabelControl = f.lblRepLocation
            Dim words As String = Text.RegularExpressions.Regex.Replace(lbl.Text, "<[^>]*>", "")
            Dim plain As Integer = TextRenderer.MeasureText(words, lbl.Font, Size.Empty, TextFormatFlags.NoPadding).Width
            Dim bold As Integer
            Using b As New Font(lbl.Font, FontStyle.Bold)
                bold = TextRenderer.MeasureText(words, b, Size.Empty, TextFormatFlags.NoPadding).Width
            End Using
            Assert.InRange(InkWidth(lbl), plain + 1, bold + 1)
        End Using
    End Sub
End Class
