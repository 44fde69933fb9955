Namespace DranoLia
Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfEditor))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.barMenu = New DevExpress.XtraBars.Bar
        Me.btnfile = New DevExpress.XtraBars.BarSubItem
        Me.btnsave = New DevExpress.XtraBars.BarButtonItem
        Me.btnCheck_In = New DevExpress.XtraBars.BarButtonItem
        Me.btnprint = New DevExpress.XtraBars.BarButtonItem
        Me.btnPrintOptions = New DevExpress.XtraBars.BarButtonItem
        Me.btnProperties = New DevExpress.XtraBars.BarButtonItem
        Me.Btnexit = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem
        Me.btnedit = New DevExpress.XtraBars.BarSubItem
        Me.btncut = New DevExpress.XtraBars.BarButtonItem
        Me.btncopy = New DevExpress.XtraBars.BarButtonItem
        Me.btnpaste = New DevExpress.XtraBars.BarButtonItem
        Me.btndeleteobj = New DevExpress.XtraBars.BarButtonItem
        Me.btnredo = New DevExpress.XtraBars.BarButtonItem
        Me.btnUndo = New DevExpress.XtraBars.BarButtonItem
        Me.btnselectTxt = New DevExpress.XtraBars.BarButtonItem
        Me.btnselectObj = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem9 = New DevExpress.XtraBars.BarSubItem
        Me.btnBringFront = New DevExpress.XtraBars.BarButtonItem
        Me.btnSendBack = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem10 = New DevExpress.XtraBars.BarSubItem
        Me.btnGroup = New DevExpress.XtraBars.BarButtonItem
        Me.btnUnGroup = New DevExpress.XtraBars.BarButtonItem
        Me.btnObjProp = New DevExpress.XtraBars.BarButtonItem
        Me.btnSearch = New DevExpress.XtraBars.BarButtonItem
        Me.btnview = New DevExpress.XtraBars.BarSubItem
        Me.btnrotateleft = New DevExpress.XtraBars.BarButtonItem
        Me.btnrotateright = New DevExpress.XtraBars.BarButtonItem
        Me.btnzoomin = New DevExpress.XtraBars.BarButtonItem
        Me.btnzoomout = New DevExpress.XtraBars.BarButtonItem
        Me.btnfitwidth = New DevExpress.XtraBars.BarButtonItem
        Me.btnfitwindow = New DevExpress.XtraBars.BarButtonItem
        Me.btnactualsize = New DevExpress.XtraBars.BarButtonItem
        Me.btngoto = New DevExpress.XtraBars.BarSubItem
        Me.btnfirstpg = New DevExpress.XtraBars.BarButtonItem
        Me.btnlastpg = New DevExpress.XtraBars.BarButtonItem
        Me.btnnextpg = New DevExpress.XtraBars.BarButtonItem
        Me.btnprevpg = New DevExpress.XtraBars.BarButtonItem
        Me.btnGotoPage = New DevExpress.XtraBars.BarButtonItem
        Me.btnlayout = New DevExpress.XtraBars.BarSubItem
        Me.btnsingle = New DevExpress.XtraBars.BarButtonItem
        Me.btncontinuous = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem
        Me.btnellipse = New DevExpress.XtraBars.BarButtonItem
        Me.btnrectangle = New DevExpress.XtraBars.BarButtonItem
        Me.btnbezier = New DevExpress.XtraBars.BarButtonItem
        Me.btnLine = New DevExpress.XtraBars.BarButtonItem
        Me.btnimage = New DevExpress.XtraBars.BarButtonItem
        Me.btntext = New DevExpress.XtraBars.BarButtonItem
        Me.btnSnapshot = New DevExpress.XtraBars.BarButtonItem
        Me.btnflatt = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.BarSubItem8 = New DevExpress.XtraBars.BarSubItem
        Me.btnstampaprvd = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampcom = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampCon = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampdrf = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampfnl = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampforcom = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem19 = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampInfo = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampNAprv = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampNtpub = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampPrel = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampPub = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampvoid = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem7 = New DevExpress.XtraBars.BarSubItem
        Me.btnstampDynAprv = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampDynConf = New DevExpress.XtraBars.BarButtonItem
        Me.btnStampDynaRcvd = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampDynaRvwd = New DevExpress.XtraBars.BarButtonItem
        Me.btnStampDynaRvsd = New DevExpress.XtraBars.BarButtonItem
        Me.btnstampcustom = New DevExpress.XtraBars.BarButtonItem
        Me.btnannotation = New DevExpress.XtraBars.BarButtonItem
        Me.btnhigh = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem
        Me.btnAddPg = New DevExpress.XtraBars.BarButtonItem
        Me.btndeletepg = New DevExpress.XtraBars.BarButtonItem
        Me.btnreorder = New DevExpress.XtraBars.BarButtonItem
        Me.btnSpltfl = New DevExpress.XtraBars.BarButtonItem
        Me.btnExtractPgs = New DevExpress.XtraBars.BarButtonItem
        Me.btnMerge = New DevExpress.XtraBars.BarButtonItem
        Me.btnexprtJPG = New DevExpress.XtraBars.BarButtonItem
        Me.btnExtracttext = New DevExpress.XtraBars.BarButtonItem
        Me.barSavenEdit = New DevExpress.XtraBars.Bar
        Me.tbtnSave = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnCheck_In = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnPrint = New DevExpress.XtraBars.BarButtonItem
        Me.tbtncut = New DevExpress.XtraBars.BarButtonItem
        Me.tbtncopy = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnPaste = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnundo = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnredo = New DevExpress.XtraBars.BarButtonItem
        Me.tbtndeleteobj = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsearch = New DevExpress.XtraBars.BarButtonItem
        Me.btnGrpSelection = New DevExpress.XtraBars.BarButtonItem
        Me.btnuUnGrpSelection = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnFront = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsendback = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnrotateleft = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnrotateright = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnzoomin = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnzoomout2 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnfitwidth = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnfitWindows = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnActualSize = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnFirstpg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnprevpg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnNextpg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnLastpg = New DevExpress.XtraBars.BarButtonItem
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
        Me.btnStFirstPg = New DevExpress.XtraBars.BarButtonItem
        Me.btnStPrevPg = New DevExpress.XtraBars.BarButtonItem
        Me.bstStPageno = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.btnStNextPg = New DevExpress.XtraBars.BarButtonItem
        Me.btnstLastPg = New DevExpress.XtraBars.BarButtonItem
        Me.btnstSingle = New DevExpress.XtraBars.BarButtonItem
        Me.btnstcontinuous = New DevExpress.XtraBars.BarButtonItem
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem
        Me.barTools = New DevExpress.XtraBars.Bar
        Me.tbtnsnapshot = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnseltxt = New DevExpress.XtraBars.BarButtonItem
        Me.btnpaning = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnSelectObject1 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnText1 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnInsImg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnnotes = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnFileLink = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnhigh = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstamp = New DevExpress.XtraBars.BarSubItem
        Me.tbtnstamppstatic = New DevExpress.XtraBars.BarSubItem
        Me.tbtnstampAprvd = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampcom = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampconf = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampdrft = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampFinal = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampforcom = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstamppubr = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampinfo = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampntaprv = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampntpub = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstamppre = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampvoid = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampdynamic = New DevExpress.XtraBars.BarSubItem
        Me.tbtnstampdyn_rvsd = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampdynaprvd = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampDyn_conf = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampdyn_rcvd = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampDyn_rvwd = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnstampcustom = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnShapes = New DevExpress.XtraBars.BarSubItem
        Me.tbtnEllipse = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnRectangle = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnBezier = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnLine = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnNewPage = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDeletePg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnReorder = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnSplit = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnMerge = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnExportJpg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnextractText = New DevExpress.XtraBars.BarButtonItem
        Me.barProp = New DevExpress.XtraBars.Bar
        Me.btnprop1 = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.BarSubItem6 = New DevExpress.XtraBars.BarSubItem
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem
        Me.tbtndelete = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnselecttext = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnselectObject = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnzoomout = New DevExpress.XtraBars.BarButtonItem
        Me.bstpageno = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.tbtnSingle = New DevExpress.XtraBars.BarButtonItem
        Me.tbtncontinuous = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnHighlight = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnzoomout1 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtntext = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnselectObj = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnhighlt = New DevExpress.XtraBars.BarButtonItem
        Me.btnshapes = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem
        Me.btnProp = New DevExpress.XtraBars.BarButtonItem
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem
        Me.tbtnCheckIn = New DevExpress.XtraBars.BarLargeButtonItem
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem
        Me.btnbookmark = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem
        Me.sfd1 = New System.Windows.Forms.SaveFileDialog
        Me.fldimage = New System.Windows.Forms.OpenFileDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlaxvspdfedit1 = New System.Windows.Forms.Panel
        Me.AxVSPDFEdit1 = New AxVSPDFEditorX.AxVSPDFEdit
        Me.pnlproperty = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnclose = New DevExpress.XtraEditors.SimpleButton
        Me.lblProp = New System.Windows.Forms.Label
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.grpobject = New DevExpress.XtraEditors.GroupControl
        Me.txtappcontents = New DevExpress.XtraEditors.MemoEdit
        Me.txtsubject = New DevExpress.XtraEditors.TextEdit
        Me.txttitle = New DevExpress.XtraEditors.TextEdit
        Me.lblnticon = New System.Windows.Forms.Label
        Me.lstnticon = New DevExpress.XtraEditors.ListBoxControl
        Me.btnapply = New DevExpress.XtraEditors.SimpleButton
        Me.clrflclr = New DevExpress.XtraEditors.ColorEdit
        Me.btnImgFrmFile = New DevExpress.XtraEditors.ButtonEdit
        Me.lblFlClr = New System.Windows.Forms.Label
        Me.spnPenWd = New DevExpress.XtraEditors.SpinEdit
        Me.btnfontstyle = New DevExpress.XtraEditors.ButtonEdit
        Me.clrpnclr = New DevExpress.XtraEditors.ColorEdit
        Me.lblpnclr = New System.Windows.Forms.Label
        Me.lblpnwd = New System.Windows.Forms.Label
        Me.lblfont = New System.Windows.Forms.Label
        Me.lblanncontent = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.lblsub = New System.Windows.Forms.Label
        Me.lblimage = New System.Windows.Forms.Label
        Me.lbltxtchrspac = New System.Windows.Forms.Label
        Me.spnchrspc = New DevExpress.XtraEditors.SpinEdit
        Me.grpsize = New DevExpress.XtraEditors.GroupControl
        Me.spnwd = New DevExpress.XtraEditors.SpinEdit
        Me.spnht = New DevExpress.XtraEditors.SpinEdit
        Me.lblWd = New System.Windows.Forms.Label
        Me.lblHt = New System.Windows.Forms.Label
        Me.grplocation = New DevExpress.XtraEditors.GroupControl
        Me.spnY = New DevExpress.XtraEditors.SpinEdit
        Me.spnx = New DevExpress.XtraEditors.SpinEdit
        Me.lbly = New System.Windows.Forms.Label
        Me.lblx = New System.Windows.Forms.Label
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlaxvspdfedit1.SuspendLayout()
        CType(Me.AxVSPDFEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlproperty.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.grpobject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpobject.SuspendLayout()
        CType(Me.txtappcontents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txttitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstnticon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clrflclr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnImgFrmFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnPenWd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnfontstyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clrpnclr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnchrspc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpsize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpsize.SuspendLayout()
        CType(Me.spnwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnht.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grplocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grplocation.SuspendLayout()
        CType(Me.spnY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnx.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.barMenu, Me.barSavenEdit, Me.Bar3, Me.barTools, Me.barProp})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnfile, Me.btnedit, Me.btnview, Me.BarSubItem4, Me.BarSubItem5, Me.btnsave, Me.btnprint, Me.BarSubItem6, Me.Btnexit, Me.btncut, Me.btncopy, Me.btnpaste, Me.btnredo, Me.btnUndo, Me.btnselectTxt, Me.btnselectObj, Me.btnSearch, Me.btnProperties, Me.btnrotateleft, Me.btnrotateright, Me.btnzoomin, Me.btnzoomout, Me.btnfitwidth, Me.btnfitwindow, Me.btnactualsize, Me.btngoto, Me.btnfirstpg, Me.btnlastpg, Me.btnnextpg, Me.btnprevpg, Me.btnlayout, Me.btnsingle, Me.btncontinuous, Me.btnreorder, Me.btnellipse, Me.btnrectangle, Me.btnimage, Me.btnbezier, Me.btntext, Me.btnLine, Me.btnflatt, Me.BarSubItem1, Me.BarSubItem2, Me.btnstampcustom, Me.BarSubItem3, Me.BarSubItem7, Me.BarButtonItem9, Me.BarButtonItem10, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarSubItem8, Me.btnstampaprvd, Me.btnstampdrf, Me.btnstampcom, Me.btnstampCon, Me.btnstampfnl, Me.btnstampforcom, Me.BarButtonItem19, Me.btnstampInfo, Me.btnstampNAprv, Me.btnstampNtpub, Me.btnstampPrel, Me.btnstampvoid, Me.btnstampDynAprv, Me.btnstampDynConf, Me.btnStampDynaRcvd, Me.btnstampDynaRvwd, Me.btnStampDynaRvsd, Me.BarCheckItem1, Me.btnstampPub, Me.btnannotation, Me.btnhigh, Me.btnAddPg, Me.btnSpltfl, Me.btnExtractPgs, Me.btnMerge, Me.btndeletepg, Me.btnExtracttext, Me.btnexprtJPG, Me.tbtnSave, Me.tbtnPrint, Me.tbtncut, Me.tbtncopy, Me.tbtnPaste, Me.tbtndelete, Me.btndeleteobj, Me.tbtnredo, Me.tbtnundo, Me.tbtndeleteobj, Me.tbtnselecttext, Me.tbtnselectObject, Me.tbtnsearch, Me.tbtnrotateleft, Me.tbtnrotateright, Me.tbtnzoomin, Me.tbtnzoomout, Me.tbtnfitwidth, Me.tbtnActualSize, Me.tbtnfitWindows, Me.tbtnprevpg, Me.bstpageno, Me.tbtnNextpg, Me.tbtnLastpg, Me.tbtnSingle, Me.tbtncontinuous, Me.tbtnnotes, Me.tbtnHighlight, Me.tbtnzoomout1, Me.tbtnzoomout2, Me.tbtntext, Me.tbtnstamp, Me.tbtnstamppstatic, Me.tbtnstampcustom, Me.tbtnstampdynamic, Me.tbtnstampAprvd, Me.tbtnstampcom, Me.tbtnstampconf, Me.tbtnstampdrft, Me.tbtnstampFinal, Me.tbtnstampforcom, Me.tbtnstamppubr, Me.tbtnstampinfo, Me.tbtnstampntaprv, Me.tbtnstampntpub, Me.tbtnstamppre, Me.tbtnstampvoid, Me.tbtnstampdyn_rvsd, Me.tbtnstampdynaprvd, Me.tbtnstampDyn_conf, Me.tbtnstampdyn_rcvd, Me.tbtnstampDyn_rvwd, Me.tbtnShapes, Me.tbtnFileLink, Me.tbtnInsImg, Me.tbtnseltxt, Me.tbtnselectObj, Me.tbtnEllipse, Me.tbtnRectangle, Me.tbtnBezier, Me.tbtnLine, Me.btnpaning, Me.btnStFirstPg, Me.btnStPrevPg, Me.bstStPageno, Me.btnStNextPg, Me.btnstLastPg, Me.btnstSingle, Me.btnstcontinuous, Me.BarStaticItem1, Me.BarStaticItem2, Me.tbtnFirstpg, Me.tbtnhighlt, Me.btnshapes, Me.BarButtonItem1, Me.tbtnText1, Me.tbtnSelectObject1, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.btnProp, Me.btnprop1, Me.BarButtonItem5, Me.tbtnhigh, Me.BarStaticItem3, Me.tbtnCheckIn, Me.btnPrintOptions, Me.tbtnSplit, Me.tbtnNewPage, Me.BarButtonItem8, Me.tbtnMerge, Me.tbtnReorder, Me.tbtnExportJpg, Me.tbtnDeletePg, Me.tbtnextractText, Me.tbtnCheck_In, Me.btnCheck_In, Me.btnbookmark, Me.tbtnsnapshot, Me.btnGrpSelection, Me.btnuUnGrpSelection, Me.tbtnFront, Me.tbtnsendback, Me.btnObjProp, Me.btnGroup, Me.btnUnGroup, Me.btnSnapshot, Me.btnBringFront, Me.btnSendBack, Me.BarButtonItem6, Me.btnGotoPage, Me.BarSubItem9, Me.BarSubItem10})
        Me.BarManager1.MainMenu = Me.barMenu
        Me.BarManager1.MaxItemId = 198
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'barMenu
        '
        Me.barMenu.BarName = "barMenu"
        Me.barMenu.DockCol = 0
        Me.barMenu.DockRow = 0
        Me.barMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barMenu.FloatLocation = New System.Drawing.Point(507, 116)
        Me.barMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnfile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnedit), New DevExpress.XtraBars.LinkPersistInfo(Me.btnview), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem5)})
        Me.barMenu.OptionsBar.AllowQuickCustomization = False
        Me.barMenu.OptionsBar.DisableClose = True
        Me.barMenu.OptionsBar.DisableCustomization = True
        Me.barMenu.OptionsBar.DrawDragBorder = False
        Me.barMenu.OptionsBar.MultiLine = True
        Me.barMenu.OptionsBar.RotateWhenVertical = False
        Me.barMenu.OptionsBar.UseWholeRow = True
        Me.barMenu.Text = "barMenu"
        '
        'btnfile
        '
        Me.btnfile.Caption = "&File"
        Me.btnfile.Id = 0
        Me.btnfile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnsave), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCheck_In), New DevExpress.XtraBars.LinkPersistInfo(Me.btnprint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPrintOptions), New DevExpress.XtraBars.LinkPersistInfo(Me.btnProperties, True), New DevExpress.XtraBars.LinkPersistInfo(Me.Btnexit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem5)})
        Me.btnfile.Name = "btnfile"
        '
        'btnsave
        '
        Me.btnsave.Caption = "Save"
        Me.btnsave.Id = 5
        Me.btnsave.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        Me.btnsave.Name = "btnsave"
        '
        'btnCheck_In
        '
        Me.btnCheck_In.Caption = "Check In"
        Me.btnCheck_In.Id = 179
        Me.btnCheck_In.Name = "btnCheck_In"
        '
        'btnprint
        '
        Me.btnprint.Caption = "Print"
        Me.btnprint.Id = 6
        Me.btnprint.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P)
        Me.btnprint.Name = "btnprint"
        '
        'btnPrintOptions
        '
        Me.btnPrintOptions.Caption = "Print Options"
        Me.btnPrintOptions.Id = 169
        Me.btnPrintOptions.Name = "btnPrintOptions"
        '
        'btnProperties
        '
        Me.btnProperties.Caption = "File Properties"
        Me.btnProperties.Id = 17
        Me.btnProperties.Name = "btnProperties"
        '
        'Btnexit
        '
        Me.Btnexit.Caption = "Exit"
        Me.Btnexit.Id = 8
        Me.Btnexit.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4)
        Me.Btnexit.Name = "Btnexit"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Open File"
        Me.BarButtonItem5.Id = 165
        Me.BarButtonItem5.Name = "BarButtonItem5"
        Me.BarButtonItem5.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnedit
        '
        Me.btnedit.Caption = "&Edit"
        Me.btnedit.Id = 1
        Me.btnedit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btncut), New DevExpress.XtraBars.LinkPersistInfo(Me.btncopy), New DevExpress.XtraBars.LinkPersistInfo(Me.btnpaste), New DevExpress.XtraBars.LinkPersistInfo(Me.btndeleteobj), New DevExpress.XtraBars.LinkPersistInfo(Me.btnredo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnUndo), New DevExpress.XtraBars.LinkPersistInfo(Me.btnselectTxt, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnselectObj), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem9, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem10), New DevExpress.XtraBars.LinkPersistInfo(Me.btnObjProp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSearch, True)})
        Me.btnedit.Name = "btnedit"
        '
        'btncut
        '
        Me.btncut.Caption = "Cut"
        Me.btncut.Id = 9
        Me.btncut.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X)
        Me.btncut.Name = "btncut"
        '
        'btncopy
        '
        Me.btncopy.Caption = "Copy"
        Me.btncopy.Id = 10
        Me.btncopy.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C)
        Me.btncopy.Name = "btncopy"
        '
        'btnpaste
        '
        Me.btnpaste.Caption = "Paste"
        Me.btnpaste.Id = 11
        Me.btnpaste.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V)
        Me.btnpaste.Name = "btnpaste"
        '
        'btndeleteobj
        '
        Me.btndeleteobj.Caption = "Delete"
        Me.btndeleteobj.Id = 85
        Me.btndeleteobj.Name = "btndeleteobj"
        '
        'btnredo
        '
        Me.btnredo.Caption = "Redo"
        Me.btnredo.Id = 12
        Me.btnredo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y)
        Me.btnredo.Name = "btnredo"
        '
        'btnUndo
        '
        Me.btnUndo.Caption = "Undo"
        Me.btnUndo.Id = 13
        Me.btnUndo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z)
        Me.btnUndo.Name = "btnUndo"
        '
        'btnselectTxt
        '
        Me.btnselectTxt.Caption = "Select Text"
        Me.btnselectTxt.Id = 14
        Me.btnselectTxt.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E)
        Me.btnselectTxt.Name = "btnselectTxt"
        '
        'btnselectObj
        '
        Me.btnselectObj.Caption = "Edit Object "
        Me.btnselectObj.Id = 15
        Me.btnselectObj.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)
        Me.btnselectObj.Name = "btnselectObj"
        '
        'BarSubItem9
        '
        Me.BarSubItem9.Caption = "Order"
        Me.BarSubItem9.Id = 196
        Me.BarSubItem9.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnBringFront), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSendBack)})
        Me.BarSubItem9.Name = "BarSubItem9"
        '
        'btnBringFront
        '
        Me.btnBringFront.Caption = "Bring To Front"
        Me.btnBringFront.Id = 192
        Me.btnBringFront.Name = "btnBringFront"
        '
        'btnSendBack
        '
        Me.btnSendBack.Caption = "Send To Back"
        Me.btnSendBack.Id = 193
        Me.btnSendBack.Name = "btnSendBack"
        '
        'BarSubItem10
        '
        Me.BarSubItem10.Caption = "Grouping"
        Me.BarSubItem10.Id = 197
        Me.BarSubItem10.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnGroup), New DevExpress.XtraBars.LinkPersistInfo(Me.btnUnGroup)})
        Me.BarSubItem10.Name = "BarSubItem10"
        '
        'btnGroup
        '
        Me.btnGroup.Caption = "Group"
        Me.btnGroup.Id = 189
        Me.btnGroup.Name = "btnGroup"
        '
        'btnUnGroup
        '
        Me.btnUnGroup.Caption = "UnGroup"
        Me.btnUnGroup.Id = 190
        Me.btnUnGroup.Name = "btnUnGroup"
        '
        'btnObjProp
        '
        Me.btnObjProp.Caption = "Object Properties       S"
        Me.btnObjProp.Id = 188
        Me.btnObjProp.Name = "btnObjProp"
        '
        'btnSearch
        '
        Me.btnSearch.Caption = "Find"
        Me.btnSearch.Id = 16
        Me.btnSearch.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F)
        Me.btnSearch.Name = "btnSearch"
        '
        'btnview
        '
        Me.btnview.Caption = "&View"
        Me.btnview.Id = 2
        Me.btnview.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnrotateleft), New DevExpress.XtraBars.LinkPersistInfo(Me.btnrotateright), New DevExpress.XtraBars.LinkPersistInfo(Me.btnzoomin, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnzoomout), New DevExpress.XtraBars.LinkPersistInfo(Me.btnfitwidth, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnfitwindow), New DevExpress.XtraBars.LinkPersistInfo(Me.btnactualsize), New DevExpress.XtraBars.LinkPersistInfo(Me.btngoto, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnlayout)})
        Me.btnview.Name = "btnview"
        '
        'btnrotateleft
        '
        Me.btnrotateleft.Caption = "Rotate Left"
        Me.btnrotateleft.Id = 18
        Me.btnrotateleft.Name = "btnrotateleft"
        '
        'btnrotateright
        '
        Me.btnrotateright.Caption = "Rotate Right"
        Me.btnrotateright.Id = 19
        Me.btnrotateright.Name = "btnrotateright"
        '
        'btnzoomin
        '
        Me.btnzoomin.Caption = "Zoom In"
        Me.btnzoomin.Id = 20
        Me.btnzoomin.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Add)
        Me.btnzoomin.Name = "btnzoomin"
        '
        'btnzoomout
        '
        Me.btnzoomout.Caption = "Zoom Out"
        Me.btnzoomout.Id = 21
        Me.btnzoomout.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Subtract)
        Me.btnzoomout.Name = "btnzoomout"
        '
        'btnfitwidth
        '
        Me.btnfitwidth.Caption = "Fit Width"
        Me.btnfitwidth.Id = 22
        Me.btnfitwidth.Name = "btnfitwidth"
        '
        'btnfitwindow
        '
        Me.btnfitwindow.Caption = "Fit Window"
        Me.btnfitwindow.Id = 23
        Me.btnfitwindow.Name = "btnfitwindow"
        '
        'btnactualsize
        '
        Me.btnactualsize.Caption = "Actual Size"
        Me.btnactualsize.Id = 24
        Me.btnactualsize.Name = "btnactualsize"
        '
        'btngoto
        '
        Me.btngoto.Caption = "GoTo"
        Me.btngoto.Id = 25
        Me.btngoto.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnfirstpg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnlastpg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnnextpg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnprevpg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnGotoPage)})
        Me.btngoto.Name = "btngoto"
        '
        'btnfirstpg
        '
        Me.btnfirstpg.Caption = "First Page"
        Me.btnfirstpg.Id = 26
        Me.btnfirstpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Home)
        Me.btnfirstpg.Name = "btnfirstpg"
        '
        'btnlastpg
        '
        Me.btnlastpg.Caption = "Last Page"
        Me.btnlastpg.Id = 27
        Me.btnlastpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.End)
        Me.btnlastpg.Name = "btnlastpg"
        '
        'btnnextpg
        '
        Me.btnnextpg.Caption = "Next Page"
        Me.btnnextpg.Id = 28
        Me.btnnextpg.Name = "btnnextpg"
        '
        'btnprevpg
        '
        Me.btnprevpg.Caption = "Prev Page"
        Me.btnprevpg.Id = 29
        Me.btnprevpg.Name = "btnprevpg"
        '
        'btnGotoPage
        '
        Me.btnGotoPage.Caption = "Page..."
        Me.btnGotoPage.Id = 195
        Me.btnGotoPage.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.N)
        Me.btnGotoPage.Name = "btnGotoPage"
        '
        'btnlayout
        '
        Me.btnlayout.Caption = "Page Mode"
        Me.btnlayout.Id = 30
        Me.btnlayout.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnsingle), New DevExpress.XtraBars.LinkPersistInfo(Me.btncontinuous)})
        Me.btnlayout.Name = "btnlayout"
        '
        'btnsingle
        '
        Me.btnsingle.Caption = "Single "
        Me.btnsingle.Id = 31
        Me.btnsingle.Name = "btnsingle"
        '
        'btncontinuous
        '
        Me.btncontinuous.Caption = "Continuous"
        Me.btncontinuous.Id = 32
        Me.btncontinuous.Name = "btncontinuous"
        '
        'BarSubItem4
        '
        Me.BarSubItem4.Caption = "&Tools"
        Me.BarSubItem4.Id = 3
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnellipse), New DevExpress.XtraBars.LinkPersistInfo(Me.btnrectangle), New DevExpress.XtraBars.LinkPersistInfo(Me.btnbezier), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLine), New DevExpress.XtraBars.LinkPersistInfo(Me.btnimage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btntext), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSnapshot), New DevExpress.XtraBars.LinkPersistInfo(Me.btnflatt, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.btnannotation), New DevExpress.XtraBars.LinkPersistInfo(Me.btnhigh)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'btnellipse
        '
        Me.btnellipse.Caption = "Ellipse"
        Me.btnellipse.Id = 34
        Me.btnellipse.Name = "btnellipse"
        '
        'btnrectangle
        '
        Me.btnrectangle.Caption = "Rectangle"
        Me.btnrectangle.Id = 35
        Me.btnrectangle.Name = "btnrectangle"
        '
        'btnbezier
        '
        Me.btnbezier.Caption = "Bezier"
        Me.btnbezier.Id = 37
        Me.btnbezier.Name = "btnbezier"
        '
        'btnLine
        '
        Me.btnLine.Caption = "Line"
        Me.btnLine.Id = 39
        Me.btnLine.Name = "btnLine"
        '
        'btnimage
        '
        Me.btnimage.Caption = "Image "
        Me.btnimage.Id = 36
        Me.btnimage.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G)
        Me.btnimage.Name = "btnimage"
        '
        'btntext
        '
        Me.btntext.Caption = "Insert or Edit Text"
        Me.btntext.Id = 38
        Me.btntext.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T)
        Me.btntext.Name = "btntext"
        '
        'btnSnapshot
        '
        Me.btnSnapshot.Caption = "Snapshot"
        Me.btnSnapshot.Id = 191
        Me.btnSnapshot.Name = "btnSnapshot"
        '
        'btnflatt
        '
        Me.btnflatt.Caption = "Link"
        Me.btnflatt.Id = 40
        Me.btnflatt.Name = "btnflatt"
        Me.btnflatt.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Stamp"
        Me.BarSubItem1.Id = 41
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem8), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem7), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampcustom)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarSubItem8
        '
        Me.BarSubItem8.Caption = "Static"
        Me.BarSubItem8.Id = 50
        Me.BarSubItem8.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampaprvd), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampcom), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampCon), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampdrf), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampfnl), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampforcom), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem19), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampInfo), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampNAprv), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampNtpub), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampPrel), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampPub), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampvoid)})
        Me.BarSubItem8.Name = "BarSubItem8"
        '
        'btnstampaprvd
        '
        Me.btnstampaprvd.Caption = "Approved"
        Me.btnstampaprvd.Id = 51
        Me.btnstampaprvd.Name = "btnstampaprvd"
        '
        'btnstampcom
        '
        Me.btnstampcom.Caption = "Complete"
        Me.btnstampcom.Id = 53
        Me.btnstampcom.Name = "btnstampcom"
        '
        'btnstampCon
        '
        Me.btnstampCon.Caption = "Confidential"
        Me.btnstampCon.Id = 54
        Me.btnstampCon.Name = "btnstampCon"
        '
        'btnstampdrf
        '
        Me.btnstampdrf.Caption = "Draft"
        Me.btnstampdrf.Id = 52
        Me.btnstampdrf.Name = "btnstampdrf"
        '
        'btnstampfnl
        '
        Me.btnstampfnl.Caption = "Final"
        Me.btnstampfnl.Id = 55
        Me.btnstampfnl.Name = "btnstampfnl"
        '
        'btnstampforcom
        '
        Me.btnstampforcom.Caption = "For Comment"
        Me.btnstampforcom.Id = 56
        Me.btnstampforcom.Name = "btnstampforcom"
        '
        'BarButtonItem19
        '
        Me.BarButtonItem19.Caption = "For Public Release"
        Me.BarButtonItem19.Id = 57
        Me.BarButtonItem19.Name = "BarButtonItem19"
        '
        'btnstampInfo
        '
        Me.btnstampInfo.Caption = "Information Only"
        Me.btnstampInfo.Id = 58
        Me.btnstampInfo.Name = "btnstampInfo"
        '
        'btnstampNAprv
        '
        Me.btnstampNAprv.Caption = "Not Approved"
        Me.btnstampNAprv.Id = 59
        Me.btnstampNAprv.Name = "btnstampNAprv"
        '
        'btnstampNtpub
        '
        Me.btnstampNtpub.Caption = "Not For Public Release"
        Me.btnstampNtpub.Id = 60
        Me.btnstampNtpub.Name = "btnstampNtpub"
        '
        'btnstampPrel
        '
        Me.btnstampPrel.Caption = "Pleriminary Results"
        Me.btnstampPrel.Id = 61
        Me.btnstampPrel.Name = "btnstampPrel"
        '
        'btnstampPub
        '
        Me.btnstampPub.Caption = "Public"
        Me.btnstampPub.Id = 69
        Me.btnstampPub.Name = "btnstampPub"
        '
        'btnstampvoid
        '
        Me.btnstampvoid.Caption = "Void"
        Me.btnstampvoid.Id = 62
        Me.btnstampvoid.Name = "btnstampvoid"
        '
        'BarSubItem7
        '
        Me.BarSubItem7.Caption = "Dynamic"
        Me.BarSubItem7.Id = 45
        Me.BarSubItem7.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampDynAprv), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampDynConf), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStampDynaRcvd), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampDynaRvwd), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStampDynaRvsd)})
        Me.BarSubItem7.Name = "BarSubItem7"
        '
        'btnstampDynAprv
        '
        Me.btnstampDynAprv.Caption = "Approved by {0} at {1}"
        Me.btnstampDynAprv.Id = 63
        Me.btnstampDynAprv.Name = "btnstampDynAprv"
        '
        'btnstampDynConf
        '
        Me.btnstampDynConf.Caption = "{0} Confidential"
        Me.btnstampDynConf.Id = 64
        Me.btnstampDynConf.Name = "btnstampDynConf"
        '
        'btnStampDynaRcvd
        '
        Me.btnStampDynaRcvd.Caption = "Received by {0} at {1}"
        Me.btnStampDynaRcvd.Id = 65
        Me.btnStampDynaRcvd.Name = "btnStampDynaRcvd"
        '
        'btnstampDynaRvwd
        '
        Me.btnstampDynaRvwd.Caption = "Reviewed by {0} at {1}"
        Me.btnstampDynaRvwd.Id = 66
        Me.btnstampDynaRvwd.Name = "btnstampDynaRvwd"
        '
        'btnStampDynaRvsd
        '
        Me.btnStampDynaRvsd.Caption = "Revised at {0}"
        Me.btnStampDynaRvsd.Id = 67
        Me.btnStampDynaRvsd.Name = "btnStampDynaRvsd"
        '
        'btnstampcustom
        '
        Me.btnstampcustom.Caption = "Custom"
        Me.btnstampcustom.Id = 43
        Me.btnstampcustom.Name = "btnstampcustom"
        '
        'btnannotation
        '
        Me.btnannotation.Caption = "Notes"
        Me.btnannotation.Id = 70
        Me.btnannotation.Name = "btnannotation"
        '
        'btnhigh
        '
        Me.btnhigh.Caption = "Highlight"
        Me.btnhigh.Id = 71
        Me.btnhigh.Name = "btnhigh"
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "&Document"
        Me.BarSubItem5.Id = 4
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btndeletepg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnreorder, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSpltfl, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExtractPgs), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMerge), New DevExpress.XtraBars.LinkPersistInfo(Me.btnexprtJPG, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExtracttext)})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'btnAddPg
        '
        Me.btnAddPg.Caption = "Add Blank Page"
        Me.btnAddPg.Id = 72
        Me.btnAddPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N)
        Me.btnAddPg.Name = "btnAddPg"
        '
        'btndeletepg
        '
        Me.btndeletepg.Caption = "Delete Page"
        Me.btndeletepg.Id = 76
        Me.btndeletepg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D)
        Me.btndeletepg.Name = "btndeletepg"
        '
        'btnreorder
        '
        Me.btnreorder.Caption = "Reorder Pages"
        Me.btnreorder.Id = 33
        Me.btnreorder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R)
        Me.btnreorder.Name = "btnreorder"
        '
        'btnSpltfl
        '
        Me.btnSpltfl.Caption = "Split or Extract Pages"
        Me.btnSpltfl.Id = 73
        Me.btnSpltfl.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
        Me.btnSpltfl.Name = "btnSpltfl"
        '
        'btnExtractPgs
        '
        Me.btnExtractPgs.Caption = "Extract Pages"
        Me.btnExtractPgs.Id = 74
        Me.btnExtractPgs.Name = "btnExtractPgs"
        Me.btnExtractPgs.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnMerge
        '
        Me.btnMerge.Caption = "Append or Merge Files"
        Me.btnMerge.Id = 75
        Me.btnMerge.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M)
        Me.btnMerge.Name = "btnMerge"
        '
        'btnexprtJPG
        '
        Me.btnexprtJPG.Caption = "Export as Image"
        Me.btnexprtJPG.Id = 78
        Me.btnexprtJPG.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I)
        Me.btnexprtJPG.Name = "btnexprtJPG"
        '
        'btnExtracttext
        '
        Me.btnExtracttext.Caption = "Extract Text"
        Me.btnExtracttext.Id = 77
        Me.btnExtracttext.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H)
        Me.btnExtracttext.Name = "btnExtracttext"
        Me.btnExtracttext.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'barSavenEdit
        '
        Me.barSavenEdit.BarItemHorzIndent = 7
        Me.barSavenEdit.BarName = "Edit"
        Me.barSavenEdit.DockCol = 0
        Me.barSavenEdit.DockRow = 1
        Me.barSavenEdit.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barSavenEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSave), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCheck_In), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtncut, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtncopy), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPaste), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnundo), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnredo), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtndeleteobj), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsearch), New DevExpress.XtraBars.LinkPersistInfo(Me.btnGrpSelection, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnuUnGrpSelection), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFront), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsendback), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnrotateleft, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnrotateright), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnzoomin), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnzoomout2), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnfitwidth), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnfitWindows), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnActualSize), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFirstpg, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnprevpg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextpg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLastpg)})
        Me.barSavenEdit.OptionsBar.AllowQuickCustomization = False
        Me.barSavenEdit.OptionsBar.DisableClose = True
        Me.barSavenEdit.OptionsBar.DisableCustomization = True
        Me.barSavenEdit.OptionsBar.DrawDragBorder = False
        Me.barSavenEdit.OptionsBar.RotateWhenVertical = False
        Me.barSavenEdit.Text = "Edit"
        '
        'tbtnSave
        '
        Me.tbtnSave.Caption = "b"
        Me.tbtnSave.Glyph = CType(resources.GetObject("tbtnSave.Glyph"), System.Drawing.Image)
        Me.tbtnSave.Hint = "Save"
        Me.tbtnSave.Id = 79
        Me.tbtnSave.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        Me.tbtnSave.Name = "tbtnSave"
        '
        'tbtnCheck_In
        '
        Me.tbtnCheck_In.Caption = "btn"
        Me.tbtnCheck_In.Glyph = CType(resources.GetObject("tbtnCheck_In.Glyph"), System.Drawing.Image)
        Me.tbtnCheck_In.Hint = "CheckIn"
        Me.tbtnCheck_In.Id = 178
        Me.tbtnCheck_In.Name = "tbtnCheck_In"
        '
        'tbtnPrint
        '
        Me.tbtnPrint.Caption = "p"
        Me.tbtnPrint.Glyph = CType(resources.GetObject("tbtnPrint.Glyph"), System.Drawing.Image)
        Me.tbtnPrint.Hint = "Print"
        Me.tbtnPrint.Id = 80
        Me.tbtnPrint.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P)
        Me.tbtnPrint.Name = "tbtnPrint"
        '
        'tbtncut
        '
        Me.tbtncut.Caption = "p"
        Me.tbtncut.Glyph = CType(resources.GetObject("tbtncut.Glyph"), System.Drawing.Image)
        Me.tbtncut.Hint = "Cut"
        Me.tbtncut.Id = 81
        Me.tbtncut.Name = "tbtncut"
        '
        'tbtncopy
        '
        Me.tbtncopy.Caption = "c"
        Me.tbtncopy.Glyph = CType(resources.GetObject("tbtncopy.Glyph"), System.Drawing.Image)
        Me.tbtncopy.Hint = "Copy"
        Me.tbtncopy.Id = 82
        Me.tbtncopy.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C)
        Me.tbtncopy.Name = "tbtncopy"
        '
        'tbtnPaste
        '
        Me.tbtnPaste.Caption = "y"
        Me.tbtnPaste.Glyph = CType(resources.GetObject("tbtnPaste.Glyph"), System.Drawing.Image)
        Me.tbtnPaste.Hint = "Paste"
        Me.tbtnPaste.Id = 83
        Me.tbtnPaste.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V)
        Me.tbtnPaste.Name = "tbtnPaste"
        '
        'tbtnundo
        '
        Me.tbtnundo.Caption = "u"
        Me.tbtnundo.Glyph = CType(resources.GetObject("tbtnundo.Glyph"), System.Drawing.Image)
        Me.tbtnundo.Hint = "Undo"
        Me.tbtnundo.Id = 87
        Me.tbtnundo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z)
        Me.tbtnundo.Name = "tbtnundo"
        '
        'tbtnredo
        '
        Me.tbtnredo.Caption = "r"
        Me.tbtnredo.Glyph = CType(resources.GetObject("tbtnredo.Glyph"), System.Drawing.Image)
        Me.tbtnredo.Hint = "Redo"
        Me.tbtnredo.Id = 86
        Me.tbtnredo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y)
        Me.tbtnredo.Name = "tbtnredo"
        '
        'tbtndeleteobj
        '
        Me.tbtndeleteobj.Caption = "t"
        Me.tbtndeleteobj.Glyph = CType(resources.GetObject("tbtndeleteobj.Glyph"), System.Drawing.Image)
        Me.tbtndeleteobj.Hint = "Delete Object"
        Me.tbtndeleteobj.Id = 88
        Me.tbtndeleteobj.Name = "tbtndeleteobj"
        '
        'tbtnsearch
        '
        Me.tbtnsearch.Caption = "s"
        Me.tbtnsearch.Glyph = CType(resources.GetObject("tbtnsearch.Glyph"), System.Drawing.Image)
        Me.tbtnsearch.Hint = "Find"
        Me.tbtnsearch.Id = 91
        Me.tbtnsearch.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F)
        Me.tbtnsearch.Name = "tbtnsearch"
        '
        'btnGrpSelection
        '
        Me.btnGrpSelection.Caption = "Gr"
        Me.btnGrpSelection.Glyph = CType(resources.GetObject("btnGrpSelection.Glyph"), System.Drawing.Image)
        Me.btnGrpSelection.Hint = "Group "
        Me.btnGrpSelection.Id = 183
        Me.btnGrpSelection.Name = "btnGrpSelection"
        '
        'btnuUnGrpSelection
        '
        Me.btnuUnGrpSelection.Caption = "Ungr"
        Me.btnuUnGrpSelection.Glyph = CType(resources.GetObject("btnuUnGrpSelection.Glyph"), System.Drawing.Image)
        Me.btnuUnGrpSelection.Hint = "UnGroup "
        Me.btnuUnGrpSelection.Id = 184
        Me.btnuUnGrpSelection.Name = "btnuUnGrpSelection"
        '
        'tbtnFront
        '
        Me.tbtnFront.Caption = "Fr"
        Me.tbtnFront.Glyph = CType(resources.GetObject("tbtnFront.Glyph"), System.Drawing.Image)
        Me.tbtnFront.Hint = "Bring To Front"
        Me.tbtnFront.Id = 185
        Me.tbtnFront.Name = "tbtnFront"
        '
        'tbtnsendback
        '
        Me.tbtnsendback.Caption = "Bk"
        Me.tbtnsendback.Glyph = CType(resources.GetObject("tbtnsendback.Glyph"), System.Drawing.Image)
        Me.tbtnsendback.Hint = "Send To Back"
        Me.tbtnsendback.Id = 186
        Me.tbtnsendback.Name = "tbtnsendback"
        '
        'tbtnrotateleft
        '
        Me.tbtnrotateleft.Caption = "f"
        Me.tbtnrotateleft.Glyph = CType(resources.GetObject("tbtnrotateleft.Glyph"), System.Drawing.Image)
        Me.tbtnrotateleft.Hint = "Rotate Left"
        Me.tbtnrotateleft.Id = 92
        Me.tbtnrotateleft.Name = "tbtnrotateleft"
        '
        'tbtnrotateright
        '
        Me.tbtnrotateright.Caption = "g"
        Me.tbtnrotateright.Glyph = CType(resources.GetObject("tbtnrotateright.Glyph"), System.Drawing.Image)
        Me.tbtnrotateright.Hint = "Rotate Right"
        Me.tbtnrotateright.Id = 93
        Me.tbtnrotateright.Name = "tbtnrotateright"
        '
        'tbtnzoomin
        '
        Me.tbtnzoomin.Caption = "z"
        Me.tbtnzoomin.Glyph = CType(resources.GetObject("tbtnzoomin.Glyph"), System.Drawing.Image)
        Me.tbtnzoomin.Hint = "ZoomIn"
        Me.tbtnzoomin.Id = 94
        Me.tbtnzoomin.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Add)
        Me.tbtnzoomin.Name = "tbtnzoomin"
        '
        'tbtnzoomout2
        '
        Me.tbtnzoomout2.Caption = "z"
        Me.tbtnzoomout2.Glyph = CType(resources.GetObject("tbtnzoomout2.Glyph"), System.Drawing.Image)
        Me.tbtnzoomout2.Hint = "ZoomOut"
        Me.tbtnzoomout2.Id = 109
        Me.tbtnzoomout2.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Subtract)
        Me.tbtnzoomout2.Name = "tbtnzoomout2"
        '
        'tbtnfitwidth
        '
        Me.tbtnfitwidth.Caption = "c"
        Me.tbtnfitwidth.Glyph = CType(resources.GetObject("tbtnfitwidth.Glyph"), System.Drawing.Image)
        Me.tbtnfitwidth.Hint = "Fit Width"
        Me.tbtnfitwidth.Id = 96
        Me.tbtnfitwidth.Name = "tbtnfitwidth"
        '
        'tbtnfitWindows
        '
        Me.tbtnfitWindows.Caption = "f"
        Me.tbtnfitWindows.Glyph = CType(resources.GetObject("tbtnfitWindows.Glyph"), System.Drawing.Image)
        Me.tbtnfitWindows.Hint = "Fit Window"
        Me.tbtnfitWindows.Id = 98
        Me.tbtnfitWindows.Name = "tbtnfitWindows"
        '
        'tbtnActualSize
        '
        Me.tbtnActualSize.Caption = "d"
        Me.tbtnActualSize.Glyph = CType(resources.GetObject("tbtnActualSize.Glyph"), System.Drawing.Image)
        Me.tbtnActualSize.Hint = "Actual Size"
        Me.tbtnActualSize.Id = 97
        Me.tbtnActualSize.Name = "tbtnActualSize"
        '
        'tbtnFirstpg
        '
        Me.tbtnFirstpg.Caption = "f"
        Me.tbtnFirstpg.Glyph = CType(resources.GetObject("tbtnFirstpg.Glyph"), System.Drawing.Image)
        Me.tbtnFirstpg.Hint = "First Page"
        Me.tbtnFirstpg.Id = 153
        Me.tbtnFirstpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Home)
        Me.tbtnFirstpg.Name = "tbtnFirstpg"
        '
        'tbtnprevpg
        '
        Me.tbtnprevpg.Caption = "g"
        Me.tbtnprevpg.Glyph = CType(resources.GetObject("tbtnprevpg.Glyph"), System.Drawing.Image)
        Me.tbtnprevpg.Hint = "Previous Page"
        Me.tbtnprevpg.Id = 100
        Me.tbtnprevpg.Name = "tbtnprevpg"
        '
        'tbtnNextpg
        '
        Me.tbtnNextpg.Caption = "t"
        Me.tbtnNextpg.Glyph = CType(resources.GetObject("tbtnNextpg.Glyph"), System.Drawing.Image)
        Me.tbtnNextpg.Hint = "Next Page"
        Me.tbtnNextpg.Id = 102
        Me.tbtnNextpg.Name = "tbtnNextpg"
        '
        'tbtnLastpg
        '
        Me.tbtnLastpg.Caption = "f"
        Me.tbtnLastpg.Glyph = CType(resources.GetObject("tbtnLastpg.Glyph"), System.Drawing.Image)
        Me.tbtnLastpg.Hint = "Last Page"
        Me.tbtnLastpg.Id = 103
        Me.tbtnLastpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.End)
        Me.tbtnLastpg.Name = "tbtnLastpg"
        '
        'Bar3
        '
        Me.Bar3.Appearance.Options.UseTextOptions = True
        Me.Bar3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Bar3.BarName = "Custom 3"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStFirstPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStPrevPg), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.bstStPageno, "", False, True, True, 102), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStNextPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstLastPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstSingle), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstcontinuous), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Custom 3"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Id = 151
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem1.Width = 32
        '
        'btnStFirstPg
        '
        Me.btnStFirstPg.Caption = "btn"
        Me.btnStFirstPg.Glyph = CType(resources.GetObject("btnStFirstPg.Glyph"), System.Drawing.Image)
        Me.btnStFirstPg.Id = 144
        Me.btnStFirstPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Home)
        Me.btnStFirstPg.Name = "btnStFirstPg"
        '
        'btnStPrevPg
        '
        Me.btnStPrevPg.Caption = "btn"
        Me.btnStPrevPg.Glyph = CType(resources.GetObject("btnStPrevPg.Glyph"), System.Drawing.Image)
        Me.btnStPrevPg.Id = 145
        Me.btnStPrevPg.Name = "btnStPrevPg"
        '
        'bstStPageno
        '
        Me.bstStPageno.Caption = "Page:"
        Me.bstStPageno.Edit = Me.RepositoryItemTextEdit2
        Me.bstStPageno.EditValue = "Page:"
        Me.bstStPageno.Id = 146
        Me.bstStPageno.Name = "bstStPageno"
        Me.bstStPageno.Width = 75
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        Me.RepositoryItemTextEdit2.ReadOnly = True
        '
        'btnStNextPg
        '
        Me.btnStNextPg.Caption = "b"
        Me.btnStNextPg.Glyph = CType(resources.GetObject("btnStNextPg.Glyph"), System.Drawing.Image)
        Me.btnStNextPg.Id = 147
        Me.btnStNextPg.Name = "btnStNextPg"
        '
        'btnstLastPg
        '
        Me.btnstLastPg.Caption = "b"
        Me.btnstLastPg.Glyph = CType(resources.GetObject("btnstLastPg.Glyph"), System.Drawing.Image)
        Me.btnstLastPg.Id = 148
        Me.btnstLastPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.End)
        Me.btnstLastPg.Name = "btnstLastPg"
        '
        'btnstSingle
        '
        Me.btnstSingle.Caption = "t"
        Me.btnstSingle.Glyph = CType(resources.GetObject("btnstSingle.Glyph"), System.Drawing.Image)
        Me.btnstSingle.Id = 149
        Me.btnstSingle.Name = "btnstSingle"
        '
        'btnstcontinuous
        '
        Me.btnstcontinuous.Caption = "r"
        Me.btnstcontinuous.Glyph = CType(resources.GetObject("btnstcontinuous.Glyph"), System.Drawing.Image)
        Me.btnstcontinuous.Id = 150
        Me.btnstcontinuous.Name = "btnstcontinuous"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.Id = 152
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem2.Width = 32
        '
        'barTools
        '
        Me.barTools.BarItemHorzIndent = 7
        Me.barTools.BarName = "Tools"
        Me.barTools.DockCol = 0
        Me.barTools.DockRow = 2
        Me.barTools.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barTools.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsnapshot), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnseltxt), New DevExpress.XtraBars.LinkPersistInfo(Me.btnpaning), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnSelectObject1, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnText1, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnInsImg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnnotes, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFileLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnhigh), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnstamp, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnShapes, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNewPage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDeletePg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnReorder), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnSplit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnMerge, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnExportJpg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnextractText)})
        Me.barTools.OptionsBar.AllowQuickCustomization = False
        Me.barTools.OptionsBar.DisableClose = True
        Me.barTools.OptionsBar.DisableCustomization = True
        Me.barTools.OptionsBar.DrawDragBorder = False
        Me.barTools.Text = "Tools"
        '
        'tbtnsnapshot
        '
        Me.tbtnsnapshot.Caption = "d"
        Me.tbtnsnapshot.Glyph = CType(resources.GetObject("tbtnsnapshot.Glyph"), System.Drawing.Image)
        Me.tbtnsnapshot.Hint = "Snapshot"
        Me.tbtnsnapshot.Id = 182
        Me.tbtnsnapshot.Name = "tbtnsnapshot"
        '
        'tbtnseltxt
        '
        Me.tbtnseltxt.Caption = "f"
        Me.tbtnseltxt.Glyph = CType(resources.GetObject("tbtnseltxt.Glyph"), System.Drawing.Image)
        Me.tbtnseltxt.Hint = "Select Text"
        Me.tbtnseltxt.Id = 136
        Me.tbtnseltxt.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E)
        Me.tbtnseltxt.Name = "tbtnseltxt"
        '
        'btnpaning
        '
        Me.btnpaning.Caption = "btn"
        Me.btnpaning.Glyph = CType(resources.GetObject("btnpaning.Glyph"), System.Drawing.Image)
        Me.btnpaning.Hint = "Hand Tool"
        Me.btnpaning.Id = 142
        Me.btnpaning.Name = "btnpaning"
        '
        'tbtnSelectObject1
        '
        Me.tbtnSelectObject1.Caption = "Edit "
        Me.tbtnSelectObject1.Glyph = CType(resources.GetObject("tbtnSelectObject1.Glyph"), System.Drawing.Image)
        Me.tbtnSelectObject1.Hint = "Edit Object"
        Me.tbtnSelectObject1.Id = 158
        Me.tbtnSelectObject1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)
        Me.tbtnSelectObject1.Name = "tbtnSelectObject1"
        '
        'tbtnText1
        '
        Me.tbtnText1.Caption = "Text"
        Me.tbtnText1.Glyph = CType(resources.GetObject("tbtnText1.Glyph"), System.Drawing.Image)
        Me.tbtnText1.Hint = "Insert or Edit Text"
        Me.tbtnText1.Id = 157
        Me.tbtnText1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T)
        Me.tbtnText1.Name = "tbtnText1"
        '
        'tbtnInsImg
        '
        Me.tbtnInsImg.Caption = "s"
        Me.tbtnInsImg.Glyph = CType(resources.GetObject("tbtnInsImg.Glyph"), System.Drawing.Image)
        Me.tbtnInsImg.Hint = "Insert Image"
        Me.tbtnInsImg.Id = 135
        Me.tbtnInsImg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G)
        Me.tbtnInsImg.Name = "tbtnInsImg"
        '
        'tbtnnotes
        '
        Me.tbtnnotes.Caption = "d"
        Me.tbtnnotes.Glyph = CType(resources.GetObject("tbtnnotes.Glyph"), System.Drawing.Image)
        Me.tbtnnotes.Hint = "Notes"
        Me.tbtnnotes.Id = 106
        Me.tbtnnotes.Name = "tbtnnotes"
        '
        'tbtnFileLink
        '
        Me.tbtnFileLink.Glyph = CType(resources.GetObject("tbtnFileLink.Glyph"), System.Drawing.Image)
        Me.tbtnFileLink.Hint = "Link"
        Me.tbtnFileLink.Id = 134
        Me.tbtnFileLink.Name = "tbtnFileLink"
        Me.tbtnFileLink.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnhigh
        '
        Me.tbtnhigh.Caption = "g"
        Me.tbtnhigh.Glyph = CType(resources.GetObject("tbtnhigh.Glyph"), System.Drawing.Image)
        Me.tbtnhigh.Hint = "Highlight"
        Me.tbtnhigh.Id = 166
        Me.tbtnhigh.Name = "tbtnhigh"
        '
        'tbtnstamp
        '
        Me.tbtnstamp.Caption = "Stamp"
        Me.tbtnstamp.Glyph = CType(resources.GetObject("tbtnstamp.Glyph"), System.Drawing.Image)
        Me.tbtnstamp.Hint = "Stamp"
        Me.tbtnstamp.Id = 112
        Me.tbtnstamp.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstamppstatic), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampdynamic), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampcustom)})
        Me.tbtnstamp.Name = "tbtnstamp"
        '
        'tbtnstamppstatic
        '
        Me.tbtnstamppstatic.Caption = "Static"
        Me.tbtnstamppstatic.Id = 113
        Me.tbtnstamppstatic.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampAprvd), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampcom), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampconf), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampdrft), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampFinal), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampforcom), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstamppubr), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampinfo), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampntaprv), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampntpub), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstamppre), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampvoid)})
        Me.tbtnstamppstatic.Name = "tbtnstamppstatic"
        '
        'tbtnstampAprvd
        '
        Me.tbtnstampAprvd.Caption = "Approved"
        Me.tbtnstampAprvd.Id = 116
        Me.tbtnstampAprvd.Name = "tbtnstampAprvd"
        '
        'tbtnstampcom
        '
        Me.tbtnstampcom.Caption = "Complete"
        Me.tbtnstampcom.Id = 117
        Me.tbtnstampcom.Name = "tbtnstampcom"
        '
        'tbtnstampconf
        '
        Me.tbtnstampconf.Caption = "Confidential"
        Me.tbtnstampconf.Id = 118
        Me.tbtnstampconf.Name = "tbtnstampconf"
        '
        'tbtnstampdrft
        '
        Me.tbtnstampdrft.Caption = "Draft"
        Me.tbtnstampdrft.Id = 119
        Me.tbtnstampdrft.Name = "tbtnstampdrft"
        '
        'tbtnstampFinal
        '
        Me.tbtnstampFinal.Caption = "Final"
        Me.tbtnstampFinal.Id = 120
        Me.tbtnstampFinal.Name = "tbtnstampFinal"
        '
        'tbtnstampforcom
        '
        Me.tbtnstampforcom.Caption = "For Comment"
        Me.tbtnstampforcom.Id = 121
        Me.tbtnstampforcom.Name = "tbtnstampforcom"
        '
        'tbtnstamppubr
        '
        Me.tbtnstamppubr.Caption = "For Public Release"
        Me.tbtnstamppubr.Id = 122
        Me.tbtnstamppubr.Name = "tbtnstamppubr"
        '
        'tbtnstampinfo
        '
        Me.tbtnstampinfo.Caption = "Information Only"
        Me.tbtnstampinfo.Id = 123
        Me.tbtnstampinfo.Name = "tbtnstampinfo"
        '
        'tbtnstampntaprv
        '
        Me.tbtnstampntaprv.Caption = "Not Approved"
        Me.tbtnstampntaprv.Id = 124
        Me.tbtnstampntaprv.Name = "tbtnstampntaprv"
        '
        'tbtnstampntpub
        '
        Me.tbtnstampntpub.Caption = "Not For Public Release"
        Me.tbtnstampntpub.Id = 125
        Me.tbtnstampntpub.Name = "tbtnstampntpub"
        '
        'tbtnstamppre
        '
        Me.tbtnstamppre.Caption = "Preliminary Results"
        Me.tbtnstamppre.Id = 126
        Me.tbtnstamppre.Name = "tbtnstamppre"
        '
        'tbtnstampvoid
        '
        Me.tbtnstampvoid.Caption = "Void"
        Me.tbtnstampvoid.Id = 127
        Me.tbtnstampvoid.Name = "tbtnstampvoid"
        '
        'tbtnstampdynamic
        '
        Me.tbtnstampdynamic.Caption = "Dynamic"
        Me.tbtnstampdynamic.Id = 115
        Me.tbtnstampdynamic.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampdyn_rvsd), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampdynaprvd), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampDyn_conf), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampdyn_rcvd), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnstampDyn_rvwd)})
        Me.tbtnstampdynamic.Name = "tbtnstampdynamic"
        '
        'tbtnstampdyn_rvsd
        '
        Me.tbtnstampdyn_rvsd.Caption = "Revised at {0}"
        Me.tbtnstampdyn_rvsd.Id = 128
        Me.tbtnstampdyn_rvsd.Name = "tbtnstampdyn_rvsd"
        '
        'tbtnstampdynaprvd
        '
        Me.tbtnstampdynaprvd.Caption = "Approved by {0} at {1}"
        Me.tbtnstampdynaprvd.Id = 129
        Me.tbtnstampdynaprvd.Name = "tbtnstampdynaprvd"
        '
        'tbtnstampDyn_conf
        '
        Me.tbtnstampDyn_conf.Caption = "{0} Confidential"
        Me.tbtnstampDyn_conf.Id = 130
        Me.tbtnstampDyn_conf.Name = "tbtnstampDyn_conf"
        '
        'tbtnstampdyn_rcvd
        '
        Me.tbtnstampdyn_rcvd.Caption = "Received by {0} at {1}"
        Me.tbtnstampdyn_rcvd.Id = 131
        Me.tbtnstampdyn_rcvd.Name = "tbtnstampdyn_rcvd"
        '
        'tbtnstampDyn_rvwd
        '
        Me.tbtnstampDyn_rvwd.Caption = "Reviewed by {0} at {1}"
        Me.tbtnstampDyn_rvwd.Id = 132
        Me.tbtnstampDyn_rvwd.Name = "tbtnstampDyn_rvwd"
        '
        'tbtnstampcustom
        '
        Me.tbtnstampcustom.Caption = "Custom"
        Me.tbtnstampcustom.Id = 114
        Me.tbtnstampcustom.Name = "tbtnstampcustom"
        '
        'tbtnShapes
        '
        Me.tbtnShapes.Caption = "Shapes"
        Me.tbtnShapes.Glyph = CType(resources.GetObject("tbtnShapes.Glyph"), System.Drawing.Image)
        Me.tbtnShapes.Hint = "Shapes"
        Me.tbtnShapes.Id = 133
        Me.tbtnShapes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEllipse), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRectangle), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnBezier), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLine)})
        Me.tbtnShapes.Name = "tbtnShapes"
        '
        'tbtnEllipse
        '
        Me.tbtnEllipse.Caption = "Ellipse"
        Me.tbtnEllipse.Glyph = CType(resources.GetObject("tbtnEllipse.Glyph"), System.Drawing.Image)
        Me.tbtnEllipse.Id = 138
        Me.tbtnEllipse.Name = "tbtnEllipse"
        '
        'tbtnRectangle
        '
        Me.tbtnRectangle.Caption = "Rectangle"
        Me.tbtnRectangle.Glyph = CType(resources.GetObject("tbtnRectangle.Glyph"), System.Drawing.Image)
        Me.tbtnRectangle.Id = 139
        Me.tbtnRectangle.Name = "tbtnRectangle"
        '
        'tbtnBezier
        '
        Me.tbtnBezier.Caption = "Bezier"
        Me.tbtnBezier.Glyph = CType(resources.GetObject("tbtnBezier.Glyph"), System.Drawing.Image)
        Me.tbtnBezier.Id = 140
        Me.tbtnBezier.Name = "tbtnBezier"
        '
        'tbtnLine
        '
        Me.tbtnLine.Caption = "Line"
        Me.tbtnLine.Glyph = CType(resources.GetObject("tbtnLine.Glyph"), System.Drawing.Image)
        Me.tbtnLine.Id = 141
        Me.tbtnLine.Name = "tbtnLine"
        '
        'tbtnNewPage
        '
        Me.tbtnNewPage.Caption = "d"
        Me.tbtnNewPage.Glyph = CType(resources.GetObject("tbtnNewPage.Glyph"), System.Drawing.Image)
        Me.tbtnNewPage.Hint = "New Page"
        Me.tbtnNewPage.Id = 171
        Me.tbtnNewPage.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N)
        Me.tbtnNewPage.Name = "tbtnNewPage"
        '
        'tbtnDeletePg
        '
        Me.tbtnDeletePg.Caption = "d"
        Me.tbtnDeletePg.Glyph = CType(resources.GetObject("tbtnDeletePg.Glyph"), System.Drawing.Image)
        Me.tbtnDeletePg.Hint = "Delete Page"
        Me.tbtnDeletePg.Id = 176
        Me.tbtnDeletePg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D)
        Me.tbtnDeletePg.Name = "tbtnDeletePg"
        '
        'tbtnReorder
        '
        Me.tbtnReorder.Caption = "d"
        Me.tbtnReorder.Glyph = CType(resources.GetObject("tbtnReorder.Glyph"), System.Drawing.Image)
        Me.tbtnReorder.Hint = "Reorder Pages"
        Me.tbtnReorder.Id = 174
        Me.tbtnReorder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R)
        Me.tbtnReorder.Name = "tbtnReorder"
        '
        'tbtnSplit
        '
        Me.tbtnSplit.Caption = "Split"
        Me.tbtnSplit.Glyph = CType(resources.GetObject("tbtnSplit.Glyph"), System.Drawing.Image)
        Me.tbtnSplit.Hint = "Split File/Extract Pages"
        Me.tbtnSplit.Id = 170
        Me.tbtnSplit.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
        Me.tbtnSplit.Name = "tbtnSplit"
        '
        'tbtnMerge
        '
        Me.tbtnMerge.Caption = "Merge"
        Me.tbtnMerge.Glyph = CType(resources.GetObject("tbtnMerge.Glyph"), System.Drawing.Image)
        Me.tbtnMerge.Hint = "Merge/Append Files"
        Me.tbtnMerge.Id = 173
        Me.tbtnMerge.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M)
        Me.tbtnMerge.Name = "tbtnMerge"
        '
        'tbtnExportJpg
        '
        Me.tbtnExportJpg.Caption = "d"
        Me.tbtnExportJpg.Glyph = CType(resources.GetObject("tbtnExportJpg.Glyph"), System.Drawing.Image)
        Me.tbtnExportJpg.Hint = "Export as Image"
        Me.tbtnExportJpg.Id = 175
        Me.tbtnExportJpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I)
        Me.tbtnExportJpg.Name = "tbtnExportJpg"
        '
        'tbtnextractText
        '
        Me.tbtnextractText.Caption = "d"
        Me.tbtnextractText.Glyph = CType(resources.GetObject("tbtnextractText.Glyph"), System.Drawing.Image)
        Me.tbtnextractText.Hint = "Extract Text"
        Me.tbtnextractText.Id = 177
        Me.tbtnextractText.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H)
        Me.tbtnextractText.Name = "tbtnextractText"
        Me.tbtnextractText.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'barProp
        '
        Me.barProp.BarName = "barProp"
        Me.barProp.DockCol = 0
        Me.barProp.DockRow = 0
        Me.barProp.DockStyle = DevExpress.XtraBars.BarDockStyle.Right
        Me.barProp.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnprop1)})
        Me.barProp.OptionsBar.AllowQuickCustomization = False
        Me.barProp.OptionsBar.DisableClose = True
        Me.barProp.OptionsBar.DisableCustomization = True
        Me.barProp.OptionsBar.DrawDragBorder = False
        Me.barProp.OptionsBar.UseWholeRow = True
        Me.barProp.Text = "barProp"
        '
        'btnprop1
        '
        Me.btnprop1.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btnprop1.Caption = "   Properties"
        Me.btnprop1.Enabled = False
        Me.btnprop1.Id = 164
        Me.btnprop1.Name = "btnprop1"
        '
        'BarSubItem6
        '
        Me.BarSubItem6.Caption = "Properties"
        Me.BarSubItem6.Id = 7
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Static"
        Me.BarSubItem2.Id = 42
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem9), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem10), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem11)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "Approved"
        Me.BarButtonItem9.Id = 46
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "Complete"
        Me.BarButtonItem10.Id = 47
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "Confidential"
        Me.BarButtonItem11.Id = 48
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "BarSubItem3"
        Me.BarSubItem3.Id = 44
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "Static"
        Me.BarButtonItem12.Id = 49
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "BarCheckItem1"
        Me.BarCheckItem1.Id = 68
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'tbtndelete
        '
        Me.tbtndelete.Caption = "b"
        Me.tbtndelete.Glyph = CType(resources.GetObject("tbtndelete.Glyph"), System.Drawing.Image)
        Me.tbtndelete.Hint = "Delete"
        Me.tbtndelete.Id = 84
        Me.tbtndelete.Name = "tbtndelete"
        '
        'tbtnselecttext
        '
        Me.tbtnselecttext.Caption = "s"
        Me.tbtnselecttext.Glyph = CType(resources.GetObject("tbtnselecttext.Glyph"), System.Drawing.Image)
        Me.tbtnselecttext.Hint = "Select Text"
        Me.tbtnselecttext.Id = 89
        Me.tbtnselecttext.Name = "tbtnselecttext"
        '
        'tbtnselectObject
        '
        Me.tbtnselectObject.Caption = "s"
        Me.tbtnselectObject.Glyph = CType(resources.GetObject("tbtnselectObject.Glyph"), System.Drawing.Image)
        Me.tbtnselectObject.Hint = "Select Object"
        Me.tbtnselectObject.Id = 90
        Me.tbtnselectObject.Name = "tbtnselectObject"
        '
        'tbtnzoomout
        '
        Me.tbtnzoomout.Caption = "z"
        Me.tbtnzoomout.Glyph = CType(resources.GetObject("tbtnzoomout.Glyph"), System.Drawing.Image)
        Me.tbtnzoomout.Hint = "ZoomOut"
        Me.tbtnzoomout.Id = 95
        Me.tbtnzoomout.Name = "tbtnzoomout"
        '
        'bstpageno
        '
        Me.bstpageno.Caption = "Page: "
        Me.bstpageno.Edit = Me.RepositoryItemTextEdit1
        Me.bstpageno.EditValue = "Page: "
        Me.bstpageno.Id = 101
        Me.bstpageno.Name = "bstpageno"
        Me.bstpageno.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'tbtnSingle
        '
        Me.tbtnSingle.Caption = "p"
        Me.tbtnSingle.Glyph = CType(resources.GetObject("tbtnSingle.Glyph"), System.Drawing.Image)
        Me.tbtnSingle.Id = 104
        Me.tbtnSingle.Name = "tbtnSingle"
        '
        'tbtncontinuous
        '
        Me.tbtncontinuous.Caption = "t"
        Me.tbtncontinuous.Glyph = CType(resources.GetObject("tbtncontinuous.Glyph"), System.Drawing.Image)
        Me.tbtncontinuous.Id = 105
        Me.tbtncontinuous.Name = "tbtncontinuous"
        '
        'tbtnHighlight
        '
        Me.tbtnHighlight.Caption = "d"
        Me.tbtnHighlight.Glyph = CType(resources.GetObject("tbtnHighlight.Glyph"), System.Drawing.Image)
        Me.tbtnHighlight.Id = 107
        Me.tbtnHighlight.Name = "tbtnHighlight"
        '
        'tbtnzoomout1
        '
        Me.tbtnzoomout1.Caption = "BarButtonItem2"
        Me.tbtnzoomout1.Id = 108
        Me.tbtnzoomout1.Name = "tbtnzoomout1"
        '
        'tbtntext
        '
        Me.tbtntext.Caption = "d"
        Me.tbtntext.Glyph = CType(resources.GetObject("tbtntext.Glyph"), System.Drawing.Image)
        Me.tbtntext.Id = 111
        Me.tbtntext.Name = "tbtntext"
        '
        'tbtnselectObj
        '
        Me.tbtnselectObj.Caption = "d"
        Me.tbtnselectObj.Glyph = CType(resources.GetObject("tbtnselectObj.Glyph"), System.Drawing.Image)
        Me.tbtnselectObj.Hint = "Select Object"
        Me.tbtnselectObj.Id = 137
        Me.tbtnselectObj.Name = "tbtnselectObj"
        '
        'tbtnhighlt
        '
        Me.tbtnhighlt.Caption = "b"
        Me.tbtnhighlt.Glyph = CType(resources.GetObject("tbtnhighlt.Glyph"), System.Drawing.Image)
        Me.tbtnhighlt.Id = 154
        Me.tbtnhighlt.Name = "tbtnhighlt"
        '
        'btnshapes
        '
        Me.btnshapes.Caption = "d"
        Me.btnshapes.Glyph = CType(resources.GetObject("btnshapes.Glyph"), System.Drawing.Image)
        Me.btnshapes.Id = 155
        Me.btnshapes.Name = "btnshapes"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 156
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "v"
        Me.BarButtonItem2.Id = 160
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "f"
        Me.BarButtonItem3.Id = 161
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "s"
        Me.BarButtonItem4.Id = 162
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'btnProp
        '
        Me.btnProp.Caption = "Properties"
        Me.btnProp.Id = 163
        Me.btnProp.Name = "btnProp"
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem3.Caption = "                                                            "
        Me.BarStaticItem3.Id = 167
        Me.BarStaticItem3.Name = "BarStaticItem3"
        Me.BarStaticItem3.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'tbtnCheckIn
        '
        Me.tbtnCheckIn.Caption = "CheckIn"
        Me.tbtnCheckIn.Id = 168
        Me.tbtnCheckIn.Name = "tbtnCheckIn"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "BarButtonItem8"
        Me.BarButtonItem8.Id = 172
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'btnbookmark
        '
        Me.btnbookmark.Caption = "bookmark"
        Me.btnbookmark.Id = 180
        Me.btnbookmark.Name = "btnbookmark"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "BarButtonItem6"
        Me.BarButtonItem6.Id = 194
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'sfd1
        '
        Me.sfd1.Filter = """PDF Files (*.pdf)|*.pdf"""
        '
        'fldimage
        '
        Me.fldimage.FileName = "OpenFileDialog1"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlaxvspdfedit1)
        Me.pnlMain.Controls.Add(Me.pnlproperty)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 81)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1001, 559)
        Me.pnlMain.TabIndex = 7
        '
        'pnlaxvspdfedit1
        '
        Me.pnlaxvspdfedit1.AutoScroll = True
        Me.pnlaxvspdfedit1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlaxvspdfedit1.Controls.Add(Me.AxVSPDFEdit1)
        Me.pnlaxvspdfedit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlaxvspdfedit1.Location = New System.Drawing.Point(0, 0)
        Me.pnlaxvspdfedit1.Name = "pnlaxvspdfedit1"
        Me.pnlaxvspdfedit1.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlaxvspdfedit1.Size = New System.Drawing.Size(821, 559)
        Me.pnlaxvspdfedit1.TabIndex = 0
        '
        'AxVSPDFEdit1
        '
        Me.AxVSPDFEdit1.Location = New System.Drawing.Point(5, 5)
        Me.AxVSPDFEdit1.Name = "AxVSPDFEdit1"
        Me.AxVSPDFEdit1.OcxState = CType(resources.GetObject("AxVSPDFEdit1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVSPDFEdit1.Size = New System.Drawing.Size(811, 545)
        Me.AxVSPDFEdit1.TabIndex = 8
        Me.AxVSPDFEdit1.TabStop = False
        Me.AxVSPDFEdit1.Visible = False
        '
        'pnlproperty
        '
        Me.pnlproperty.AutoScroll = True
        Me.pnlproperty.BackColor = System.Drawing.Color.Transparent
        Me.pnlproperty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlproperty.Controls.Add(Me.Panel2)
        Me.pnlproperty.Controls.Add(Me.PanelControl1)
        Me.pnlproperty.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlproperty.Location = New System.Drawing.Point(821, 0)
        Me.pnlproperty.Name = "pnlproperty"
        Me.pnlproperty.Size = New System.Drawing.Size(180, 559)
        Me.pnlproperty.TabIndex = 15
        Me.pnlproperty.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnclose)
        Me.Panel2.Controls.Add(Me.lblProp)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(175, 20)
        Me.Panel2.TabIndex = 0
        '
        'btnclose
        '
        Me.btnclose.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.btnclose.Appearance.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnclose.Appearance.Options.UseBackColor = True
        Me.btnclose.Appearance.Options.UseForeColor = True
        Me.btnclose.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnclose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnclose.Location = New System.Drawing.Point(155, 0)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(18, 18)
        Me.btnclose.TabIndex = 0
        Me.btnclose.Text = "X"
        '
        'lblProp
        '
        Me.lblProp.AutoSize = True
        Me.lblProp.BackColor = System.Drawing.Color.Transparent
        Me.lblProp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProp.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblProp.Location = New System.Drawing.Point(7, 3)
        Me.lblProp.Name = "lblProp"
        Me.lblProp.Size = New System.Drawing.Size(80, 16)
        Me.lblProp.TabIndex = 1
        Me.lblProp.Text = "Properties"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.grpobject)
        Me.PanelControl1.Controls.Add(Me.grpsize)
        Me.PanelControl1.Controls.Add(Me.grplocation)
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(178, 555)
        Me.PanelControl1.TabIndex = 4
        Me.PanelControl1.Text = "PanelControl1"
        '
        'grpobject
        '
        Me.grpobject.Controls.Add(Me.txtappcontents)
        Me.grpobject.Controls.Add(Me.txtsubject)
        Me.grpobject.Controls.Add(Me.txttitle)
        Me.grpobject.Controls.Add(Me.lblnticon)
        Me.grpobject.Controls.Add(Me.lstnticon)
        Me.grpobject.Controls.Add(Me.btnapply)
        Me.grpobject.Controls.Add(Me.clrflclr)
        Me.grpobject.Controls.Add(Me.btnImgFrmFile)
        Me.grpobject.Controls.Add(Me.lblFlClr)
        Me.grpobject.Controls.Add(Me.spnPenWd)
        Me.grpobject.Controls.Add(Me.btnfontstyle)
        Me.grpobject.Controls.Add(Me.clrpnclr)
        Me.grpobject.Controls.Add(Me.lblpnclr)
        Me.grpobject.Controls.Add(Me.lblpnwd)
        Me.grpobject.Controls.Add(Me.lblfont)
        Me.grpobject.Controls.Add(Me.lblanncontent)
        Me.grpobject.Controls.Add(Me.lbltitle)
        Me.grpobject.Controls.Add(Me.lblsub)
        Me.grpobject.Controls.Add(Me.lblimage)
        Me.grpobject.Controls.Add(Me.lbltxtchrspac)
        Me.grpobject.Controls.Add(Me.spnchrspc)
        Me.grpobject.Location = New System.Drawing.Point(6, 207)
        Me.grpobject.Name = "grpobject"
        Me.grpobject.Size = New System.Drawing.Size(162, 340)
        Me.grpobject.TabIndex = 2
        Me.grpobject.Text = "Object"
        '
        'txtappcontents
        '
        Me.txtappcontents.Location = New System.Drawing.Point(62, 239)
        Me.txtappcontents.Name = "txtappcontents"
        Me.txtappcontents.Size = New System.Drawing.Size(95, 83)
        Me.txtappcontents.TabIndex = 46
        '
        'txtsubject
        '
        Me.txtsubject.Location = New System.Drawing.Point(59, 203)
        Me.txtsubject.Name = "txtsubject"
        Me.txtsubject.Size = New System.Drawing.Size(100, 20)
        Me.txtsubject.TabIndex = 13
        '
        'txttitle
        '
        Me.txttitle.Location = New System.Drawing.Point(55, 170)
        Me.txttitle.Name = "txttitle"
        Me.txttitle.Size = New System.Drawing.Size(100, 20)
        Me.txttitle.TabIndex = 11
        '
        'lblnticon
        '
        Me.lblnticon.AutoSize = True
        Me.lblnticon.Location = New System.Drawing.Point(44, 367)
        Me.lblnticon.Name = "lblnticon"
        Me.lblnticon.Size = New System.Drawing.Size(32, 13)
        Me.lblnticon.TabIndex = 20
        Me.lblnticon.Text = "Icon:"
        '
        'lstnticon
        '
        Me.lstnticon.Appearance.BackColor = System.Drawing.Color.White
        Me.lstnticon.Appearance.Options.UseBackColor = True
        Me.lstnticon.Items.AddRange(New Object() {"Comment", "Help", "Insert", "Key", "NewParagraph", "Note", "Paragraph"})
        Me.lstnticon.Location = New System.Drawing.Point(96, 356)
        Me.lstnticon.Name = "lstnticon"
        Me.lstnticon.Size = New System.Drawing.Size(95, 120)
        Me.lstnticon.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstnticon.TabIndex = 19
        '
        'btnapply
        '
        Me.btnapply.Location = New System.Drawing.Point(250, 250)
        Me.btnapply.Name = "btnapply"
        Me.btnapply.Size = New System.Drawing.Size(60, 23)
        Me.btnapply.TabIndex = 45
        Me.btnapply.Text = "Apply"
        '
        'clrflclr
        '
        Me.clrflclr.EditValue = System.Drawing.Color.Empty
        Me.clrflclr.Location = New System.Drawing.Point(67, 77)
        Me.clrflclr.Name = "clrflclr"
        Me.clrflclr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.clrflclr.Properties.CustomColors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        Me.clrflclr.Size = New System.Drawing.Size(87, 20)
        Me.clrflclr.TabIndex = 5
        '
        'btnImgFrmFile
        '
        Me.btnImgFrmFile.Location = New System.Drawing.Point(11, 288)
        Me.btnImgFrmFile.Name = "btnImgFrmFile"
        Me.btnImgFrmFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnImgFrmFile.Size = New System.Drawing.Size(144, 20)
        Me.btnImgFrmFile.TabIndex = 17
        '
        'lblFlClr
        '
        Me.lblFlClr.AutoSize = True
        Me.lblFlClr.Location = New System.Drawing.Point(5, 81)
        Me.lblFlClr.Name = "lblFlClr"
        Me.lblFlClr.Size = New System.Drawing.Size(51, 13)
        Me.lblFlClr.TabIndex = 4
        Me.lblFlClr.Text = "Fill Color:"
        '
        'spnPenWd
        '
        Me.spnPenWd.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnPenWd.Location = New System.Drawing.Point(67, 19)
        Me.spnPenWd.Name = "spnPenWd"
        Me.spnPenWd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnPenWd.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnPenWd.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnPenWd.Properties.IsFloatValue = False
        Me.spnPenWd.Properties.Mask.EditMask = "N00"
        Me.spnPenWd.Size = New System.Drawing.Size(87, 20)
        Me.spnPenWd.TabIndex = 1
        '
        'btnfontstyle
        '
        Me.btnfontstyle.Location = New System.Drawing.Point(45, 110)
        Me.btnfontstyle.Name = "btnfontstyle"
        Me.btnfontstyle.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnfontstyle.Size = New System.Drawing.Size(109, 20)
        Me.btnfontstyle.TabIndex = 7
        '
        'clrpnclr
        '
        Me.clrpnclr.EditValue = System.Drawing.Color.Empty
        Me.clrpnclr.Location = New System.Drawing.Point(67, 48)
        Me.clrpnclr.Name = "clrpnclr"
        Me.clrpnclr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.clrpnclr.Size = New System.Drawing.Size(87, 20)
        Me.clrpnclr.TabIndex = 3
        '
        'lblpnclr
        '
        Me.lblpnclr.AutoSize = True
        Me.lblpnclr.Location = New System.Drawing.Point(5, 52)
        Me.lblpnclr.Name = "lblpnclr"
        Me.lblpnclr.Size = New System.Drawing.Size(57, 13)
        Me.lblpnclr.TabIndex = 2
        Me.lblpnclr.Text = "Pen Color:"
        '
        'lblpnwd
        '
        Me.lblpnwd.AutoSize = True
        Me.lblpnwd.Location = New System.Drawing.Point(5, 23)
        Me.lblpnwd.Name = "lblpnwd"
        Me.lblpnwd.Size = New System.Drawing.Size(60, 13)
        Me.lblpnwd.TabIndex = 0
        Me.lblpnwd.Text = "Pen Width:"
        '
        'lblfont
        '
        Me.lblfont.AutoSize = True
        Me.lblfont.Location = New System.Drawing.Point(6, 113)
        Me.lblfont.Name = "lblfont"
        Me.lblfont.Size = New System.Drawing.Size(33, 13)
        Me.lblfont.TabIndex = 6
        Me.lblfont.Text = "Font:"
        '
        'lblanncontent
        '
        Me.lblanncontent.AutoSize = True
        Me.lblanncontent.Location = New System.Drawing.Point(6, 242)
        Me.lblanncontent.Name = "lblanncontent"
        Me.lblanncontent.Size = New System.Drawing.Size(53, 13)
        Me.lblanncontent.TabIndex = 14
        Me.lblanncontent.Text = "Content: "
        '
        'lbltitle
        '
        Me.lbltitle.AutoSize = True
        Me.lbltitle.Location = New System.Drawing.Point(6, 173)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(31, 13)
        Me.lbltitle.TabIndex = 10
        Me.lbltitle.Text = "Title:"
        '
        'lblsub
        '
        Me.lblsub.AutoSize = True
        Me.lblsub.Location = New System.Drawing.Point(6, 206)
        Me.lblsub.Name = "lblsub"
        Me.lblsub.Size = New System.Drawing.Size(47, 13)
        Me.lblsub.TabIndex = 12
        Me.lblsub.Text = "Subject:"
        '
        'lblimage
        '
        Me.lblimage.AutoSize = True
        Me.lblimage.Location = New System.Drawing.Point(6, 324)
        Me.lblimage.Name = "lblimage"
        Me.lblimage.Size = New System.Drawing.Size(87, 13)
        Me.lblimage.TabIndex = 18
        Me.lblimage.Text = "Image From File:"
        '
        'lbltxtchrspac
        '
        Me.lbltxtchrspac.AutoSize = True
        Me.lbltxtchrspac.Location = New System.Drawing.Point(5, 145)
        Me.lbltxtchrspac.Name = "lbltxtchrspac"
        Me.lbltxtchrspac.Size = New System.Drawing.Size(74, 13)
        Me.lbltxtchrspac.TabIndex = 8
        Me.lbltxtchrspac.Text = "Char Spacing:"
        '
        'spnchrspc
        '
        Me.spnchrspc.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnchrspc.Location = New System.Drawing.Point(79, 142)
        Me.spnchrspc.Name = "spnchrspc"
        Me.spnchrspc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnchrspc.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnchrspc.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnchrspc.Properties.IsFloatValue = False
        Me.spnchrspc.Properties.Mask.EditMask = "N00"
        Me.spnchrspc.Size = New System.Drawing.Size(75, 20)
        Me.spnchrspc.TabIndex = 9
        '
        'grpsize
        '
        Me.grpsize.Controls.Add(Me.spnwd)
        Me.grpsize.Controls.Add(Me.spnht)
        Me.grpsize.Controls.Add(Me.lblWd)
        Me.grpsize.Controls.Add(Me.lblHt)
        Me.grpsize.Location = New System.Drawing.Point(7, 116)
        Me.grpsize.Name = "grpsize"
        Me.grpsize.Size = New System.Drawing.Size(162, 84)
        Me.grpsize.TabIndex = 1
        Me.grpsize.Text = "Size"
        '
        'spnwd
        '
        Me.spnwd.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnwd.Location = New System.Drawing.Point(61, 55)
        Me.spnwd.Name = "spnwd"
        Me.spnwd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnwd.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnwd.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnwd.Properties.IsFloatValue = False
        Me.spnwd.Properties.Mask.EditMask = "N00"
        Me.spnwd.Size = New System.Drawing.Size(85, 20)
        Me.spnwd.TabIndex = 3
        '
        'spnht
        '
        Me.spnht.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnht.Location = New System.Drawing.Point(61, 26)
        Me.spnht.Name = "spnht"
        Me.spnht.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnht.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnht.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnht.Properties.IsFloatValue = False
        Me.spnht.Properties.Mask.EditMask = "N00"
        Me.spnht.Size = New System.Drawing.Size(85, 20)
        Me.spnht.TabIndex = 1
        '
        'lblWd
        '
        Me.lblWd.AutoSize = True
        Me.lblWd.Location = New System.Drawing.Point(17, 58)
        Me.lblWd.Name = "lblWd"
        Me.lblWd.Size = New System.Drawing.Size(39, 13)
        Me.lblWd.TabIndex = 2
        Me.lblWd.Text = "Width:"
        '
        'lblHt
        '
        Me.lblHt.AutoSize = True
        Me.lblHt.Location = New System.Drawing.Point(17, 29)
        Me.lblHt.Name = "lblHt"
        Me.lblHt.Size = New System.Drawing.Size(42, 13)
        Me.lblHt.TabIndex = 0
        Me.lblHt.Text = "Height:"
        '
        'grplocation
        '
        Me.grplocation.Controls.Add(Me.spnY)
        Me.grplocation.Controls.Add(Me.spnx)
        Me.grplocation.Controls.Add(Me.lbly)
        Me.grplocation.Controls.Add(Me.lblx)
        Me.grplocation.Location = New System.Drawing.Point(7, 26)
        Me.grplocation.Name = "grplocation"
        Me.grplocation.Size = New System.Drawing.Size(162, 84)
        Me.grplocation.TabIndex = 0
        Me.grplocation.Text = "Location"
        '
        'spnY
        '
        Me.spnY.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnY.Location = New System.Drawing.Point(61, 54)
        Me.spnY.Name = "spnY"
        Me.spnY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnY.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnY.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnY.Properties.IsFloatValue = False
        Me.spnY.Properties.Mask.EditMask = "N00"
        Me.spnY.Size = New System.Drawing.Size(85, 20)
        Me.spnY.TabIndex = 3
        '
        'spnx
        '
        Me.spnx.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnx.Location = New System.Drawing.Point(61, 25)
        Me.spnx.Name = "spnx"
        Me.spnx.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnx.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnx.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnx.Properties.IsFloatValue = False
        Me.spnx.Properties.Mask.EditMask = "N00"
        Me.spnx.Size = New System.Drawing.Size(85, 20)
        Me.spnx.TabIndex = 1
        '
        'lbly
        '
        Me.lbly.AutoSize = True
        Me.lbly.Location = New System.Drawing.Point(17, 58)
        Me.lbly.Name = "lbly"
        Me.lbly.Size = New System.Drawing.Size(17, 13)
        Me.lbly.TabIndex = 2
        Me.lbly.Text = "Y:"
        '
        'lblx
        '
        Me.lblx.AutoSize = True
        Me.lblx.Location = New System.Drawing.Point(17, 29)
        Me.lblx.Name = "lblx"
        Me.lblx.Size = New System.Drawing.Size(17, 13)
        Me.lblx.TabIndex = 0
        Me.lblx.Text = "X:"
        '
        'frmPdfEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 670)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPdfEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Docsvault PDF Editor "
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlaxvspdfedit1.ResumeLayout(False)
        CType(Me.AxVSPDFEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlproperty.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.grpobject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpobject.ResumeLayout(False)
        Me.grpobject.PerformLayout()
        CType(Me.txtappcontents.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txttitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstnticon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clrflclr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnImgFrmFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnPenWd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnfontstyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clrpnclr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnchrspc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpsize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpsize.ResumeLayout(False)
        Me.grpsize.PerformLayout()
        CType(Me.spnwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnht.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grplocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grplocation.ResumeLayout(False)
        Me.grplocation.PerformLayout()
        CType(Me.spnY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnx.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
