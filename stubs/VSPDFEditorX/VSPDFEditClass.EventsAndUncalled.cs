// Stand-in for the VSPDFEditorX ActiveX control (VSPDFEditClass), continued: the events (their handlers
// are called through a sink on the same connection point the AxHost wrapper uses), and the members of
// IVSPDFEdit that nothing in the program calls (they report that they are not in the stand-in).
using System;

namespace VSPDFEditorX
{
    public partial class VSPDFEditClass
    {
        private IVSPDFEditEvents_OnZoomChangedEventHandler OnZoomChangedHandlers;
        public event IVSPDFEditEvents_OnZoomChangedEventHandler OnZoomChanged { add { OnZoomChangedHandlers += value; } remove { OnZoomChangedHandlers -= value; } }
        private IVSPDFEditEvents_OnClickEventHandler OnClickHandlers;
        public event IVSPDFEditEvents_OnClickEventHandler OnClick { add { OnClickHandlers += value; } remove { OnClickHandlers -= value; } }
        private IVSPDFEditEvents_OnDblClickEventHandler OnDblClickHandlers;
        public event IVSPDFEditEvents_OnDblClickEventHandler OnDblClick { add { OnDblClickHandlers += value; } remove { OnDblClickHandlers -= value; } }
        private IVSPDFEditEvents_OnKeyPressEventHandler OnKeyPressHandlers;
        public event IVSPDFEditEvents_OnKeyPressEventHandler OnKeyPress { add { OnKeyPressHandlers += value; } remove { OnKeyPressHandlers -= value; } }
        private IVSPDFEditEvents_OnPageChangeEventHandler OnPageChangeHandlers;
        public event IVSPDFEditEvents_OnPageChangeEventHandler OnPageChange { add { OnPageChangeHandlers += value; } remove { OnPageChangeHandlers -= value; } }
        private IVSPDFEditEvents_OnOpenPasswordEventHandler OnOpenPasswordHandlers;
        public event IVSPDFEditEvents_OnOpenPasswordEventHandler OnOpenPassword { add { OnOpenPasswordHandlers += value; } remove { OnOpenPasswordHandlers -= value; } }
        private IVSPDFEditEvents_OnPrintProgressEventHandler OnPrintProgressHandlers;
        public event IVSPDFEditEvents_OnPrintProgressEventHandler OnPrintProgress { add { OnPrintProgressHandlers += value; } remove { OnPrintProgressHandlers -= value; } }
        private IVSPDFEditEvents_OnHyperlinkEventHandler OnHyperlinkHandlers;
        public event IVSPDFEditEvents_OnHyperlinkEventHandler OnHyperlink { add { OnHyperlinkHandlers += value; } remove { OnHyperlinkHandlers -= value; } }
        private IVSPDFEditEvents_OnContextPopupEventHandler OnContextPopupHandlers;
        public event IVSPDFEditEvents_OnContextPopupEventHandler OnContextPopup { add { OnContextPopupHandlers += value; } remove { OnContextPopupHandlers -= value; } }
        private IVSPDFEditEvents_OnSelectionChangedEventHandler OnSelectionChangedHandlers;
        public event IVSPDFEditEvents_OnSelectionChangedEventHandler OnSelectionChanged { add { OnSelectionChangedHandlers += value; } remove { OnSelectionChangedHandlers -= value; } }
        private IVSPDFEditEvents_OnCustomPaintEventHandler OnCustomPaintHandlers;
        public event IVSPDFEditEvents_OnCustomPaintEventHandler OnCustomPaint { add { OnCustomPaintHandlers += value; } remove { OnCustomPaintHandlers -= value; } }
        private IVSPDFEditEvents_OnSaveProgressEventHandler OnSaveProgressHandlers;
        public event IVSPDFEditEvents_OnSaveProgressEventHandler OnSaveProgress { add { OnSaveProgressHandlers += value; } remove { OnSaveProgressHandlers -= value; } }
        private IVSPDFEditEvents_OnLinkLoadFileEventHandler OnLinkLoadFileHandlers;
        public event IVSPDFEditEvents_OnLinkLoadFileEventHandler OnLinkLoadFile { add { OnLinkLoadFileHandlers += value; } remove { OnLinkLoadFileHandlers -= value; } }
        private IVSPDFEditEvents_OnBeforeScrollEventHandler OnBeforeScrollHandlers;
        public event IVSPDFEditEvents_OnBeforeScrollEventHandler OnBeforeScroll { add { OnBeforeScrollHandlers += value; } remove { OnBeforeScrollHandlers -= value; } }
        private IVSPDFEditEvents_OnAfterScrollEventHandler OnAfterScrollHandlers;
        public event IVSPDFEditEvents_OnAfterScrollEventHandler OnAfterScroll { add { OnAfterScrollHandlers += value; } remove { OnAfterScrollHandlers -= value; } }
        private IVSPDFEditEvents_OnSelectObjectEventHandler OnSelectObjectHandlers;
        public event IVSPDFEditEvents_OnSelectObjectEventHandler OnSelectObject { add { OnSelectObjectHandlers += value; } remove { OnSelectObjectHandlers -= value; } }
        private IVSPDFEditEvents_OnBeforeSaveDocumentEventHandler OnBeforeSaveDocumentHandlers;
        public event IVSPDFEditEvents_OnBeforeSaveDocumentEventHandler OnBeforeSaveDocument { add { OnBeforeSaveDocumentHandlers += value; } remove { OnBeforeSaveDocumentHandlers -= value; } }
        private IVSPDFEditEvents_OnPageRenderedEventHandler OnPageRenderedHandlers;
        public event IVSPDFEditEvents_OnPageRenderedEventHandler OnPageRendered { add { OnPageRenderedHandlers += value; } remove { OnPageRenderedHandlers -= value; } }
        private IVSPDFEditEvents_OnObjectPosChangedEventHandler OnObjectPosChangedHandlers;
        public event IVSPDFEditEvents_OnObjectPosChangedEventHandler OnObjectPosChanged { add { OnObjectPosChangedHandlers += value; } remove { OnObjectPosChangedHandlers -= value; } }
        private IVSPDFEditEvents_OnObjectCreatedEventHandler OnObjectCreatedHandlers;
        public event IVSPDFEditEvents_OnObjectCreatedEventHandler OnObjectCreated { add { OnObjectCreatedHandlers += value; } remove { OnObjectCreatedHandlers -= value; } }

