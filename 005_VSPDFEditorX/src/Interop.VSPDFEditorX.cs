/*
 * Declares the .NET view of a COM dual interface whose members load, navigate, search, render,
 * annotate, edit and save paged documents, so managed code can call the native object through a
 * runtime-callable wrapper. Every member is a fixed slot: ComImport interfaces are bound in
 * declaration order for vtable calls, and the DispId values are used for late-bound IDispatch
 * calls. Strings cross as BSTRs, and object results come back as further COM interfaces declared
 * elsewhere in this namespace. The interop layer keeps no state of its own; any state lives in the
 * native object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace VSPDFEditorX
{
    // Interface: VSPDFEditorX.IVSPDFEdit
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    [Guid("CE083AD1-1798-4BA3-960A-635C410A7A87")]
    public partial interface IVSPDFEdit
    {
        /// <summary>
        /// The declared int is the [out, retval] value; since PreserveSig is not set, a failing
        /// HRESULT from the native call becomes a .NET exception rather than a return code.
        /// </summary>
        [DispId(215)]
        int Load([In][MarshalAs(UnmanagedType.BStr)] string name, [In][MarshalAs(UnmanagedType.BStr)] string Password);

        [DispId(217)]
        void NavigateVisitedBack();

        [DispId(219)]
        void Clear();

        /// <summary>
        /// Unattributed bool in a COM interface marshals as VARIANT_BOOL, so native -1 reads as
        /// true and 0 as false, here and in every other bool member.
        /// </summary>
        [DispId(205)]
        bool IsPasswordOK([In][MarshalAs(UnmanagedType.BStr)] string Filename, [In][MarshalAs(UnmanagedType.BStr)] string Password);

        [DispId(206)]
        bool savePageAsBitmap([In][MarshalAs(UnmanagedType.BStr)] string bitmapFileName);

        [DispId(207)]
        bool setActivationCode([In][MarshalAs(UnmanagedType.BStr)] string Serial, [In][MarshalAs(UnmanagedType.BStr)] string RegistrationEmail);

        [DispId(209)]
        bool findTextFirst([In][MarshalAs(UnmanagedType.BStr)] string searchString, [In] bool matchCase);

        [DispId(210)]
        bool findTextNext();

        /// <summary>
        /// The enum crosses as its underlying integer value, so its members must keep the numbers
        /// the native side expects.
        /// </summary>
        [DispId(212)]
        void navigate([In] TxVSPDFPageNavigation Navigation);

        [DispId(223)]
        void CopySelectionToClipboard();

        [DispId(218)]
        double pageWidth();

        [DispId(225)]
        double pageHeight();

        /// <summary>
        /// The stream argument is passed as the object's IUnknown pointer, so any COM-visible
        /// object can be supplied; the native side decides which interface it queries for.
        /// </summary>
        [DispId(226)]
        int LoadStream([In][MarshalAs(UnmanagedType.IUnknown)] object Stream, [In][MarshalAs(UnmanagedType.BStr)] string Password);

        [DispId(227)]
        void zoomTo([In] double x, [In] double y, [In] double Width, [In] double Height);

        [DispId(228)]
        void scrollTo([In] double x, [In] double y);

        [DispId(229)]
        void scroll([In] double dx, [In] double dy);

        [DispId(236)]
        void beginUpdate();

        [DispId(237)]
        void endUpdate();

        [DispId(238)]
        void CopyPageToClipboard();

        /// <summary>
        /// The marshaller turns the returned BSTR into a managed string and frees the native copy,
        /// so callers have nothing to release.
        /// </summary>
        [DispId(242)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getPageText();

        [DispId(243)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getAuthor();

        [DispId(244)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getTitle();

        [DispId(245)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getKeywords();

        [DispId(246)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getSubject();

        [DispId(247)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getProducer();

        [DispId(248)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getCreator();

        [DispId(249)]
        bool saveGraphicToolSelectionToBitmap([In][MarshalAs(UnmanagedType.BStr)] string Filename);

        [DispId(250)]
        bool savePageAsBitmapDPI([In][MarshalAs(UnmanagedType.BStr)] string bitmapFileName, [In] int DPI);

        /// <summary>
        /// All six doubles form a transform applied when painting, and the device context is passed
        /// as a 32-bit int here, while paintPageToDc takes a long.
        /// </summary>
        [DispId(254)]
        void paintToDC([In] int DC, [In] double em11, [In] double em12, [In] double em21, [In] double em22, [In] double dx, [In] double dy);

        [DispId(255)]
        void rotatePage([In] bool clockWise);

        [DispId(260)]
        void CreateTextAnnotation();

        [DispId(261)]
        void CreateFileAttachAnnotation();

        [DispId(262)]
        void CreateDesignStamp([In][MarshalAs(UnmanagedType.BStr)] string Text);

        [DispId(263)]
        void CreateDesignStampPreBuild([In] TxVSPDFStamp Stamp);

        [DispId(264)]
        void EditorUndo();

        [DispId(265)]
        void EditorRedo();

        /// <summary>
        /// Both doubles are [In][Out] by reference: the caller's current values are sent in and
        /// whatever the native side writes is copied back after the call.
        /// </summary>
        [DispId(204)]
        void clientToPaper([In] int x, [In] int y, [In][Out] ref double rx, [In][Out] ref double ry);

        /// <summary>
        /// The reverse of clientToPaper: the coordinate pair goes in as doubles and comes back
        /// through the two ref ints.
        /// </summary>
        [DispId(239)]
        void paperToClient([In] double x, [In] double y, [In][Out] ref int rx, [In][Out] ref int ry);

        [DispId(240)]
        void insertPage([In] int index, [In] bool beforePage);

        [DispId(241)]
        void insertPages([In] int index, [In] int count);

        [DispId(266)]
        void addPage();

        [DispId(267)]
        void addPages([In] int count);

        [DispId(268)]
        void CreateLink();

        [DispId(269)]
        void CreateImage();

        [DispId(270)]
        void CreateRectangle();

        [DispId(271)]
        void CreateBezier();

        /// <summary>
        /// Page indexes are passed through unchanged; the native side alone decides what counts as
        /// in range.
        /// </summary>
        [DispId(272)]
        void movePage([In] int oldIndex, [In] int newIndex);

        [DispId(273)]
        void deletePage([In] int index);

        [DispId(274)]
        void deletePages([In] int index, [In] int count);

        [DispId(278)]
        void ClearSelection();

        [DispId(279)]
        void UnGroupSelection();

        [DispId(294)]
        void CutToClipboard();

        [DispId(295)]
        void ClearUndoHistory();

        [DispId(296)]
        bool UndoAvailable();

        [DispId(297)]
        void DisableUndo();

        [DispId(298)]
        void EnableUndo();

        /// <summary>
        /// Both values cross as plain 32-bit ints.
        /// </summary>
        [DispId(299)]
        void ScaleBy([In] int M, [In] int D);

        [DispId(304)]
        bool IsVisible([In] double x, [In] double y);

        [DispId(305)]
        double PixelsToPoints([In] double SrcValue);

        [DispId(306)]
        int PointsToPixels([In] double SrcValue);

        [DispId(307)]
        double FromPixels([In] double SrcValue);

        [DispId(308)]
        int ToPixels([In] double SrcValue);

        /// <summary>
        /// Unlike setPageSize, the sizes here are single-precision floats, so passing a double
        /// needs an explicit cast and may lose precision.
        /// </summary>
        [DispId(311)]
        void setPaperSize([In] float Width, [In] float Height);

        [DispId(317)]
        void ExitFullScreenMode();

        [DispId(318)]
        void EnterFullScreenMode();

        [DispId(323)]
        bool FollowNamedDest([In][MarshalAs(UnmanagedType.BStr)] string name);

        [DispId(324)]
        bool LoadPrinterJob([In][MarshalAs(UnmanagedType.BStr)] string name, [In] bool Append);

        [DispId(326)]
        void New();

        [DispId(329)]
        void CopyGraphicSelectionToClipboard();

        [DispId(330)]
        void PasteFromClipboard();

        [DispId(331)]
        void rotatePageByAngle([In] int Angle);

        [DispId(332)]
        void HidePopupWindows();

        [DispId(333)]
        bool Save([In][MarshalAs(UnmanagedType.BStr)] string Filename);

        [DispId(337)]
        void NavigateVisitedNext();

        [DispId(339)]
        void GroupSelection();

        [DispId(340)]
        void CancelUpdates();

        [DispId(343)]
        bool RedoAvailable();

        /// <summary>
        /// The returned interface is wrapped in a runtime-callable wrapper; it holds a native
        /// reference until garbage collection unless the caller releases it with
        /// Marshal.ReleaseComObject.
        /// </summary>
        [DispId(281)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFDoc getPdfDocument();

        /// <summary>
        /// Colors here are int while addStampAnnotation takes uint; both are 32 bits, so a value
        /// such as 0x00FF00 fits either, but a value above int.MaxValue needs an unchecked cast to
        /// pass here.
        /// </summary>
        [DispId(280)]
        void CreateDesignStampEx([In][MarshalAs(UnmanagedType.BStr)] string Text, [In][MarshalAs(UnmanagedType.BStr)] string Subject, [In] int BaseColor, [In] int BgGradientStartColor, [In] int BgGradientEndColor);

        [DispId(202)]
        void FollowLinkDestDict([In][MarshalAs(UnmanagedType.Interface)] VSPDFCoreDictObj Dict);

        [DispId(203)]
        void FollowLinkDest([In][MarshalAs(UnmanagedType.Interface)] VSPDFCoreArrayObj Dest);

        [DispId(230)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFObj getSelectionObject();

        /// <summary>
        /// The argument is passed as an interface pointer, so a wrapper obtained from another
        /// member can be handed straight back.
        /// </summary>
        [DispId(258)]
        void setSelectionObject([In][MarshalAs(UnmanagedType.Interface)] VSPDFObj Obj);

        /// <summary>
        /// The page range goes over as a BSTR without any parsing on the managed side.
        /// </summary>
        [DispId(283)]
        void insertPagesFromPDF([In][MarshalAs(UnmanagedType.BStr)] string Filename, [In][MarshalAs(UnmanagedType.BStr)] string Password, [In][MarshalAs(UnmanagedType.BStr)] string PagesRange, [In] TxVSPDFInsertPagesPosition insertPos);

        [DispId(285)]
        void extractPagesToFile([In][MarshalAs(UnmanagedType.BStr)] string Filename, [In][MarshalAs(UnmanagedType.BStr)] string PagesRange);

        [DispId(286)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFImageObj addImageObj();

        [DispId(287)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFTextObj addTextObj();

        [DispId(290)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFPathObj addPathObj();

        [DispId(293)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFTextAnnotationObj addTextAnnotation([In] double x, [In] double y);

        /// <summary>
        /// The three color arguments are uint, so a value with the high bit set needs no cast here.
        /// </summary>
        [DispId(300)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFStampAnnotationObj addStampAnnotation([In] double x, [In] double y, [In][MarshalAs(UnmanagedType.BStr)] string Text, [In][MarshalAs(UnmanagedType.BStr)] string Subject, [In] uint BaseColor, [In] uint BgGradientStartColor, [In] uint BgGradientEndColor);

        [DispId(301)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFStampAnnotationObj addStampAnnotationPreBuild([In] double x, [In] double y, [In] TxVSPDFStamp Stamp);

        [DispId(302)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFFileAttachAnnotationObj addFileAttachAnnotation([In] double x, [In] double y, [In][MarshalAs(UnmanagedType.BStr)] string Filename);

        /// <summary>
        /// Width and Height are pure out parameters: nothing is sent in, and both come back from
        /// the native side.
        /// </summary>
        [DispId(303)]
        void getPageSize([In] int PageNumber, out double Width, out double Height);

        [DispId(309)]
        void setPageSize([In] int PageNumber, [In] double Width, [In] double Height);

        /// <summary>
        /// This takes the same transform arguments as paintToDC, plus the number of the page to
        /// paint; its device context handle is pointer-sized.
        /// </summary>
        [DispId(310)]
        void paintPageToDc([In] long DC, [In] double em11, [In] double em12, [In] double em21, [In] double em22, [In] double dx, [In] double dy, [In] int PageNumber);

        /// <summary>
        /// Same in-and-out pattern as paperToClient, with the page index added as the first
        /// argument.
        /// </summary>
        [DispId(312)]
        void pagePaperToClient([In] int pageIndex, [In] double x, [In] double y, [In][Out] ref int rx, [In][Out] ref int ry);

        [DispId(313)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFPageObj getPageObj([In] int pageNum);

        [DispId(319)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFLinkAnnotationObj addLinkAnnotation([In] double x, [In] double y, [In] double Width, [In] double Height, [In] int pageNum);

        [DispId(320)]
        bool findText([In][MarshalAs(UnmanagedType.BStr)] string What, [In] bool matchCase, [In] bool bottomUp);

        [DispId(321)]
        void hideAnnotations();

        [DispId(322)]
        void showAnnotations();

        [DispId(325)]
        void CopyToClipboard();

        /// <summary>
        /// Every argument goes by value: the stride, pixel format and the 32-bit scan0 value are
        /// passed through as given, and the six doubles are the same kind of transform used by
        /// paintToDC.
        /// </summary>
        [DispId(327)]
        void paintPageToBitmapScan([In] int Width, [In] int Height, [In] int stride, [In] TxVSPDFPixelFormat pixelFormat, [In] uint scan0, [In] double em11, [In] double em12, [In] double em21, [In] double em22, [In] double dx, [In] double dy, [In] int PageNumber);

        [DispId(328)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getOcxVersion();

        [DispId(334)]
        void createInkAnnotation([In] int Color);

        [DispId(335)]
        void createHighlightAnnotation([In] int Color);

        /// <summary>
        /// Unlike Save, this returns void, so a failure can only surface through the HRESULT as an
        /// exception.
        /// </summary>
        [DispId(336)]
        void SaveEx([In][MarshalAs(UnmanagedType.BStr)] string Filename, [In] TxVSPDFSaveMode mode);

        /// <summary>
        /// The four margins are doubles, applied to whatever pages the range string selects.
        /// </summary>
        [DispId(338)]
        void cropPages([In][MarshalAs(UnmanagedType.BStr)] string pageRange, [In] double topMargin, [In] double leftMargin, [In] double bottomMargin, [In] double rightMargin);
    }
}
