' Collects a checkout folder and options before a checkout, and reports the choices through public
' flags rather than a dialog result. Construction runs SetOptions, which reads the open-file
' setting and the saved path with getXml, passes the path through SetChekoutPath, and closes the
' form with blnClose set when no usable path results. OK stores the resolved path in
' strCheckoutFilePath and copies the checkbox states into blnOpenFile and blnSubFld. Cancel and
' the Closed handler leave blnClose True for any close other than OK. Callers may call CheckFolder
' and set blnFileCheckout before showing the form.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain
Namespace ZenvaVan
Public Class frmCheckOut
    Private blnaddin As Boolean
#Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        SetOptions()
    End Sub
    ''' <summary>
    ''' Same as the parameterless constructor, except that blnaddins is stored before SetOptions
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal blnaddins As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        blnaddin = blnaddins
        SetOptions()
    End Sub

#End Region
    ''' <summary>
    ''' The caller reads these after the form closes: blnOpenFile and blnSubFld mirror the
    ''' checkboxes, blnClose is True when the form closed without a confirmed OK, and strLocation
    ''' holds the trimmed text box path.
    ''' </summary>
    Public blnOpenFile, blnSubFld, blnClose As Boolean, strLocation As String
    ''' <summary>
    ''' The caller must set this before the checkbox changes, because chkOpenFile_CheckedChanged
    ''' enables rbtnOpen only when it is True.
    ''' </summary>
    Public blnFileCheckout As Boolean = False
    ''' <summary>
    ''' Only OK sets this, which lets the Closed handler tell an OK close from any other close.
    ''' </summary>
    Dim blnCancelCheck As Boolean
    Private Sub frmCheckOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & "Check Out"
            tbxCheckoutPath.BackColor = lblCheckout.BackColor
            ' Load only disables rbtnOpen; when the option is checked, rbtnOpen keeps its existing
            ' enabled state until the checkbox changes.
            If chkOpenFile.Checked = False Then
                rbtnOpen.Enabled = False
            End If
            Me.btnOk.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub SetOptions()
        Try
            Dim checkoutoption As String = getXml("checkoutfileopen")
            ' The setting must be exactly the string "True"; any other value, empty included,
            ' leaves the open-file option off.
            If checkoutoption = "True" Then
                chkOpenFile.Checked = True
                blnOpenFile = True
            Else
                chkOpenFile.Checked = False
                blnOpenFile = False
            End If
            Dim ChekoutPath As String = getXml("CheckoutPath")
            ChekoutPath = SetChekoutPath(ChekoutPath)
            ' An empty result means no usable folder, and closing here inside the constructor
            ' marks the form as cancelled before it is ever shown.
            If ChekoutPath = "" Then
                blnClose = True
                Me.Close()
                Exit Sub
            Else
                tbxCheckoutPath.Text = ChekoutPath
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Access-denied errors are only logged; any other failure asks the user to pick a
            ' folder, saves it, and cancels the form if the browser is dismissed.
            If InStr(ex.ToString, "Access to the path") > 0 Then
            Else
                XtraMessageBox.Show(Message("A160"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Question)
                Using dialog As New FolderBrowserDialog()
                If dialog.ShowDialog() = DialogResult.OK Then
                    If Not (dialog.SelectedPath Is Nothing) Then
                        tbxCheckoutPath.Text = dialog.SelectedPath
                        ' The text box shows the bare folder, but the saved value gets
                        ' "\Melranex\" appended. Picking C:\Docs stores "C:\Docs\Melranex\".
                        editXml("CheckoutPath", tbxCheckoutPath.Text & "\Melranex\", False)
                    Else
                        Exit Sub
                    End If
                Else
                    blnClose = True : Me.Close()
                End If
                End Using
            End If
        End Try
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            strLocation = tbxCheckoutPath.Text.Trim
            Dim sPath As String = SetChekoutPath(strLocation)
            ' An empty path closes the form without setting blnCancelCheck, so the Closed handler
            ' turns this into a cancel with blnClose True.
            If sPath = "" Then
                Me.Close()
                Exit Sub
            Else
                strCheckoutFilePath = sPath
            End If
            If chkOpenFile.Checked = True Then blnOpenFile = True Else blnOpenFile = False
            If ChkSubFolders.Checked = True Then blnSubFld = True Else blnSubFld = False
            ' Checking this only writes "True" to ShowCheckoutForm; this form never reads that key
            ' itself.
            If chkDontShow.Checked = True Then editXml("ShowCheckoutForm", "True", False)
            blnClose = False
            blnCancelCheck = True
            blnEnterPress = True
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            blnClose = True : Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Enables the subfolder checkbox only when blnFld is True and resets blnSubFld to False; OK
    ''' recomputes blnSubFld from the checkbox anyway.
    ''' </summary>
    Public Sub CheckFolder(ByVal blnFld As Boolean)
        Try
            If blnFld = True Then
                ChkSubFolders.Enabled = True
            Else
                ChkSubFolders.Enabled = False
            End If
            blnSubFld = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub ChkSubFolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSubFolders.CheckedChanged
        Try
            If ChkSubFolders.Checked = True Then
                blnSubFld = True
            Else
                blnSubFld = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmCheckOut_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Because only OK sets blnCancelCheck, a close through the title bar or an empty path
            ' ends with blnClose True.
            If blnCancelCheck = False And blnClose = False Then
                blnClose = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkOpenFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOpenFile.CheckedChanged
        Try
            ' rbtnOpen is offered only when the user wants files opened and the caller has flagged
            ' a file checkout.
            If chkOpenFile.Checked = True And blnFileCheckout = True Then
                rbtnOpen.Enabled = True
            Else
                rbtnOpen.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
