' Shows a confirmation dialog before a delete and, on Yes, runs the delete chosen by the mode
' string given to the constructor. The Load handler uses the mode and the message code to choose
' the label text, the dialog size and the button positions. The Yes handler uses the same mode to
' delete a drawer, a single item or a list of items. Both buttons set the shared blnNobtn flag so
' that the caller can tell which button was pressed.
Namespace DranoLia
Public Class frmYesNo

    Dim mStrMode As String
    Dim arrFileFolderID As ArrayList
    Dim arrFileFolderNm As ArrayList
    Dim blnShowAgain As Boolean
    Dim strMsg As String 'for folder/file 

    ''' <summary>
    ''' Only the first entry of each list is read, except in "Multiple" mode, where the whole lists
    ''' are passed on. The msg code only affects the layout chosen in Load.
    ''' </summary>
    Public Sub New(ByVal strMode As String, Optional ByVal arrFileFolderID As ArrayList = Nothing, Optional ByVal arrFileFolderNm As ArrayList = Nothing, Optional ByVal blnShowAgain As Boolean = False, Optional ByVal msg As String = "")
        MyBase.New()
        mStrMode = strMode
        Me.arrFileFolderID = arrFileFolderID
        Me.arrFileFolderNm = arrFileFolderNm
        Me.blnShowAgain = blnShowAgain
        strMsg = msg

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Leaves the mode and the lists as Nothing, so the Yes handler matches none of its cases and
    ''' only closes the dialog with DialogResult.Yes.
    ''' </summary>
    Public Sub New()
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Form Events "

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Try
            blnNobtn = False
            ' A "Task" mode matches no case here and falls straight through to DialogResult.Yes,
            ' so any work for it happens after the dialog returns.
            Select Case mStrMode
                Case "Drawer"

                    'Call classDrawers method to delete
                    Dim objclsDeleteFileFolders As New clsDeleteFileFolders()
                    ' Only the first ID is used, so a drawer delete removes one drawer.
                    objclsDeleteFileFolders.DeleteDrawer(CType(Me.arrFileFolderID(0), String))

                    objclsDeleteFileFolders = Nothing
                Case "Single"
                    Dim waitfrmDeletefile As DevExpress.Utils.WaitDialogForm
                    waitfrmDeletefile = New DevExpress.Utils.WaitDialogForm("", "Deleting files/folders..." + Chr(13) + Chr(10) + "Please wait...", New Size(250, 75), Me)
                    waitfrmDeletefile.Owner = Me

                    Try
                    ' The confirmation form is hidden and DoEvents lets the screen repaint, so
                    ' only the wait dialog is visible while the delete blocks the UI thread.
                    frmDelYesNo.Visible = False

                    System.Windows.Forms.Application.DoEvents()

                    Dim objDeleteFileFolders As New clsDeleteFileFolders()
                    'If Drawer is selected then call client drawer method
                    'to delete Drawer from client side else delete File/Folder
                    'from server side by passing to stored procedure
                    If System.IO.Path.GetExtension(arrFileFolderNm(0)) = ".lnk" Then 'container is file then
                        ' A shortcut entry only has its row removed from the container table by
                        ' fileid. Single quotes in the ID are doubled so the value stays inside
                        ' the SQL string literal.
                        objDB.cmdExecuteNonQuery("Delete from container where fileid='" & Replace(Convert.ToString(arrFileFolderID(0)), "'", "''") & "'", Nothing, Nothing)
                        ' Marks the removed ID with "T" in htSelectedRow.
                        htSelectedRow(arrFileFolderID(0)) = "T"
                    Else
                        objDeleteFileFolders.Delete(CType(arrFileFolderID(0), String))
                    End If

                    objMain.Activate()

                    objDeleteFileFolders = Nothing
                    Catch
                        ' Shows the confirmation form again and rethrows, so the outer handler
                        ' logs the error and the dialog stays open without a Yes result. The
                        ' Finally block closes the wait dialog in both outcomes.
                        frmDelYesNo.Visible = True
                        Throw
                    Finally
                        waitfrmDeletefile.Close()
                    End Try
                Case "Multiple"
                    DeleteFileFolder(arrFileFolderID, arrFileFolderNm, blnShowAgain)
            End Select
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Try
            Me.Close()
            ' Set after Close so the caller can tell that the dialog ended through No.
            blnNobtn = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmYesNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Dim lenMessage As Long
            Me.Text = MainModule.strDVTitle.Trim + " - Confirm Delete"
            Dim bmpSystem As Bitmap = SystemIcons.Question.ToBitmap
            bmpSystem.MakeTransparent(System.Drawing.Color.Transparent)
            PictureEdit1.Image = bmpSystem
            Select Case mStrMode
                Case "Drawer"
                    Me.Width = 575
                    lblMessage.Text = Message("A33") 'Are you sure you want to delete selected drawer?
                    lblMessage.Text += Chr(13) & Chr(10) & Chr(13) & Chr(10) & Message("A34") ' Make sure a recent backup exists. Do you want to continue?
                    lblMessage.TextAlign = ContentAlignment.BottomLeft

                    btnYes.Left = CType(211, Integer)
                    btnNo.Left = CType(291, Integer)
                Case "Task"
                    lblMessage.Text = Message("A100")
                    lblMessage.TextAlign = ContentAlignment.MiddleLeft
                    Me.Width = 350
                    Me.Height = 110

                    btnYes.Left = 100
                    btnNo.Left = 180

                Case Else
                    Select Case strMsg
                        Case "CR"
                            lblMessage.Text = "'" & arrFileFolderNm(0).ToString & "' " & Message("A42") 'Checked out and attached to a task: delete it?
                        Case "C"
                            ' lenMessage is only set for "C", so for "CR" and "R" it stays 0 in
                            ' the width formula below.
                            lenMessage = Len(Message("A40"))
                            lblMessage.Text = "'" & arrFileFolderNm(0).ToString & "' " & Message("A40") 'Checked out: delete it?
                            Me.Width = 575
                        Case "R"
                            lblMessage.Text = "'" & arrFileFolderNm(0).ToString & "' " & Message("A41") 'Attached to a task: delete it?
                        Case "FCR"
                            lblMessage.Text = Message("A48") 'Can not restore because it is in the folder marked for deletion.
                        Case "DR"
                            Me.Width = 575
                            lblMessage.Text = Message("A33") 'Are you sure you want to delete selected drawer?
                            lblMessage.Text += Chr(13) & Chr(10) & Chr(13) & Chr(10) & Message("A34") ' Make sure a recent backup exists. Do you want to continue?
                            lblMessage.TextAlign = ContentAlignment.BottomLeft

                            btnYes.Left = CType(211, Integer)
                            btnNo.Left = CType(291, Integer)
                            ' Leaves early, so the drawer layout keeps its fixed width and button
                            ' positions and skips the height and width rules below.
                            Exit Sub
                        Case "File"
                            lblMessage.Text = Message("A45")
                        Case Else
                            lblMessage.Text = Message("A173")

                    End Select
                    lblMessage.TextAlign = ContentAlignment.MiddleLeft
                    If strMsg = "File" Then
                        Me.Height = 110
                    Else
                        Me.Height = 130
                    End If

                    If strMsg = "C" OrElse strMsg = "CR" OrElse strMsg = "R" Then

                        ' The 2 allows for the quotes around the name. For "R" and the name
                        ' "Report", the width is 375 + 8 + 0 = 383. For "C" with a 30-character
                        ' message, it is 375 + 8 + 30 = 413.
                        Dim intLenFile As Int16 = Len(arrFileFolderNm(0).ToString) + 2
                        Me.Width = 375 + intLenFile + lenMessage

                    Else
                        If strMsg = "File" Then
                            Me.Width = 375
                        Else
                            Me.Width = 400

                        End If

                    End If

                    If strMsg = "C" OrElse strMsg = "CR" OrElse strMsg = "R" Then
                        ' Centres the button pair around the middle of the form. For a width of
                        ' 383, the value 191.5 rounds to 192 when stored in an Int16, and the Yes
                        ' button's width is then subtracted. The No button is placed 80 to the
                        ' right of it.
                        Dim Lft As Int16 = Me.Width / 2
                        Lft -= btnYes.Width
                        btnYes.Left = Lft
                        btnNo.Left = Lft + 80

                        ' Centres the dialog horizontally over objMain: its Left becomes
                        ' objMain.Left + objMain.Width/2 − Me.Width/2.
                        Dim FrmLft As Int16 = objMain.Width / 2
                        Dim FrmWid As Int16 = Me.Width / 2
                        FrmLft -= FrmWid
                        Me.Left = objMain.Left + FrmLft
                    Else
                        btnYes.Left = 112
                        btnNo.Left = 192
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

End Class
End Namespace