        /// <summary>The sink through which the control's events reach handlers added to the events above.</summary>
        private sealed class DelegateSink : IVSPDFEditEvents
        {
            private readonly VSPDFEditClass owner;
            public DelegateSink(VSPDFEditClass owner) { this.owner = owner; }
            public void OnZoomChanged() { if (owner.OnZoomChangedHandlers != null) owner.OnZoomChangedHandlers(); }
            public void OnClick() { if (owner.OnClickHandlers != null) owner.OnClickHandlers(); }
            public void OnDblClick() { if (owner.OnDblClickHandlers != null) owner.OnDblClickHandlers(); }
            public void OnKeyPress(ref short Key) { if (owner.OnKeyPressHandlers != null) owner.OnKeyPressHandlers(ref Key); }
            public void OnPageChange() { if (owner.OnPageChangeHandlers != null) owner.OnPageChangeHandlers(); }
            public void OnOpenPassword(ref string Password, ref bool Cancel) { if (owner.OnOpenPasswordHandlers != null) owner.OnOpenPasswordHandlers(ref Password, ref Cancel); }
            public void OnPrintProgress(int PageNumber, int totalPages) { if (owner.OnPrintProgressHandlers != null) owner.OnPrintProgressHandlers(PageNumber, totalPages); }
            public void OnHyperlink(string linkData, ref bool Cancel) { if (owner.OnHyperlinkHandlers != null) owner.OnHyperlinkHandlers(linkData, ref Cancel); }
            public void OnContextPopup(int x, int y, ref bool Handled) { if (owner.OnContextPopupHandlers != null) owner.OnContextPopupHandlers(x, y, ref Handled); }
            public void OnSelectionChanged() { if (owner.OnSelectionChangedHandlers != null) owner.OnSelectionChangedHandlers(); }
            public void OnCustomPaint(int paintDc) { if (owner.OnCustomPaintHandlers != null) owner.OnCustomPaintHandlers(paintDc); }
            public void OnSaveProgress(int PageNumber, float Percent) { if (owner.OnSaveProgressHandlers != null) owner.OnSaveProgressHandlers(PageNumber, Percent); }
            public void OnLinkLoadFile(ref bool Handled, string pdfFileName, ref string resultFileName, ref object resultStream) { if (owner.OnLinkLoadFileHandlers != null) owner.OnLinkLoadFileHandlers(ref Handled, pdfFileName, ref resultFileName, ref resultStream); }
            public void OnBeforeScroll() { if (owner.OnBeforeScrollHandlers != null) owner.OnBeforeScrollHandlers(); }
            public void OnAfterScroll() { if (owner.OnAfterScrollHandlers != null) owner.OnAfterScrollHandlers(); }
            public void OnSelectObject(VSPDFObj Obj, ref bool CanSelect) { if (owner.OnSelectObjectHandlers != null) owner.OnSelectObjectHandlers(Obj, ref CanSelect); }
            public void OnBeforeSaveDocument() { if (owner.OnBeforeSaveDocumentHandlers != null) owner.OnBeforeSaveDocumentHandlers(); }
            public void OnPageRendered(int pageNum) { if (owner.OnPageRenderedHandlers != null) owner.OnPageRenderedHandlers(pageNum); }
            public void OnObjectPosChanged(VSPDFObj Obj) { if (owner.OnObjectPosChangedHandlers != null) owner.OnObjectPosChangedHandlers(Obj); }
            public void OnObjectCreated(VSPDFObj Obj) { if (owner.OnObjectCreatedHandlers != null) owner.OnObjectCreatedHandlers(Obj); }
        }

