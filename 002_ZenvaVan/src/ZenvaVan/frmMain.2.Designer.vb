Namespace ZenvaVan
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    'Dispose method to fire SocketClose event 
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then


            If mySocket.clientsocket.Connected = True Then
                mySocket.SocketClose()
                mySocket = Nothing
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If

        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents MainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents StatusBar As DevExpress.XtraBars.Bar
    Friend WithEvents defLookFeelMain As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents trvExplorer As DevExpress.XtraTreeList.TreeList
    Friend WithEvents Folder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Path As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents mnuVersion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuVersion1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewTask As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents hypbtmpnl As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents txtflnmwf As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlTreeWF As DevExpress.XtraEditors.PanelControl
    Friend WithEvents imgChkOut As DevExpress.Utils.ImageCollection
    Friend WithEvents imgThumbnailCheckout As DevExpress.Utils.ImageCollection
    Friend WithEvents popnew_WFTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poprefresh_wftree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupTreeWF As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popupSaveSearchrefine As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents popViewAlerts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlSearchMiddle As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblSerching As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpAfterSearch As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlsrchsavesrch As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdSaveSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlsrchRefinsrch As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdRefineSrch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents popupsavesearchEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRelationGrid As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popSetNewRelation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRemoveAllRelationGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents trvSOwner As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents trvSecurity As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents SpiltpropertyNotes As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents spiltNotesTasks As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents lblVernote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnSplitSearchFolder As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlNotes As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtBorderAboveSection As DevExpress.XtraEditors.TextEdit
    Friend WithEvents spiltLocationSection As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents pnlFilingProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlSpacerBelowprofile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlApplyImport As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlSpiltSearchBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents mnuAdvSetting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuEmailAlerts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tmrSystemIdle As System.Windows.Forms.Timer
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEmailWith As DevExpress.XtraBars.BarSubItem
    Friend WithEvents Folder1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Path1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Notes1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents SEID1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents OWNERID1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ICONID1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents gvAuditTrail As DevExpress.XtraGrid.Views.Grid.GridView
End Class
End Namespace
