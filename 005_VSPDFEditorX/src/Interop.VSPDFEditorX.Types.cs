/*
 * Declares the VSPDFEditorX types that the editor's callers name. The coclass interfaces let new
 * on an interface create the class given in CoClass. The object-model interfaces inherit so that
 * most drawn objects can be handled as IVSPDFObj, and the core PDF interfaces are member-less
 * markers. The event interface is paired with a connection-point provider whose explicit event
 * accessors and Finalize work on the same connection point and sink list. Many enums give several
 * names to one value, so code comparing values sees those names as equal.
 */
using System;
using System.Runtime.InteropServices;

// Types of the VSPDFEditorX type library that the interop files and their callers (008, 002) name and
// that were not in the folder: coclass interfaces, the object model's interfaces, the event interface
// and the enums. Members are those the callers use.
namespace VSPDFEditorX
{
    // ---- coclass interfaces -------------------------------------------------------------------------
    [ComImport, Guid("CE083AD1-1798-4BA3-960A-635C410A7A87"), CoClass(typeof(VSPDFEditClass))]
    public interface VSPDFEdit : IVSPDFEdit, IVSPDFEditEvents_Event { }

    /// <summary>
    /// Like VSPDFEdit, it is ComImport with a CoClass, so new VSPDFDoc() builds a VSPDFDocClass; it
    /// adds nothing to IVSPDFDoc.
    /// </summary>
    [ComImport, Guid("0869A68F-F23D-4259-AC49-2BA1C2093F94"), CoClass(typeof(VSPDFDocClass))]
    public interface VSPDFDoc : IVSPDFDoc { }

    /// <summary>
    /// Not a COM import and has no CoClass, so it cannot be created with new; an instance comes
    /// from IVSPDFEdit.printer.
    /// </summary>
    public interface VSPDFPrinter : IVSPDFPrinter
    {
        /// <summary>What print and printWithDialog print: the document, the current page or chosen pages.</summary>
        TxVSPDFPrintWhat printWhat { get; set; }
    }

    // ---- editor object model ------------------------------------------------------------------------
    public interface VSPDFObj : IVSPDFObj { }
    public interface VSPDFTextObj : IVSPDFTextObj, IVSPDFObj { }
    public interface VSPDFImageObj : IVSPDFImageObj, IVSPDFObj { }
    public interface VSPDFPathObj : IVSPDFPathObj, IVSPDFObj { }
    /// <summary>
    /// VSPDFPageObj does not extend IVSPDFObj, so a page reference is not accepted where IVSPDFObj
    /// is expected.
    /// </summary>
    public interface VSPDFPageObj : IVSPDFPageObj { }
    public interface VSPDFXObjectObj : IVSPDFXObjectObj, IVSPDFObj { }
    /// <summary>
    /// Declares nothing of its own; it only places the XObject reference type under IVSPDFObj.
    /// </summary>
    public interface IVSPDFXObjectRefObj : IVSPDFObj { }
    public interface VSPDFXObjectRefObj : IVSPDFXObjectRefObj { }
    /// <summary>
    /// The ellipse adds nothing to IVSPDFObj, while the rectangle adds only Roundness.
    /// </summary>
    public interface IVSPDFEllipseObj : IVSPDFObj { }
    public interface IVSPDFRectangleObj : IVSPDFObj
    {
        double Roundness { get; set; }
    }

    /// <summary>
    /// Base of the text, stamp, file-attachment, highlight and link annotation interfaces, so
    /// title, contents, Subject and Opacity can be read and set on each of them.
    /// </summary>
    public interface IVSPDFAnnotationObj : IVSPDFObj
    {
        string title { get; set; }
        string contents { get; set; }
        string Subject { get; set; }
        double Opacity { get; set; }
    }
    public interface VSPDFAnnotationObj : IVSPDFAnnotationObj { }
    public interface IVSPDFTextAnnotationObj : IVSPDFAnnotationObj
    {
        /// <summary>
        /// A plain int, not an enum, so the type itself limits its values to nothing narrower than
        /// the int range.
        /// </summary>
        int IconType { get; set; }
    }
    public interface VSPDFTextAnnotationObj : IVSPDFTextAnnotationObj { }
    public interface IVSPDFStampAnnotationObj : IVSPDFAnnotationObj { }
    public interface VSPDFStampAnnotationObj : IVSPDFStampAnnotationObj { }
    public interface IVSPDFFileAttachAnnotationObj : IVSPDFAnnotationObj { }
    public interface VSPDFFileAttachAnnotationObj : IVSPDFFileAttachAnnotationObj { }
    public interface IVSPDFHighlightAnnotationObj : IVSPDFAnnotationObj { }
    public interface VSPDFLinkAnnotationObj : IVSPDFLinkAnnotationObj, IVSPDFAnnotationObj { }
    /// <summary>
    /// No members and no base, so it carries nothing beyond its type.
    /// </summary>
    public interface VSPDFLinkActionObj { }