        private static Exception NotInStandIn(string member)
        {
            return new NotSupportedException(member + " is not in the VSPDFEditorX stand-in.");
        }

        /// <summary>
        /// Each member from here on throws NotSupportedException on every call, whatever its
        /// arguments, where the real control carries the call out.
        /// </summary>
        public virtual void NavigateVisitedBack() { throw NotInStandIn("NavigateVisitedBack"); }
        public virtual bool findTextFirst(string searchString, bool matchCase) { throw NotInStandIn("findTextFirst"); }
        public virtual bool findTextNext() { throw NotInStandIn("findTextNext"); }
        public virtual void CopySelectionToClipboard() { throw NotInStandIn("CopySelectionToClipboard"); }
        public virtual int LoadStream(object Stream, string Password) { throw NotInStandIn("LoadStream"); }
        public virtual void zoomTo(double x, double y, double Width, double Height) { throw NotInStandIn("zoomTo"); }
        public virtual void scrollTo(double x, double y) { throw NotInStandIn("scrollTo"); }
        public virtual void scroll(double dx, double dy) { throw NotInStandIn("scroll"); }
        public virtual void CopyPageToClipboard() { throw NotInStandIn("CopyPageToClipboard"); }
        public virtual bool saveGraphicToolSelectionToBitmap(string Filename) { throw NotInStandIn("saveGraphicToolSelectionToBitmap"); }
        public virtual void paintToDC(int DC, double em11, double em12, double em21, double em22, double dx, double dy) { throw NotInStandIn("paintToDC"); }
        public virtual void CreateFileAttachAnnotation() { throw NotInStandIn("CreateFileAttachAnnotation"); }
        public virtual void CreateDesignStamp(string Text) { throw NotInStandIn("CreateDesignStamp"); }
        public virtual void clientToPaper(int x, int y, ref double rx, ref double ry) { throw NotInStandIn("clientToPaper"); }
        public virtual void paperToClient(double x, double y, ref int rx, ref int ry) { throw NotInStandIn("paperToClient"); }
        public virtual void CreateLink() { throw NotInStandIn("CreateLink"); }
        public virtual void CreateRectangle() { throw NotInStandIn("CreateRectangle"); }
        public virtual void ClearUndoHistory() { throw NotInStandIn("ClearUndoHistory"); }
        public virtual void DisableUndo() { throw NotInStandIn("DisableUndo"); }
        public virtual void EnableUndo() { throw NotInStandIn("EnableUndo"); }
        public virtual void ScaleBy(int M, int D) { throw NotInStandIn("ScaleBy"); }
        public virtual bool IsVisible(double x, double y) { throw NotInStandIn("IsVisible"); }
        public virtual double FromPixels(double SrcValue) { throw NotInStandIn("FromPixels"); }
        public virtual int ToPixels(double SrcValue) { throw NotInStandIn("ToPixels"); }
        public virtual void ExitFullScreenMode() { throw NotInStandIn("ExitFullScreenMode"); }
        public virtual void EnterFullScreenMode() { throw NotInStandIn("EnterFullScreenMode"); }
        public virtual void setPaperSize(float Width, float Height) { throw NotInStandIn("setPaperSize"); }
        public virtual bool FollowNamedDest(string name) { throw NotInStandIn("FollowNamedDest"); }
        public virtual bool LoadPrinterJob(string name, bool Append) { throw NotInStandIn("LoadPrinterJob"); }
        public virtual void HidePopupWindows() { throw NotInStandIn("HidePopupWindows"); }
        public virtual void NavigateVisitedNext() { throw NotInStandIn("NavigateVisitedNext"); }
        public virtual void FollowLinkDestDict(VSPDFCoreDictObj Dict) { throw NotInStandIn("FollowLinkDestDict"); }
        public virtual void FollowLinkDest(VSPDFCoreArrayObj Dest) { throw NotInStandIn("FollowLinkDest"); }
        public virtual void setSelectionObject(VSPDFObj Obj) { throw NotInStandIn("setSelectionObject"); }
        public virtual VSPDFImageObj addImageObj() { throw NotInStandIn("addImageObj"); }
        public virtual VSPDFTextObj addTextObj() { throw NotInStandIn("addTextObj"); }
        public virtual VSPDFPathObj addPathObj() { throw NotInStandIn("addPathObj"); }
        public virtual VSPDFTextAnnotationObj addTextAnnotation(double x, double y) { throw NotInStandIn("addTextAnnotation"); }
        public virtual VSPDFStampAnnotationObj addStampAnnotation(double x, double y, string Text, string Subject, uint BaseColor, uint BgGradientStartColor, uint BgGradientEndColor) { throw NotInStandIn("addStampAnnotation"); }
        public virtual VSPDFStampAnnotationObj addStampAnnotationPreBuild(double x, double y, TxVSPDFStamp Stamp) { throw NotInStandIn("addStampAnnotationPreBuild"); }
        public virtual VSPDFFileAttachAnnotationObj addFileAttachAnnotation(double x, double y, string Filename) { throw NotInStandIn("addFileAttachAnnotation"); }
        public virtual void pagePaperToClient(int pageIndex, double x, double y, ref int rx, ref int ry) { throw NotInStandIn("pagePaperToClient"); }
        public virtual VSPDFPageObj getPageObj(int pageNum) { throw NotInStandIn("getPageObj"); }
        public virtual VSPDFLinkAnnotationObj addLinkAnnotation(double x, double y, double Width, double Height, int pageNum) { throw NotInStandIn("addLinkAnnotation"); }
        public virtual void hideAnnotations() { throw NotInStandIn("hideAnnotations"); }
        public virtual void showAnnotations() { throw NotInStandIn("showAnnotations"); }
        public virtual void paintPageToBitmapScan(int Width, int Height, int stride, TxVSPDFPixelFormat pixelFormat, uint scan0, double em11, double em12, double em21, double em22, double dx, double dy, int PageNumber) { throw NotInStandIn("paintPageToBitmapScan"); }
        public virtual string getOcxVersion() { throw NotInStandIn("getOcxVersion"); }
        public virtual void createInkAnnotation(int Color) { throw NotInStandIn("createInkAnnotation"); }
        public virtual void createHighlightAnnotation(int Color) { throw NotInStandIn("createHighlightAnnotation"); }
    }
}
