Namespace DranoLia
''' <summary>
''' Lists the files or folders a paste could not move or copy (clsFile.UploadFile); strProcessType
''' is "moved" or "copied".
''' </summary>
Public Class frmFailFileList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' AutoSize is off so the label keeps the fixed 436 by 20 bounds set in the constructor instead
    ''' of resizing to its text.
    ''' </summary>
    Friend WithEvents lblMessage As New Label With {.AutoSize = False}
    Friend WithEvents lstFiles As New ListBox With {.HorizontalScrollbar = True}
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}

    Public Sub New(ByVal arrFailPath As ArrayList, ByVal strProcessType As String)
        MyBase.New()
        Me.Text = strDVTitle
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(460, 300)
        ' For strProcessType "moved" the label reads "The following items could not be moved:".
        lblMessage.Text = "The following items could not be " & strProcessType & ":"
        lblMessage.SetBounds(12, 10, 436, 20)
        lstFiles.SetBounds(12, 34, 436, 220)
        ' Anchored on all four sides, the list grows with the form. OK is anchored bottom-right,
        ' so it follows the lower right corner.
        lstFiles.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        cmdOK.Location = New Point(373, 265)
        cmdOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        ' A Nothing list leaves the box empty instead of throwing.
        If arrFailPath IsNot Nothing Then
            For Each strPath As Object In arrFailPath
                lstFiles.Items.Add(CStr(strPath))
            Next
        End If
        Me.Controls.AddRange(New Control() {lblMessage, lstFiles, cmdOK})
        ' Pressing Enter triggers cmdOK, which closes the dialog with OK.
        Me.AcceptButton = cmdOK
    End Sub

    Private Sub frmFailFileList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

End Class
End Namespace
