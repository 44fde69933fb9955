' A dialog that keeps its plugin checkbox state in a public Boolean, shown through Checkplugins,
' and returns OK when Continue closes it.
Namespace ZenvaVan
Public Class frmAddins
    ''' <summary>
    ''' Starts False, so the choice reads as unticked until the box changes.
    ''' </summary>
    Public blnCheck As Boolean = False

    Public Property Checkplugins() As Boolean
        Get
            Return blnCheck
        End Get
        Set(ByVal value As Boolean)
            blnCheck = value
        End Set
    End Property

    Private Sub chkPlugins_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPlugins.CheckedChanged
        Me.Checkplugins = chkPlugins.Checked
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        ' Read again here so the value matches the box when the dialog closes.
        Me.Checkplugins = chkPlugins.Checked
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAddins_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadApplicationIcon(Me)
    End Sub
End Class
End Namespace
