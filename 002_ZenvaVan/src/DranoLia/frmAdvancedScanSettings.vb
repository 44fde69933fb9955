Namespace DranoLia
''' <summary>
''' Advanced scanner settings asked for by frmScanner (Advanced link): brightness, contrast and
''' threshold, duplex, deskew and blank-page skipping with its ink coverage in percent.
''' </summary>
Public Class frmAdvancedScanSettings
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Brightness and contrast share the range -50 to 50, and threshold runs 0 to 255. The
    ''' constructor clamps its arguments into these ranges because assigning a NumericUpDown a Value
    ''' outside Minimum to Maximum throws.
    ''' </summary>
    Friend WithEvents spnBright As New NumericUpDown With {.Minimum = -50, .Maximum = 50}
    Friend WithEvents spnContrast As New NumericUpDown With {.Minimum = -50, .Maximum = 50}
    Friend WithEvents spnThreshold As New NumericUpDown With {.Minimum = 0, .Maximum = 255}
    ''' <summary>
    ''' Ink coverage is shown as a percent with one decimal and steps by 0.5, while the constructor
    ''' receives it as a fraction. For example, 0.025 shows as 2.5.
    ''' </summary>
    Friend WithEvents spnInkCoverage As New NumericUpDown With {.Minimum = 0, .Maximum = 100, .DecimalPlaces = 1, .Increment = 0.5D}
    Friend WithEvents chkDuplex As New CheckBox With {.Text = "Duplex (scan both sides)", .AutoSize = True}
    Friend WithEvents chkDeskew As New CheckBox With {.Text = "Automatic deskew", .AutoSize = True}
    Friend WithEvents chkSkipBlnkPg As New CheckBox With {.Text = "Skip blank pages", .AutoSize = True}
    ''' <summary>
    ''' Each button's DialogResult closes a dialog opened with ShowDialog and returns that result,
    ''' so no click handler is needed.
    ''' </summary>
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal intBrightness As Integer, ByVal intContrast As Integer, ByVal intThreshold As Integer, ByVal blnDuplex As Boolean, ByVal blnSkipBlank As Boolean, ByVal blnDeskew As Boolean, ByVal dblInkCoverage As Double, ByVal intFileFormat As Integer)
        MyBase.New()
        Me.Text = "Advanced Scan Settings"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(300, 250)
        Dim y As Integer = 12
        ' Each pair is a label text and its spinner. Labels sit at x 12 and spinners at x 150, in
        ' rows 30 pixels apart starting at y 12, so y is 102 after the three rows.
        For Each pair As Object() In New Object()() {New Object() {"Brightness:", spnBright}, New Object() {"Contrast:", spnContrast}, New Object() {"Threshold:", spnThreshold}}
            Me.Controls.Add(New Label With {.Text = CStr(pair(0)), .Location = New Point(12, y + 3), .AutoSize = True})
            CType(pair(1), Control).Location = New Point(150, y)
            Me.Controls.Add(CType(pair(1), Control))
            y += 30
        Next
        chkDuplex.Location = New Point(12, y) : y += 26
        chkDeskew.Location = New Point(12, y) : y += 26
        chkSkipBlnkPg.Location = New Point(12, y) : y += 28
        ' The ink coverage row comes after the three check boxes at y 182. Its label is indented
        ' to x 30, under Skip blank pages.
        Me.Controls.Add(New Label With {.Text = "Ink coverage (%):", .Location = New Point(30, y + 3), .AutoSize = True})
        spnInkCoverage.Location = New Point(150, y)
        cmdOK.Location = New Point(120, 215)
        cmdCancel.Location = New Point(205, 215)
        Me.Controls.AddRange(New Control() {chkDuplex, chkDeskew, chkSkipBlnkPg, spnInkCoverage, cmdOK, cmdCancel})
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel

        spnBright.Value = Math.Max(spnBright.Minimum, Math.Min(spnBright.Maximum, intBrightness))
        spnContrast.Value = Math.Max(spnContrast.Minimum, Math.Min(spnContrast.Maximum, intContrast))
        spnThreshold.Value = Math.Max(spnThreshold.Minimum, Math.Min(spnThreshold.Maximum, intThreshold))
        chkDuplex.Checked = blnDuplex
        chkDeskew.Checked = blnDeskew
        chkSkipBlnkPg.Checked = blnSkipBlank
        ' Out-of-range fractions are clamped after scaling: 1.5 gives 150 and is cut to 100, and
        ' -0.2 gives 0.
        spnInkCoverage.Value = CDec(Math.Max(0, Math.Min(100, dblInkCoverage * 100)))
        ' Setting Checked raises CheckedChanged only when the value changes. When blnSkipBlank is
        ' False the handler never runs, so this line is what disables the spinner.
        spnInkCoverage.Enabled = blnSkipBlank
    End Sub

    Private Sub frmAdvancedScanSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Private Sub chkSkipBlnkPg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSkipBlnkPg.CheckedChanged
        spnInkCoverage.Enabled = chkSkipBlnkPg.Checked
    End Sub

End Class
End Namespace