    /// <summary>
    /// Width is a double and Color a uint, the same type IVSPDFEdit uses for its OLE_COLOR values.
    /// </summary>
    public interface IVSPDFPenObj
    {
        double Width { get; set; }
        uint Color { get; set; }
    }
    public interface VSPDFPenObj : IVSPDFPenObj { }
    public interface VSPDFBrushObj { }
    /// <summary>
    /// Inherits from the V-named VSPDFBrushObj, the reverse of the other pairs, so a solid brush
    /// reference fits wherever VSPDFBrushObj is expected.
    /// </summary>
    public interface IVSPDFSolidBrushObj : VSPDFBrushObj
    {
        uint Color { get; set; }
    }

    public partial interface IVSPDFTextObj
    {
        /// <summary>
        /// Partial, so these members join any others declared for IVSPDFTextObj; fontStyle is an
        /// int rather than an enum, and fillColor and strokeColor are uint like the editor's other
        /// colors.
        /// </summary>
        string fontName { get; set; }
        double fontSize { get; set; }
        int fontStyle { get; set; }
        double charSpacing { get; set; }
        double wordSpacing { get; set; }
        uint fillColor { get; set; }
        uint strokeColor { get; set; }
        double strokePenWidth { get; set; }
    }

    // ---- low-level PDF objects ----------------------------------------------------------------------
    public interface VSPDFCoreObj { }
    /// <summary>
    /// Every core type only extends VSPDFCoreObj and declares nothing, so the kind of a core object
    /// is known only by testing its runtime type with is or as.
    /// </summary>
    public interface VSPDFCoreDictObj : VSPDFCoreObj { }
    public interface VSPDFCoreArrayObj : VSPDFCoreObj { }
    public interface VSPDFCoreBooleanObj : VSPDFCoreObj { }
    public interface VSPDFCoreNumericObj : VSPDFCoreObj { }
    public interface VSPDFCoreNameObj : VSPDFCoreObj { }
    public interface VSPDFCoreNullObj : VSPDFCoreObj { }
    public interface VSPDFCoreStringObj : VSPDFCoreObj { }
    public interface VSPDFCoreStreamObj : VSPDFCoreObj { }
    public interface VSPDFCoreIndirectObj : VSPDFCoreObj { }

    // ---- events -------------------------------------------------------------------------------------
    [ComVisible(false), ComEventInterface(typeof(IVSPDFEditEvents), typeof(IVSPDFEditEvents_EventProvider))]
    public interface IVSPDFEditEvents_Event
    {
        /// <summary>
        /// Casting the editor object to this interface makes the runtime use the provider named in
        /// ComEventInterface, which connects each handler to the matching IVSPDFEditEvents method.
        /// </summary>
        event IVSPDFEditEvents_OnZoomChangedEventHandler OnZoomChanged;
        event IVSPDFEditEvents_OnClickEventHandler OnClick;
        event IVSPDFEditEvents_OnDblClickEventHandler OnDblClick;
        event IVSPDFEditEvents_OnKeyPressEventHandler OnKeyPress;
        event IVSPDFEditEvents_OnPageChangeEventHandler OnPageChange;
        event IVSPDFEditEvents_OnOpenPasswordEventHandler OnOpenPassword;
        event IVSPDFEditEvents_OnPrintProgressEventHandler OnPrintProgress;
        event IVSPDFEditEvents_OnHyperlinkEventHandler OnHyperlink;
        event IVSPDFEditEvents_OnContextPopupEventHandler OnContextPopup;
        event IVSPDFEditEvents_OnSelectionChangedEventHandler OnSelectionChanged;
        event IVSPDFEditEvents_OnCustomPaintEventHandler OnCustomPaint;
        event IVSPDFEditEvents_OnSaveProgressEventHandler OnSaveProgress;
        event IVSPDFEditEvents_OnLinkLoadFileEventHandler OnLinkLoadFile;
        event IVSPDFEditEvents_OnBeforeScrollEventHandler OnBeforeScroll;
        event IVSPDFEditEvents_OnAfterScrollEventHandler OnAfterScroll;
        event IVSPDFEditEvents_OnSelectObjectEventHandler OnSelectObject;
        event IVSPDFEditEvents_OnBeforeSaveDocumentEventHandler OnBeforeSaveDocument;
        event IVSPDFEditEvents_OnPageRenderedEventHandler OnPageRendered;
        event IVSPDFEditEvents_OnObjectPosChangedEventHandler OnObjectPosChanged;
        event IVSPDFEditEvents_OnObjectCreatedEventHandler OnObjectCreated;
    }

