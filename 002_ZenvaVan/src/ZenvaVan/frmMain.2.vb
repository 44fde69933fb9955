' Holds part of the main form's state: a Windows message id plus layout-view fields and picture
' editors declared WithEvents, so event handlers can be bound to them.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Microsoft.VisualBasic
Imports DevExpress.XtraGrid.Menu
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' &amp;H11 is the standard Windows id for the message asking whether the session may end.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = &H11
    ''' <summary>
    ''' With WithEvents, assigning a new object moves any Handles-bound handlers to it, and Nothing
    ''' detaches them.
    ''' </summary>
    Private WithEvents fieldprev As LayoutViewField
    Private WithEvents fieldNext As LayoutViewField


    Private WithEvents picphoto As RepositoryItemPictureEdit
    Private WithEvents picPrev As RepositoryItemPictureEdit

End Class
End Namespace
