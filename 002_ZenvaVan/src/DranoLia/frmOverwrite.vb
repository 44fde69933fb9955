' Shows a confirmation dialog when a copied file or folder collides with one that already exists,
' and passes the user's choice back through shared variables. Fillform runs once on load and
' branches on flgFileFolder: file mode reads the existing CONTAINER row and compares sizes and
' dates, while folder mode shows only the folder name. flgProcess decides whether the versioning
' choice is shown and how tall the dialog is. Each button sets strDupMsg (and, for file
' replacement, blnCreateVersion and strVersionNote), activates the main form through
' objMain.Invoke, and then closes the dialog.
#Region "Namespaces"
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.ComponentModel
Imports FirebirdSql.Data.FirebirdClient
#End Region

Namespace DranoLia
Partial Public Class frmOverwrite
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' The arguments are stored before InitializeComponent and read only later by Fillform during
    ''' Load. dblFsize is the byte size of the incoming item, and it defaults to 0 when the caller
    ''' omits it.
    ''' </summary>
    Public Sub New(ByVal aFileFolderID As String, ByVal aflgFileFolder As Int16, ByVal aflgProcess As Int16, Optional ByVal dblFsize As Double = 0)
        MyBase.New()
        System.Windows.Forms.Application.DoEvents()
        FileFolderID = aFileFolderID
        flgFileFolder = aflgFileFolder
        flgProcess = aflgProcess
        dblFileSize = dblFsize
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region
    Private Delegate Sub Display()
    ''' <summary>
    ''' In file mode this holds a CONTAINER fileid, and in folder mode a folderstructure folderid.
    ''' </summary>
    Dim FileFolderID As String
    ''' <summary>
    ''' 0 selects file mode, and any other value selects folder mode.
    ''' </summary>
    Dim flgFileFolder As Int16
    ''' <summary>
    ''' 0 hides the versioning controls, and any other value shows them.
    ''' </summary>
    Dim flgProcess As Int16
    ''' <summary>
    ''' This has no declared type, so it holds whatever the FILESIZE column returns.
    ''' </summary>
    Public intExistFileSize
    Dim dblFileSize As Double
#Region "Local Functions"

    ''' <summary>
    ''' Fills the labels, icons and layout for the chosen mode. Any exception is logged and shown
    ''' only when Show_Error is set, so the dialog still opens with whatever was filled in so far.
    ''' </summary>
    Private Sub Fillform()
        Dim dtrExist As FbDataReader
        Dim FlsizeExist As Integer
        Dim fName As String
        Try
            If flgFileFolder = 0 Then
                ' Single quotes are doubled so the id stays inside the SQL string literal.
                dtrExist = objDB.cmdExecuteReader("select FILENAME,FILESIZE,filemodifieddate,folderid from CONTAINER where fileid ='" + Replace(FileFolderID, "'", "''") + "'")
            End If
            If flgFileFolder = 0 Then
                While dtrExist.Read
                    ' Doubling "&" makes the label show a literal ampersand instead of treating it
                    ' as a mnemonic marker.
                    lblTitle.Text = "This folder already contains a file named '" & Replace(dtrExist("filename"), "&", "&&") & "'."
                    Dim objGetIcon As New clsGetIcon
                    ' InStr returns a nonzero position when a dot exists. The icon is then looked
                    ' up by the text from the last dot onward, so "report.v2.pdf" uses ".pdf".
                    If InStr(dtrExist("filename"), ".") Then
                        imlImage.Images.Add(objGetIcon.GetDefaultIcon(dtrExist("filename").Substring(dtrExist("filename").LastIndexOf(".")), 0, False))
                    Else
                        imlImage.Images.Add(objGetIcon.GetDefaultIcon("Dirgh", 0, False))
                    End If
                    ' The image list already holds the copy images at indexes 0 and 1, so the icon
                    ' added by the first row lands at index 2. Later rows add images after it but
                    ' still display index 2.
                    pbxImageDest.Image = imlImage.Images(2)
                    pbxImgSource.Image = imlImage.Images(2)
                    intExistFileSize = dtrExist("filesize")
                    ' 1048576 is 1024 × 1024. For example, 2621440 bytes shows "2.50 MB", and 5000
                    ' bytes gives 5000 / 1024 ≈ 4.88, which CInt turns into "5 KB".
                    If intExistFileSize >= 1048576 Then
                        lblDet1.Text = FormatNumber(intExistFileSize / 1048576, 2) & " MB"
                    ElseIf intExistFileSize >= 1024 Then
                        lblDet1.Text = CInt(intExistFileSize / 1024) & " KB"
                    Else
                        lblDet1.Text = CInt(intExistFileSize) & " Bytes"
                    End If
                    lblDet2.Text = "modified: " & Format(dtrExist("filemodifieddate"), "dddd, MMMM dd, yyyy, hh:mm tt")
                    If dblFileSize >= 1048576 Then
                        lblDet3.Text = FormatNumber(dblFileSize / 1048576, 2) & " MB"
                    ElseIf dblFileSize >= 1024 Then
                        lblDet3.Text = CInt(dblFileSize / 1024) & " KB"
                    Else
                        lblDet3.Text = CInt(dblFileSize) & " Bytes"
                    End If
                    ' The incoming copy has no stored date, so the current server time is shown as
                    ' its modified date.
                    lblDet4.Text = "modified: " & Format(GetServerDateTime, "dddd, MMMM dd, yyyy, hh:mm tt")
                End While
                ' The shared command is disposed once reading ends, in both modes that reach this
                ' branch.
                objDB.fbCmd.Dispose()
                ' Without versioning, the version panel is hidden and the dialog shrinks. The
                ' buttons are moved up to sit at the new bottom edge.
                If flgProcess = 0 Then
                    rbtnVersion.Visible = False
                    txtVersionNote.Visible = False
                    lblVersion.Visible = False
                    PanelControl1.Visible = False
                    Me.Height = 280
                    cmdCancel.Top = 220
                    cmdYes.Top = cmdCancel.Top
                    cmdYesAll.Top = cmdCancel.Top
                    cmdNo.Top = cmdCancel.Top
                Else
                    Me.Height = 328
                    cmdCancel.Top = 264
                    cmdYes.Top = cmdCancel.Top
                    cmdYesAll.Top = cmdCancel.Top
                    cmdNo.Top = cmdCancel.Top
                End If
                PanelControl1.Top = 185
                Me.Text = strDVTitle.Trim() + " - Confirm File Replace"
                pnlFile.Visible = True
                pnlFolder.Visible = False
                pbxCopy.Image = imlImage.Images(0)
            Else
                ' Folder mode needs only the name of the existing folder, so it uses a scalar
                ' query instead of a reader.
                fName = objDB.cmdExecuteScalar("select foldername from folderstructure where folderid ='" + Replace(FileFolderID, "'", "''") + "'", False)
                lblTitle.Text = "This folder already contains a folder named '" & Replace(fName, "&", "&&") & "'."
                If flgProcess = 0 Then
                    PanelControl1.Visible = False
                    Me.Height = 240
                    cmdCancel.Top = 180
                    cmdYes.Top = cmdCancel.Top
                    cmdYesAll.Top = cmdCancel.Top
                    cmdNo.Top = cmdCancel.Top
                Else
                    PanelControl1.Top = 112
                    Me.Height = 260
                    cmdCancel.Top = 200
                    cmdYes.Top = cmdCancel.Top
                    cmdYesAll.Top = cmdCancel.Top
                    cmdNo.Top = cmdCancel.Top
                End If
                Me.Text = strDVTitle.Trim() + " - Confirm Folder Replace"
                pnlFile.Visible = False
                pnlFolder.Visible = True
                pbxCopy.Image = imlImage.Images(1)
            End If
        Catch objException As Exception
            WriteLog(objException.ToString)
            If Show_Error = True Then
                MsgBox(objException.ToString)
            End If
        Finally
        End Try
    End Sub
#End Region

#Region "Command Buttons"

    ''' <summary>
    ''' "Yes" replaces only this item. Radio index 0 means "create a version", which keeps the
    ''' trimmed note; otherwise the note is cleared.
    ''' </summary>
    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Try
            strDupMsg = "Yes"
            If rbtnVersion.SelectedIndex = 0 Then
                strVersionNote = txtVersionNote.Text.Trim()
                blnCreateVersion = True
            Else
                strVersionNote = ""
                blnCreateVersion = False
            End If
            ' Activation is run through objMain.Invoke so that it happens on the thread that owns
            ' the main form.
            Dim objDis As New Display(AddressOf SetDeligate)
            objMain.Invoke(objDis)
            ' The dialog is hidden before closing so it vanishes at once. DoEvents then lets
            ' pending messages run.
            Me.Visible = False
            Me.Close()
            System.Windows.Forms.Application.DoEvents()
        Catch oExec As Exception
            WriteLog(oExec.ToString)
            If Show_Error = True Then
                MsgBox(oExec.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Called only through the Display delegate from cmdYes_Click. Unlike Main_Form_Activate, it
    ''' logs its own errors.
    ''' </summary>
    Private Sub SetDeligate()
        Try
            objMain.Activate()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same as cmdYes_Click, but "Yes All" lets the caller apply this answer to later collisions as
    ''' well.
    ''' </summary>
    Private Sub cmdYesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYesAll.Click
        Try
            strDupMsg = "Yes All"
            If rbtnVersion.SelectedIndex = 0 Then
                strVersionNote = txtVersionNote.Text.Trim()
                blnCreateVersion = True
            Else
                strVersionNote = ""
                blnCreateVersion = False
            End If
            Dim objDis As New Display(AddressOf Main_Form_Activate)
            objMain.Invoke(objDis)
            Me.Visible = False
            Me.Close()
            System.Windows.Forms.Application.DoEvents()
        Catch oExec As Exception
            WriteLog(oExec.ToString)
            If Show_Error = True Then
                MsgBox(oExec.ToString)
            End If

        End Try
    End Sub
    Private Sub Main_Form_Activate()
        objMain.Activate()
    End Sub
    ''' <summary>
    ''' Declining replacement always clears blnCreateVersion. strVersionNote is left unchanged.
    ''' </summary>
    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Try
            strDupMsg = "No"
            blnCreateVersion = False
            Dim objDis As New Display(AddressOf Main_Form_Activate)
            objMain.Invoke(objDis)
            Me.Visible = False
            Me.Close()
            System.Windows.Forms.Application.DoEvents()
        Catch oExec As Exception
            WriteLog(oExec.ToString)
            If Show_Error = True Then
                MsgBox(oExec.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Cancel reports "Cancel" and clears blnCreateVersion, leaving strVersionNote untouched.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            strDupMsg = "Cancel"
            blnCreateVersion = False
            Dim objDis As New Display(AddressOf Main_Form_Activate)
            objMain.Invoke(objDis)
            Me.Visible = False
            Me.Close()
            System.Windows.Forms.Application.DoEvents()
        Catch oExec As Exception
            WriteLog(oExec.ToString)
            If Show_Error = True Then
                MessageBox.Show(oExec.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Forms"

    ''' <summary>
    ''' The icon is loaded before Fillform, so the icon is applied even if filling fails.
    ''' </summary>
    Private Sub frmOverwrite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Fillform()
        Catch objException As Exception
            WriteLog(objException.ToString)
            If Show_Error = True Then
                MsgBox(objException.ToString)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The note box and its label are visible only while index 0 (create version) is selected.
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
        Catch objException As Exception
            WriteLog(objException.ToString)
            If Show_Error = True Then
                MsgBox(objException.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closing with the window's close button sets no answer, so this handler supplies one.
    ''' </summary>
    Private Sub frmOverwrite_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Only an empty value is replaced with "Cancel", so a button's answer set just before
            ' Close is kept.
            If strDupMsg = "" Then
                strDupMsg = "Cancel"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
