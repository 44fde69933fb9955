Namespace DranoLia
Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barMenu As DevExpress.XtraBars.Bar
    Friend WithEvents btnfile As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnsave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnprint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem6 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents Btnexit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnedit As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnview As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem5 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btncut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btncopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnpaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnredo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnUndo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnselectTxt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnselectObj As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnrotateleft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnrotateright As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnzoomin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnzoomout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnfitwidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnfitwindow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnactualsize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btngoto As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnfirstpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnlastpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnnextpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnprevpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnlayout As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnsingle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btncontinuous As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnreorder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnellipse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnrectangle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnimage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnbezier As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btntext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnLine As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnflatt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem7 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnstampcustom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem8 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnstampaprvd As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