    internal sealed partial class IVSPDFEditEvents_EventProvider
    {
        /// <summary>Called by Dispose: unadvises every sink still connected and lets go of the connection point.</summary>
        private void Finalize()
        {
            // Locking the provider means two concurrent calls cannot both walk the sink list; the
            // second waits, then finds the connection point null and returns.
            lock (this)
            {
                // Already torn down, so a repeated call returns here and leaves nothing to undo.
                if (this.m_ConnectionPoint == null) return;
                // Each sink helper holds the cookie that its Advise returned, and Unadvise with
                // that cookie disconnects just that sink.
                foreach (IVSPDFEditEvents_SinkHelper sinkHelper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                // Both fields are cleared only after every sink is unadvised, so a null connection
                // point above means teardown has finished.
                this.m_aEventSinkHelpers = null;
                this.m_ConnectionPoint = null;
            }
        }
    }

    internal sealed partial class IVSPDFEditEvents_EventProvider
    {
        // The add_/remove_ methods of this provider, as the events of IVSPDFEditEvents_Event.
        event IVSPDFEditEvents_OnZoomChangedEventHandler IVSPDFEditEvents_Event.OnZoomChanged { add { add_OnZoomChanged(value); } remove { remove_OnZoomChanged(value); } }
        /// <summary>
        /// Each explicit event passes add and remove to the provider's own add_ and remove_
        /// methods, so handlers attached through an IVSPDFEditEvents_Event reference reach the
        /// provider's subscription code.
        /// </summary>
        event IVSPDFEditEvents_OnClickEventHandler IVSPDFEditEvents_Event.OnClick { add { add_OnClick(value); } remove { remove_OnClick(value); } }
        event IVSPDFEditEvents_OnDblClickEventHandler IVSPDFEditEvents_Event.OnDblClick { add { add_OnDblClick(value); } remove { remove_OnDblClick(value); } }
        event IVSPDFEditEvents_OnKeyPressEventHandler IVSPDFEditEvents_Event.OnKeyPress { add { add_OnKeyPress(value); } remove { remove_OnKeyPress(value); } }
        event IVSPDFEditEvents_OnPageChangeEventHandler IVSPDFEditEvents_Event.OnPageChange { add { add_OnPageChange(value); } remove { remove_OnPageChange(value); } }
        event IVSPDFEditEvents_OnOpenPasswordEventHandler IVSPDFEditEvents_Event.OnOpenPassword { add { add_OnOpenPassword(value); } remove { remove_OnOpenPassword(value); } }
        event IVSPDFEditEvents_OnPrintProgressEventHandler IVSPDFEditEvents_Event.OnPrintProgress { add { add_OnPrintProgress(value); } remove { remove_OnPrintProgress(value); } }
        event IVSPDFEditEvents_OnHyperlinkEventHandler IVSPDFEditEvents_Event.OnHyperlink { add { add_OnHyperlink(value); } remove { remove_OnHyperlink(value); } }
        event IVSPDFEditEvents_OnContextPopupEventHandler IVSPDFEditEvents_Event.OnContextPopup { add { add_OnContextPopup(value); } remove { remove_OnContextPopup(value); } }
        event IVSPDFEditEvents_OnSelectionChangedEventHandler IVSPDFEditEvents_Event.OnSelectionChanged { add { add_OnSelectionChanged(value); } remove { remove_OnSelectionChanged(value); } }
        event IVSPDFEditEvents_OnCustomPaintEventHandler IVSPDFEditEvents_Event.OnCustomPaint { add { add_OnCustomPaint(value); } remove { remove_OnCustomPaint(value); } }
        event IVSPDFEditEvents_OnSaveProgressEventHandler IVSPDFEditEvents_Event.OnSaveProgress { add { add_OnSaveProgress(value); } remove { remove_OnSaveProgress(value); } }
        event IVSPDFEditEvents_OnLinkLoadFileEventHandler IVSPDFEditEvents_Event.OnLinkLoadFile { add { add_OnLinkLoadFile(value); } remove { remove_OnLinkLoadFile(value); } }
        event IVSPDFEditEvents_OnBeforeScrollEventHandler IVSPDFEditEvents_Event.OnBeforeScroll { add { add_OnBeforeScroll(value); } remove { remove_OnBeforeScroll(value); } }
        event IVSPDFEditEvents_OnAfterScrollEventHandler IVSPDFEditEvents_Event.OnAfterScroll { add { add_OnAfterScroll(value); } remove { remove_OnAfterScroll(value); } }
        event IVSPDFEditEvents_OnSelectObjectEventHandler IVSPDFEditEvents_Event.OnSelectObject { add { add_OnSelectObject(value); } remove { remove_OnSelectObject(value); } }
        event IVSPDFEditEvents_OnBeforeSaveDocumentEventHandler IVSPDFEditEvents_Event.OnBeforeSaveDocument { add { add_OnBeforeSaveDocument(value); } remove { remove_OnBeforeSaveDocument(value); } }
        event IVSPDFEditEvents_OnPageRenderedEventHandler IVSPDFEditEvents_Event.OnPageRendered { add { add_OnPageRendered(value); } remove { remove_OnPageRendered(value); } }
        event IVSPDFEditEvents_OnObjectPosChangedEventHandler IVSPDFEditEvents_Event.OnObjectPosChanged { add { add_OnObjectPosChanged(value); } remove { remove_OnObjectPosChanged(value); } }
        event IVSPDFEditEvents_OnObjectCreatedEventHandler IVSPDFEditEvents_Event.OnObjectCreated { add { add_OnObjectCreated(value); } remove { remove_OnObjectCreated(value); } }
    }

