' Declares part of a DevExpress XtraForm class holding one event handler.
Namespace ZenvaVan
Partial Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The signature matches System.EventHandler, so it can handle any standard event.
    ''' </summary>
    Private Sub btnAdd_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


End Class
End Namespace
