Namespace ZenvaVan
Partial Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DockPanel1 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DockPanel2 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents rdgScanner As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlbatchscan As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl9 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl7 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnOptBatch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkAutoDeskew As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSkpBlnkPg As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbBatFileFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbBatPaperSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbBatQuality As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbBatscanmode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl8 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkBatUI As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents hypbatChngScan As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblBatScannerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlSimpleScan As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmbFileFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbPaperSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbQuality As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbScanMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkScanUI As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents hypSimChngScan As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblSimScannerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtSimDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSimFlNm As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlFileDocuments As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlFileDocumentsBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpTreeSection As DevExpress.XtraEditors.GroupControl
    Friend WithEvents trvBatLocation As DevExpress.XtraTreeList.TreeList
    Friend WithEvents pnlSection As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RibbonControlScanner As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgClarity As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents pnlsavebtn As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnScan As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