    // ---- enums (member names as the callers spell them; several spellings share one value) ----------
    public enum TxVSPDFPageNavigation
    {
        /// <summary>
        /// The page to go to, as a number from 0 to 3.
        /// </summary>
        pnFirstPage = 0, pnPrevPage = 1, pnNextPage = 2, pnLastPage = 3,
        /// <summary>
        /// The Goto names repeat 0, 1 and 2, and there is no Goto name for 3, so the last page is
        /// named only pnLastPage. Because aliases share a value, a switch cannot list both names as
        /// case labels, and ToString on such a value may return either name.
        /// </summary>
        pnGotoFirstPage = 0, pnGotoPrevPage = 1, pnGotoNextPage = 2,
    }

    /// <summary>Where insertPagesFromPDF puts the pages. Start is the first page, End the last,
    /// Current and Middle the current page.</summary>
    public enum TxVSPDFInsertPagesPosition
    {
        /// <summary>
        /// The values 0 to 6 follow no positional order: AfterStart is 1 but BeforeStart is 4, so a
        /// range test such as value &lt; 3 does not group positions.
        /// </summary>
        VSPDFInsertPagesAfterCurrent = 0, VSPDFInsertPagesAfterStart = 1, VSPDFInsertPagesAtEnd = 2,
        VSPDFInsertPagesBeforeMiddle = 3, VSPDFInsertPagesBeforeStart = 4, VSPDFInsertPagesBeforeEnd = 5,
        VSPDFInsertPagesAfterMiddle = 6,
    }

    /// <summary>
    /// sm_replace is 0, the same value as vspdfSaveModeFull, so the two cannot be told apart at run
    /// time; vspdModePreserve at 1 is the only other mode.
    /// </summary>
    public enum TxVSPDFSaveMode { vspdfSaveModeFull = 0, vspdModePreserve = 1, sm_replace = 0 }

    public enum TxVSPDFPrintWhat
    {
        /// <summary>
        /// Three cases, 0 to 2; every other name below is an alias for one of them.
        /// VS_PR_CURRENT_PDF is 0, for example, so it selects the whole document, not the current
        /// page.
        /// </summary>
        pwDocument = 0, pwCurrentPage = 1, pwPages = 2,
        enPrintAllPages = 0, VSPDF_PRINT_DOCUMENT = 0, VS_PR_CURRENT_PDF = 0,
        pwCurPage = 1, vspwCurrentPage = 1, VSPDF_PRINT_CURRENT_PAGE = 1,
        pwCustomPages = 2,
    }

