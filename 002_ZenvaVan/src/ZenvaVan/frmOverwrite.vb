' Shows a confirmation dialog when a file or folder being placed already exists at the
' destination. It fills the dialog from a database lookup of the existing item and passes the
' user's choice back through shared variables. The constructor stores the item ID and two flags.
' Load runs Fillform, which sets the labels, icons and panel visibility. The Yes, Yes All and No
' buttons record an answer that flgProcess and flgFileFolder route to a variable; every button
' then activates objMain through Invoke and hides and closes the form. Closing turns any answer
' that is still empty into "Cancel".
Imports System.Data.SqlClient
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports GalbeRio.ModMain
Imports GalbeRio
Imports System.Windows.Forms

Namespace ZenvaVan
Public Class frmOverwrite
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Declared without a type, so it holds an Object, and the size comparisons and division in
    ''' Fillform are late-bound; being public, the existing file's size stays readable after
    ''' Fillform has run.
    ''' </summary>
    Public intExistFileSize
    Dim FileFolderID As String
    ''' <summary>
    ''' In Fillform, 0 selects the file layout and any other value the folder layout; the button
    ''' handlers and Closing act only on 0 or 1.
    ''' </summary>
    Dim flgFileFolder As Short
    ''' <summary>
    ''' A value of 1 routes answers into strDupFileMsg or strDupFolderMsg by item kind; any other
    ''' value routes them into strDupMsg and, for files, hides the version controls.
    ''' </summary>
    Dim flgProcess As Short
    ''' <summary>
    ''' Size in bytes of the incoming item; the default of 0 is displayed as "0 Bytes".
    ''' </summary>
    Dim dblFileSize As Double
    Dim fdCreatedDate As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Only stores the values that Fillform and the button handlers read; nothing is queried until
    ''' the Load event.
    ''' </summary>
    Public Sub New(ByVal aFileFolderID As String, ByVal aflgFileFolder As Short, ByVal aflgProcess As Short, Optional ByVal dblFsize As Double = 0, Optional ByVal fdCreateDate As String = "")
        ' Processes pending window messages before the controls are built.
        Application.DoEvents()
        FileFolderID = aFileFolderID
        flgFileFolder = aflgFileFolder
        flgProcess = aflgProcess
        dblFileSize = dblFsize
        fdCreatedDate = fdCreateDate
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Fillform()
        Try

            If flgFileFolder = 0 Then
                Dim objdr As DataSet
                ' Single quotes in the ID are doubled so the value stays inside the SQL string
                ' literal. Each returned row overwrites the same labels, so with several rows the
                ' last one is shown, and with none the labels keep their designer text.
                objdr = objDB.cmdDataset("select FILENAME,FILESIZE,filemodifieddate,folderid from CONTAINER where fileid ='" & Replace(FileFolderID, "'", "''") & "'")
                For Each r As DataRow In objdr.Tables(0).Rows
                    ' Doubling the ampersand stops the label from treating it as a mnemonic
                    ' prefix.
                    lblTitle.Text = "This folder already contains a file named '" & Replace(r("filename"), "&", "&&") & "'."
                    Dim objShellFoldericon As New clsGetIcon
                    ' InStr returns 0 when there is no dot, and any nonzero position counts as
                    ' True. The extension is taken from the last dot, so "report.v2.pdf" passes
                    ' ".pdf".
                    If InStr(r("filename"), ".") Then
                        imlImage.Images.Add(objShellFoldericon.GetDefaultIcon(r("filename").Substring(r("filename").LastIndexOf(".")), 0, False))
                    Else
                        ' A fixed key is passed instead of an extension when the name has no dot.
                        imlImage.Images.Add(objShellFoldericon.GetDefaultIcon("Dirgh", 0, False))
                    End If
                    ' Index 3 is the icon just added only when the list held exactly three images
                    ' beforehand; indexes 0 to 2 serve the copy and folder pictures.
                    pbxImageDest.Image = imlImage.Images(3)
                    pbxImgSource.Image = imlImage.Images(3)

                    intExistFileSize = r("filesize")
                    ' Example: 1,572,864 bytes gives "1.50 MB"; 2,560 gives 2.5, which CInt rounds
                    ' to even, giving "2 KB"; 900 gives "900 Bytes".
                    If intExistFileSize >= 1024 * 1024 Then
                        lblDet1.Text = FormatNumber(intExistFileSize / (1024 * 1024), 2) & " MB"
                    ElseIf intExistFileSize >= 1024 Then
                        lblDet1.Text = CInt(intExistFileSize / 1024) & " KB"
                    Else
                        lblDet1.Text = CInt(intExistFileSize) & " Bytes"
                    End If
                    lblDet2.Text = "modified: " & Format(r("filemodifieddate"), "dddd, MMMM dd, yyyy, hh:mm tt")
                    ' The same thresholds apply to the incoming size passed to the constructor.
                    If dblFileSize >= 1024 * 1024 Then
                        lblDet3.Text = FormatNumber(dblFileSize / (1024 * 1024), 2) & " MB"
                    ElseIf dblFileSize >= 1024 Then
                        lblDet3.Text = CInt(dblFileSize / 1024) & " KB"
                    Else
                        lblDet3.Text = CInt(dblFileSize) & " Bytes"
                    End If
                    ' The incoming item's modified time is shown as the current server time, not
                    ' as a value read from the database.
                    lblDet4.Text = "modified: " & Format(GetServerDateTime, "dddd, MMMM dd, yyyy, hh:mm tt")
                Next
                objdr.Dispose()
                ' Hiding pn here also makes the height adjustment below shrink the form.
                If flgProcess = 0 Then
                    rbtnVersion.Visible = False
                    txtVersionNote.Visible = False
                    lblVersion.Visible = False
                    pn.Visible = False
                End If
                Me.Text = GalbeRio.ModMain.strDVTitleClient & " - " & "Confirm File Replace"
                pnlFile.Visible = True
                pnlFolder.Visible = False
                pbxCopy.Image = imlImage.Images(0)
            Else
                Dim objdr As DataSet
                ' The folder lookup quotes the ID the same way as the file lookup.
                objdr = objDB.cmdDataset("select FOLDERNAME,FOLDERCREATEDATE from folderstructure where folderid ='" & Replace(FileFolderID, "'", "''") & "'")
                For Each r As DataRow In objdr.Tables(0).Rows
                    lblTitle.Text = "This destination already contains a folder named '" & Replace(r("FOLDERNAME"), "&", "&&") & "'."
                    ' With flgProcess 0, pnlFolder is shown; otherwise the file panel is reused as
                    ' a merge prompt with folder icons and creation dates.
                    If flgProcess = 0 Then
                        pn.Visible = False
                        pnlFile.Visible = False
                        pnlFolder.Visible = True
                    Else
                        pn.Visible = False
                        lblInfo1.Text = "If any files have the same names, you will be asked if you want to replace those files." & vbCrLf & "Do you still want to merge this folder?"
                        pbxImgSource.Image = imlImage.Images(2)
                        pbxImageDest.Image = imlImage.Images(2)
                        lblDet1.Text = r("FOLDERNAME")
                        lblDet2.Text = "Date created: " & r("FOLDERCREATEDATE")
                        lblDet3.Text = r("FOLDERNAME")
                        lblDet4.Text = "Date created: " & fdCreatedDate
                        pnlFile.Visible = True
                        pnlFolder.Visible = False
                    End If
                Next

                Me.Text = GalbeRio.ModMain.strDVTitleClient & " - " & "Confirm Folder Replace"
                pbxCopy.Image = imlImage.Images(1)
            End If

            ' Removing pn's height keeps the form from leaving blank space where the hidden panel
            ' was.
            If pn.Visible = False Then
                Me.Height = Me.Height - pn.Height
            End If
        Catch ex As Exception
            ' An error here is logged, and shown only when show_error is set; the form still opens
            ' with whatever was filled before the failure.
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Try
            ' Routes the answer to the variable that matches flgProcess and flgFileFolder; a
            ' flgFileFolder value other than 0 or 1 under flgProcess 1 records nothing.
            If flgProcess = 1 Then
                If flgFileFolder = 0 Then
                    strDupFileMsg = "Yes"
                    ' Index 0 of rbtnVersion means a version is created, and the trimmed note goes
                    ' with it.
                    If rbtnVersion.SelectedIndex = 0 Then
                        strVersionNote = txtVersionNote.Text.Trim
                        blnCreateVersion = True
                    Else
                        strVersionNote = ""
                        blnCreateVersion = False
                    End If
                ElseIf flgFileFolder = 1 Then
                    strDupFolderMsg = "Yes"
                End If
            Else
                strDupMsg = "Yes"
                If rbtnVersion.SelectedIndex = 0 Then
                    strVersionNote = txtVersionNote.Text.Trim
                    blnCreateVersion = True
                Else
                    strVersionNote = ""
                    blnCreateVersion = False
                End If
            End If
            ' Invoke runs SetDeligate on the thread that owns objMain and waits for it, so objMain
            ' is activated before this form hides and closes.
            Dim outputDelegate As New Display(AddressOf SetDeligate)
            objMain.Invoke(outputDelegate)
            Me.Visible = False
            Me.Close()
            ' Lets pending messages, such as repaints from the activation and the close, run
            ' before the handler returns.
            Application.DoEvents()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Parameterless delegate type used to marshal activation calls through objMain.Invoke.
    ''' </summary>
    Private Delegate Sub Display()


    Private Sub SetDeligate()
        Try
            objMain.Activate()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Differs from cmdYes_Click only in recording "Yes All" and in activating through
    ''' Main_Form_Activate, which has no error handling of its own.
    ''' </summary>
    Private Sub cmdYesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYesAll.Click
        Try
            If flgProcess = 1 Then
                If flgFileFolder = 0 Then
                    strDupFileMsg = "Yes All"
                    If rbtnVersion.SelectedIndex = 0 Then
                        strVersionNote = txtVersionNote.Text.Trim
                        blnCreateVersion = True
                    Else
                        strVersionNote = ""
                        blnCreateVersion = False
                    End If
                ElseIf flgFileFolder = 1 Then
                    strDupFolderMsg = "Yes All"
                End If
            Else
                strDupMsg = "Yes All"
                If rbtnVersion.SelectedIndex = 0 Then
                    strVersionNote = txtVersionNote.Text.Trim
                    blnCreateVersion = True
                Else
                    strVersionNote = ""
                    blnCreateVersion = False
                End If
            End If
            Dim outputDelegate As New Display(AddressOf Main_Form_Activate)
            objMain.Invoke(outputDelegate)
            Me.Visible = False
            Me.Close()
            Application.DoEvents()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' An exception from Activate here propagates out of Invoke into the Try block of
    ''' cmdYesAll_Click.
    ''' </summary>
    Private Sub Main_Form_Activate()
        objMain.Activate()
    End Sub
    ''' <summary>
    ''' Clears the version flag but leaves strVersionNote as it was.
    ''' </summary>
    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click

        Try
            If flgProcess = 1 Then
                If flgFileFolder = 0 Then
                    strDupFileMsg = "No"
                    blnCreateVersion = False
                ElseIf flgFileFolder = 1 Then
                    strDupFolderMsg = "No"
                End If
            Else
                strDupMsg = "No"
                blnCreateVersion = False
            End If
            Dim outputDelegate As New Display(AddressOf SetDeligate)
            objMain.Invoke(outputDelegate)
            Me.Visible = False
            Me.Close()
            Application.DoEvents()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes strDupMsg whatever flgProcess is; under flgProcess 1, the file or folder answer
    ''' becomes "Cancel" in Closing if it is still empty.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            strDupMsg = "Cancel"
            blnCreateVersion = False
            Dim outputDelegate As New Display(AddressOf SetDeligate)
            objMain.Invoke(outputDelegate)
            Me.Visible = False
            Me.Close()
            Application.DoEvents()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The icon is set before Fillform runs; Fillform catches its own errors, so this handler only
    ''' sees failures from LoadApplicationIcon.
    ''' </summary>
    Private Sub frmOverwrite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            Fillform()

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The version note and its label are visible only while index 0 is selected.
    ''' </summary>
    Private Sub rbtnVersion_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnVersion.SelectedIndexChanged
        Try
            If rbtnVersion.SelectedIndex = 0 Then
                txtVersionNote.Visible = True
                lblVersion.Visible = True
            Else
                txtVersionNote.Visible = False
                lblVersion.Visible = False
            End If
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, whether from a button or from the window's close box. An answer a
    ''' button already wrote is kept. Only an empty string is replaced, so an answer left over from
    ''' an earlier dialog stays in place when this one is closed without a choice.
    ''' </summary>
    Private Sub frmOverwrite_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If flgProcess = 1 Then
                If flgFileFolder = 0 Then
                    If strDupFileMsg = "" Then
                        strDupFileMsg = "Cancel"
                    End If
                ElseIf flgFileFolder = 1 Then
                    If strDupFolderMsg = "" Then
                        strDupFolderMsg = "Cancel"
                    End If
                End If
            Else
                If strDupMsg = "" Then
                    strDupMsg = "Cancel"
                End If
            End If
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
