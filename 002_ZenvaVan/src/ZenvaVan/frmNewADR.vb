' Lets the user import an image file or PDF, or scan a page through TWAIN, preview it, and store
' it under a validated name. Import and scan both set strflnm to the file whose bytes Save will
' upload, and both enable Save and switch btnClose to "C&ancel". Save sends the name, the raw file
' bytes and a PNG copy of the preview to the ADD_ADR stored procedure, then appends a matching row
' to the caller's table. The close button's text records whether unsaved content is pending.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain
Namespace ZenvaVan
Public Class frmNewADR
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' The caller's table, set only by the DataTable constructor; Save appends each stored template
    ''' here.
    ''' </summary>
    Dim dtADR As DataTable
    Dim drow As DataRow
    ''' <summary>
    ''' True only while strflnm names the scanner's temporary TIFF, so Save deletes that file and
    ''' never a file the user imported.
    ''' </summary>
    Dim blnscan As Boolean = False

    Private oGdPictureImaging As New GdPicture.GdPictureImaging
    ''' <summary>
    ''' Path whose bytes Save uploads; cleared after a save or a confirmed cancel.
    ''' </summary>
    Dim strflnm As String

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try
            If OFD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The extensions other than PDF are matched without a dot, so any name ending in
                ' these letters passes.
                If OFD1.FileName.ToLower.EndsWith("bmp") OrElse OFD1.FileName.ToLower.EndsWith("jpg") OrElse _
                OFD1.FileName.ToLower.EndsWith("png") OrElse OFD1.FileName.ToLower.EndsWith("tiff") OrElse _
                OFD1.FileName.ToLower.EndsWith("tif") OrElse OFD1.FileName.ToLower.EndsWith("pdf") Then
                    If OFD1.FileName.ToLower.EndsWith(".pdf") = False Then
                        ' The preview gets a copy of the image so that disposing imagebm below
                        ' releases the file while the preview stays valid.
                        Dim imagebm As Image = Image.FromFile(OFD1.FileName)
                        PictureEdit1.Image = DirectCast(New Bitmap(imagebm), Image)
                        strflnm = OFD1.FileName
                        imagebm.Dispose()
                    Else
                        ' GdPicture returns integer handles, and zero means failure, so each
                        ' nonzero handle counts as True in the If tests.
                        Dim iPdf As Integer = oGdPictureImaging.PdfReaderLoadFromFile(OFD1.FileName)
                        If iPdf Then
                            ' Renders a PDF page at 300 DPI, which becomes both the preview and a
                            ' TIFF in the temp folder that Save uploads instead of the PDF.
                            Dim i As Integer = oGdPictureImaging.PdfReaderRenderPageToGdPictureImage(iPdf, 300, True)
                            If i Then
                                oGdPictureImaging.TiffSaveAsMultiPageFile(i, System.IO.Path.GetTempPath & "\Docsvault\ADR\ADRTIFF.tif", GdPicture.TiffCompression.TiffCompressionAUTO)
                                PictureEdit1.Image = New Bitmap(oGdPictureImaging.GetBitmapFromGdPictureImage(i))
                            End If
                            oGdPictureImaging.TiffCloseMultiPageFile(i)
                            If i Then oGdPictureImaging.ReleaseGdPictureImage(i)
                            oGdPictureImaging.PdfReaderCloseDocument(iPdf)
                            ' The handles are closed before this exit, so a failed render leaves
                            ' nothing open and Save stays disabled.
                            If i = 0 Then Exit Sub
                            strflnm = System.IO.Path.GetTempPath & "\Docsvault\ADR\ADRTIFF.tif"
                        Else
                            Exit Sub
                        End If
                    End If
                    btnSave.Enabled = True
                    ' Imported files belong to the user, so they must not be deleted after saving.
                    blnscan = False
                    btnClose.Text = "C&ancel"
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmNewADR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            oGdPictureImaging.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY")
            Me.Text = strDVTitleClient & "-New Document Template"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Function validations() As Boolean

        Try
            ' The checks run in order and stop at the first failure, which focuses the name box.
            ' If an exception occurs, the function falls through and returns False.
            If txtName.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A244"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                txtName.Focus()
                Return False
            ElseIf txtName.Text.Trim.Length > 50 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A245"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                txtName.Focus()
                Return False
            ElseIf Checkstring(txtName.Text, "/\:*?<>|""") OrElse txtName.Text.Trim.StartsWith(".") Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                txtName.Focus()
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim arlParams As New ArrayList
        Dim arlValue As New ArrayList
        Dim ms2 As New System.IO.MemoryStream
        Try
            WaitCursor()
            ' Exit Sub inside the Try still runs the Finally block, so the cursor is restored
            ' after a failed validation.
            If validations() = False Then Exit Sub

            Dim newAD As String = GETMAXNO("ADRID", "ADR", "AD", 6)

            drow = dtADR.NewRow
            ' Columns are filled by position, so this order must match the layout of the caller's
            ' table.
            drow(0) = False
            drow(1) = newAD
            drow(2) = txtName.Text
            drow(3) = PictureEdit1.Image
            drow(4) = My.Resources.icon_cross

            ' Parameter names pair with the values in arlValue by position.
            arlParams.Add("ADRID")
            arlParams.Add("ADRNAME")
            arlParams.Add("ADRFILE")
            arlParams.Add("ADRTHUMBNAIL")

            arlValue.Add(newAD)
            arlValue.Add(txtName.Text)

            ' Fails if strflnm is empty, and the Catch below logs the error. Save is enabled only
            ' after an import or scan has set it.
            Dim ffile() As Byte = System.IO.File.ReadAllBytes(strflnm)

            arlValue.Add(ffile)

            PictureEdit1.Image.Save(ms2, System.Drawing.Imaging.ImageFormat.Png)
            ' The upper bound is Length minus one, so the array holds exactly Length bytes. For
            ' example, a 2048-byte stream gives trrb(2047), which has 2048 elements.
            Dim trrb(CInt(ms2.Length) - 1) As Byte
            ' Save leaves the stream positioned at its end, so it is rewound before reading.
            ms2.Position = 0
            ms2.Read(trrb, 0, Convert.ToInt32(ms2.Length))
            ms2.Close()
            arlValue.Add(trrb)
            objDB.storeProcedureNonQuery("ADD_ADR", arlParams, arlValue)
            ' The row is added only after the stored procedure returns, so a failed insert never
            ' shows up in the caller's table.
            dtADR.Rows.Add(drow)
            btnSave.Enabled = False

            btnClose.Text = "&Close"

            If blnscan = True Then
                System.IO.File.Delete(strflnm)
            End If
            blnscan = False
            PictureEdit1.Image = Nothing
            txtName.Text = ""
            strflnm = ""
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        Dim pageId As Integer
        Try
            'tmpADRfile
            If oGdPictureImaging.TwainOpenDefaultSource(Handle) Then
                Dim filename As String = "tmpADRfile" + ".tif"

                ' The path is assigned before acquisition. Save can use it only if the acquire
                ' below succeeds, because only then is Save enabled.
                strflnm = System.IO.Path.GetTempPath & "Docsvault\Scanner\" & filename
                blnscan = True
                oGdPictureImaging.TwainSetHideUI(False)
                oGdPictureImaging.TwainSetAutomaticDeskew(True)
                oGdPictureImaging.TwainSetMultiTransfer(False)
                ' Acquires a single page, since multi-transfer is off. A result of zero means
                ' nothing was scanned.
                pageId = oGdPictureImaging.TwainAcquireToGdPictureImage(Handle)

                If pageId Then
                    oGdPictureImaging.SaveAsTIFF(pageId, strflnm, GdPicture.TiffCompression.TiffCompressionLZW)
                    PictureEdit1.Image = New Bitmap(DirectCast((oGdPictureImaging.GetBitmapFromGdPictureImage(pageId)), Image))
                    btnSave.Enabled = True
                    btnClose.Text = "C&ancel"
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A311"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A312"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            ' Runs on every path, so the TWAIN source and manager are closed and the page handle
            ' is released even after an error.
            oGdPictureImaging.TwainCloseSource()
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
            oGdPictureImaging.ReleaseGdPictureImage(pageId)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Keeps a reference to the caller's table so that rows added on Save appear there.
    ''' </summary>
    Public Sub New(ByRef dtadr1 As DataTable)
        InitializeComponent()
        dtADR = dtadr1

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' The "C&ancel" text means an image is loaded but not saved. A confirmed cancel clears
            ' it and restores "&Close".
            If btnClose.Text = "C&ancel" Then
                If XtraMessageBox.Show(Message("A313"), strDVTitleClient, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    btnSave.Enabled = False
                    btnClose.Text = "&Close"
                    txtName.Text = ""
                    PictureEdit1.Image = Nothing
                    strflnm = ""
                End If
            Else
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub
End Class
End Namespace