    public enum TxVSZoomMode
    {
        /// <summary>
        /// zm100 is 1, the same as zmNormalSize. eFitToWidth, VS_ZM_FitToPageWidth and
        /// vsZoomMode_FIT_PAGE_WIDTH are all 2, the same as zmFitWidth, and eFitToPage is 3, the
        /// same as zmFitPage.
        /// </summary>
        zmCustom = 0, zmNormalSize = 1, zmFitWidth = 2, zmFitPage = 3,
        zm100 = 1, eFitToWidth = 2, VS_ZM_FitToPageWidth = 2, vsZoomMode_FIT_PAGE_WIDTH = 2, eFitToPage = 3,
    }

    public enum TxVSViewerTool
    {
        /// <summary>
        /// VSVT_SELECTION shares 3 with vtSelectText and VSVT_SELECT shares 4 with vtObjectSelect;
        /// vsViewerToolSnapShot alone holds 6, and only 7 to 11 add new tools.
        /// </summary>
        vtNone = 0, vstNone = 0, vtPanZoom = 1, vtZoom = 2, vtSelectText = 3, vtObjectSelect = 4,
        vtAnnotation = 5, VS_VT_TEXT_ANNOTATION_EDIT = 5, vsViewerToolSnapShot = 6,
        VSVT_SELECTION = 3, VSVT_SELECT = 4, VSVT_SELECTION_HIGHLIGHT = 7, VSVT_TEXTCREATE = 8,
        VSVT_LINECREATE = 9, VSVT_RECTCREATE = 10, VSVT_ELLIPSECREATE = 11,
    }

    /// <summary>
    /// vmSinglePage and vmOneDimension are aliases of vmSingle (0) and vmContinuous (1).
    /// </summary>
    public enum TxVSViewMode { vmSingle = 0, vmSinglePage = 0, vmContinuous = 1, vmOneDimension = 1 }
    /// <summary>
    /// IVSPDFEdit.Selection returns one of these three values.
    /// </summary>
    public enum TxVSPDFSelection { selNone = 0, selText = 1, selObject = 2 }
    /// <summary>
    /// No explicit values, so members count up from 0 in order: STAMP_Approved is 0, STAMP_Void 11
    /// and STAMP_DYNAMIC_REVISED 16. Inserting or reordering a member shifts every later value.
    /// </summary>
    public enum TxVSPDFStamp
    {
        STAMP_Approved, STAMP_Completed, STAMP_Confidential, STAMP_Draft, STAMP_Final, STAMP_ForComment,
        STAMP_ForInformationOnly, STAMP_ForPublicRelease, STAMP_NotApproved, STAMP_NotForPublication,
        STAMP_Preliminary, STAMP_Void, STAMP_DYNAMIC_APPROVED, STAMP_DYNAMIC_CONFIDENTIAL,
        STAMP_DYNAMIC_RECEIVED, STAMP_DYNAMIC_REVIEWED, STAMP_DYNAMIC_REVISED,
    }
    public enum TxVSPDFPixelFormat { pf24bppRGB = 0, pf32bppARGB = 1 }
    public enum TxVSPDFPathFillMode { fmAlternate = 0, fmWinding = 1 }
    public enum TxVSPDFEncryptAlgorithm { eaRC4 = 0, eaAES = 1 }
    public enum TxVSPFStandardEncryption { se40Bit = 0, se128Bit = 1 }
    /// <summary>
    /// These each hold a single member at 0, so any other value cast to them has no name.
    /// </summary>
    public enum TxVSPDFAnnotationType { atText = 0 }
    public enum TxVSPDFAnnotationFlag { afNone = 0 }
    public enum TxVSPDFLayerType { ltContent = 0 }
    public enum TxVSAPI { apiNone = 0 }

    /// <summary>Load's result.</summary>
    public enum TxVSPDFError { errNone = 0, errFileNotFound = 1, errBadFile = 2, errPassword = 3 }
    /// <summary>
    /// Same names and numbers as TxVSPDFError, but a separate type, so moving between them needs an
    /// explicit cast such as (TxVSPDFErrorCode)err, which keeps the number: errPassword stays 3.
    /// </summary>
    public enum TxVSPDFErrorCode { errNone = 0, errFileNotFound = 1, errBadFile = 2, errPassword = 3 }
}
