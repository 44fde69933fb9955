' Holds public Boolean flags on the PDF editor form, each starting as False, and a constructor
' that runs InitializeComponent.
Namespace ZenvaVan
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' These flags are public fields, so any code that holds the form can read or change them.
    ''' </summary>
    Public donotrun As Boolean = False
    Public blnLink As Boolean = False
    Public blnPswdProt As Boolean = False
    Public blnfrmfind As Boolean = False
    Public blnfrmFlProp As Boolean = False
    Public blnfrmGoto As Boolean = False
    Public blnNavigation As Boolean = False
    Public IsCloseByCheckIn As Boolean = False
    Public blnCamera As Boolean = False
    Public blnAllPageStamp As Boolean = False
    Public ClickSaveButton As Boolean = False
    ' Allow New Stamp
    Public blnNewStamp As Boolean = False

    ''' <summary>
    ''' InitializeComponent is the constructor's only step.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region
End Class
End Namespace
