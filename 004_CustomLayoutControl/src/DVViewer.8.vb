' Declares the nested enums, event delegate signatures and icon structure that the rest of
' DVViewer uses; it holds no logic of its own.
Imports DevExpress.XtraEditors
Partial Public Class DVViewer
    Inherits UserControl
    Public Enum eEffect
        No = 0
        Move = 1
        Copy = 2
    End Enum
    Public Delegate Sub PasteOperationPerformedEventHandler(ByVal updatedNewDocId As Integer)
    Public Delegate Sub PerformDocumentRightClickEventHandler(ByVal e As MouseEventArgs)
    Public Delegate Sub PerformPageRightClickEventHandler(ByVal e As MouseEventArgs)
    ''' <summary>
    ''' Each alias below has the same value as its Move* member, so both names compare equal, and a
    ''' Select Case runs only the first of two cases naming the same value.
    ''' </summary>
    Public Enum MoveTo
        MoveFirst = 0
        MoveLast = 1
        MovePrevious = 2
        MoveNext = 3
        ' The names XtraForm3 uses.
        First = MoveFirst
        Last = MoveLast
        Previous = MovePrevious
        [Next] = MoveNext
    End Enum
    Public Enum MergeTo
        MovePrevious = 0
        MoveNext = 1
        ''' <summary>
        ''' PreviousDocument equals MovePrevious (0) and NextDocument equals MoveNext (1), so both
        ''' spellings select the same merge direction.
        ''' </summary>
        PreviousDocument = MovePrevious
        NextDocument = MoveNext
    End Enum

    Public Enum SelectionOn
        Document = 0
        Page = 1
        NoSelection = 2
    End Enum

    Public Delegate Sub SelectedPagesDeletedEventHandler(ByVal DeletedPageID() As Integer)
    Public Delegate Sub PerformDoubleClickEventHandler(ByVal e As DataRow)
    Public Delegate Sub ScrollThumbnailsEventHandler(ByVal blnScrollDown As Boolean)
    ''' <summary>
    ''' The fields follow the Win32 ICONINFO order and types, so keep that order if this structure
    ''' is passed to native calls.
    ''' </summary>
    Private Structure IconInfo
        Public fIcon As Boolean
        Public xHotspot As Integer
        Public yHotspot As Integer
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

    Public Delegate Sub FocusChangedEventHandler(ByVal e As CustomLayoutControl.DVViewer.FocusArg)
End Class
