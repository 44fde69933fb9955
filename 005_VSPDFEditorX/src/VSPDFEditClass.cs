/*
 * Declares the managed side of a COM control class. Every method here is `extern` with
 * `InternalCall`, so none has a .NET body: the runtime's COM wrapper forwards each call to the
 * native object identified by the class Guid. Each member carries a `DispId`, the number that
 * late-bound callers use to reach it through `IDispatch`. Strings are marshaled as BSTRs, object
 * arguments and results as COM interfaces, and other results return as values, `ref` pairs or
 * `out` pairs. None of these declarations stores document, selection, search or undo state, so
 * that state can only live inside the control. The event side is declared separately through
 * `ComSourceInterfaces`.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace VSPDFEditorX {

	[ComImport]
	[Guid("89F968A1-DBAC-4807-9B3C-405A55E4A279")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl)]
	[ComSourceInterfaces("VSPDFEditorX.IVSPDFEditEvents\0\0")]
	[ClassInterface(ClassInterfaceType.None)]
	public partial class VSPDFEditClass : IVSPDFEdit, VSPDFEdit, IVSPDFEditEvents_Event
	{

		/// <summary>
		/// Both strings are marshaled as BSTRs, so a .NET null reaches the control as a null BSTR,
		/// not as an empty string. Whatever the control returns as the int result is passed back
		/// unchanged.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(215)]
		public virtual extern int Load([In][MarshalAs(UnmanagedType.BStr)] string name, [In][MarshalAs(UnmanagedType.BStr)] string Password);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(217)]
		public virtual extern void NavigateVisitedBack();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(219)]
		public virtual extern void Clear();

		/// <summary>
		/// This method takes its own file name and password, not the document opened by `Load` or
		/// `LoadStream`, so it can be called with any path.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(205)]
		public virtual extern bool IsPasswordOK([In][MarshalAs(UnmanagedType.BStr)] string Filename, [In][MarshalAs(UnmanagedType.BStr)] string Password);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(206)]
		public virtual extern bool savePageAsBitmap([In][MarshalAs(UnmanagedType.BStr)] string bitmapFileName);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(207)]
		public virtual extern bool setActivationCode([In][MarshalAs(UnmanagedType.BStr)] string Serial, [In][MarshalAs(UnmanagedType.BStr)] string RegistrationEmail);

		/// <summary>
		/// This starts a search that `findTextNext` continues. The search text and the `matchCase`
		/// flag are passed only here.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(209)]
		public virtual extern bool findTextFirst([In][MarshalAs(UnmanagedType.BStr)] string searchString, [In] bool matchCase);

		/// <summary>
		/// This method takes no search text, so it can only act on search state that the control
		/// kept from an earlier search call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(210)]
		public virtual extern bool findTextNext();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(212)]
		public virtual extern void navigate([In] TxVSPDFPageNavigation Navigation);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(223)]
		public virtual extern void CopySelectionToClipboard();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(218)]
		public virtual extern double pageWidth();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(225)]
		public virtual extern double pageHeight();

		/// <summary>
		/// Any object passed here is marshaled as its `IUnknown` pointer, and the control decides
		/// which interface it queries for. The password is handled the same way as in `Load`.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(226)]
		public virtual extern int LoadStream([In][MarshalAs(UnmanagedType.IUnknown)] object Stream, [In][MarshalAs(UnmanagedType.BStr)] string Password);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(227)]
		public virtual extern void zoomTo([In] double x, [In] double y, [In] double Width, [In] double Height);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(228)]
		public virtual extern void scrollTo([In] double x, [In] double y);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(229)]
		public virtual extern void scroll([In] double dx, [In] double dy);

		/// <summary>
		/// Nothing in this class records whether `beginUpdate` was called. Pairing it with
		/// `endUpdate` or `CancelUpdates` is the caller's job, and the control holds the state.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(236)]
		public virtual extern void beginUpdate();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(237)]
		public virtual extern void endUpdate();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(238)]
		public virtual extern void CopyPageToClipboard();

		/// <summary>
		/// The BSTR returned by the control is turned into a .NET string by the marshaler. The
		/// metadata getters below work the same way.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(242)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string getPageText();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(243)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string getAuthor();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(244)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string getTitle();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(245)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string getKeywords();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(246)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string getSubject();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(247)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string getProducer();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(248)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string getCreator();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(249)]
		public virtual extern bool saveGraphicToolSelectionToBitmap([In][MarshalAs(UnmanagedType.BStr)] string Filename);

		/// <summary>
		/// This is the same call as `savePageAsBitmap` with an extra int for the resolution. The
		/// plain version takes no DPI argument, so the control chooses its value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(250)]
		public virtual extern bool savePageAsBitmapDPI([In][MarshalAs(UnmanagedType.BStr)] string bitmapFileName, [In] int DPI);

		/// <summary>
		/// `DC` is a 32-bit int, so a handle held as `IntPtr` has to be narrowed to int before this
		/// call. The six doubles are passed to the control as separate values, in the order
		/// declared.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(254)]
		public virtual extern void paintToDC([In] int DC, [In] double em11, [In] double em12, [In] double em21, [In] double em22, [In] double dx, [In] double dy);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(255)]
		public virtual extern void rotatePage([In] bool clockWise);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(260)]
		public virtual extern void CreateTextAnnotation();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(261)]
		public virtual extern void CreateFileAttachAnnotation();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(262)]
		public virtual extern void CreateDesignStamp([In][MarshalAs(UnmanagedType.BStr)] string Text);

		/// <summary>
		/// This takes a `TxVSPDFStamp` enum value rather than the text that `CreateDesignStamp` and
		/// `CreateDesignStampEx` take.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(263)]
		public virtual extern void CreateDesignStampPreBuild([In] TxVSPDFStamp Stamp);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(264)]
		public virtual extern void EditorUndo();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(265)]
		public virtual extern void EditorRedo();

		/// <summary>
		/// This call takes integer coordinates and writes doubles back into `rx` and `ry`. Because
		/// of `[In][Out] ref`, the caller's starting values are also sent in, so the variables must
		/// be assigned before the call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(204)]
		public virtual extern void clientToPaper([In] int x, [In] int y, [In][Out] ref double rx, [In][Out] ref double ry);

		/// <summary>
		/// This has the reverse shape of `clientToPaper`: double coordinates go in and ints come
		/// back through `ref`, so any fractional part cannot survive the return.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(239)]
		public virtual extern void paperToClient([In] double x, [In] double y, [In][Out] ref int rx, [In][Out] ref int ry);

		/// <summary>
		/// `insertPage` adds one page at `index`, and `beforePage` chooses the side. `insertPages`
		/// takes a count instead of that flag.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(240)]
		public virtual extern void insertPage([In] int index, [In] bool beforePage);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(241)]
		public virtual extern void insertPages([In] int index, [In] int count);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(266)]
		public virtual extern void addPage();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(267)]
		public virtual extern void addPages([In] int count);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(268)]
		public virtual extern void CreateLink();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(269)]
		public virtual extern void CreateImage();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(270)]
		public virtual extern void CreateRectangle();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(271)]
		public virtual extern void CreateBezier();

		/// <summary>
		/// Both indices are plain ints passed through as given. Any range check happens inside the
		/// control.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(272)]
		public virtual extern void movePage([In] int oldIndex, [In] int newIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(273)]
		public virtual extern void deletePage([In] int index);

		/// <summary>
		/// This deletes `count` pages starting at `index`. `deletePage` is the single-page form.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(274)]
		public virtual extern void deletePages([In] int index, [In] int count);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(278)]
		public virtual extern void ClearSelection();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(279)]
		public virtual extern void UnGroupSelection();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(294)]
		public virtual extern void CutToClipboard();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(295)]
		public virtual extern void ClearUndoHistory();

		/// <summary>
		/// `UndoAvailable` and `RedoAvailable` let a caller check first, without depending on what
		/// `EditorUndo` or `EditorRedo` does on an empty history.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(296)]
		public virtual extern bool UndoAvailable();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(297)]
		public virtual extern void DisableUndo();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(298)]
		public virtual extern void EnableUndo();

		/// <summary>
		/// Both arguments are ints and are passed to the control as they stand.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(299)]
		public virtual extern void ScaleBy([In] int M, [In] int D);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(304)]
		public virtual extern bool IsVisible([In] double x, [In] double y);

		/// <summary>
		/// This returns a double, but `PointsToPixels` returns an int. A round trip can therefore
		/// lose the fraction: for example, if some value converts to 2.6 pixels, it comes back as a
		/// whole number and then maps to a different point value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(305)]
		public virtual extern double PixelsToPoints([In] double SrcValue);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(306)]
		public virtual extern int PointsToPixels([In] double SrcValue);

		/// <summary>
		/// `FromPixels` and `ToPixels` have the same shape as the points pair above: double in,
		/// with a double out one way and an int out the other.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(307)]
		public virtual extern double FromPixels([In] double SrcValue);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(308)]
		public virtual extern int ToPixels([In] double SrcValue);

		/// <summary>
		/// This uses floats, while `setPageSize` uses doubles and takes a page number, so the two
		/// are not interchangeable.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(311)]
		public virtual extern void setPaperSize([In] float Width, [In] float Height);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(317)]
		public virtual extern void ExitFullScreenMode();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(318)]
		public virtual extern void EnterFullScreenMode();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(323)]
		public virtual extern bool FollowNamedDest([In][MarshalAs(UnmanagedType.BStr)] string name);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(324)]
		public virtual extern bool LoadPrinterJob([In][MarshalAs(UnmanagedType.BStr)] string name, [In] bool Append);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(326)]
		public virtual extern void New();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(329)]
		public virtual extern void CopyGraphicSelectionToClipboard();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(330)]
		public virtual extern void PasteFromClipboard();

		/// <summary>
		/// This is the angle form of rotation. `rotatePage` only accepts a direction flag.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(331)]
		public virtual extern void rotatePageByAngle([In] int Angle);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(332)]
		public virtual extern void HidePopupWindows();

		/// <summary>
		/// `Save` returns a bool, while `SaveEx` returns nothing, so a failed `SaveEx` cannot be
		/// seen through a return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(333)]
		public virtual extern bool Save([In][MarshalAs(UnmanagedType.BStr)] string Filename);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(337)]
		public virtual extern void NavigateVisitedNext();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(339)]
		public virtual extern void GroupSelection();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(340)]
		public virtual extern void CancelUpdates();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(343)]
		public virtual extern bool RedoAvailable();

		/// <summary>
		/// The interface returned by the control arrives as a runtime-callable wrapper typed as
		/// `VSPDFDoc`.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(281)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFDoc getPdfDocument();

		/// <summary>
		/// The three colour parameters are ints here but uints in `addStampAnnotation`. Moving a
		/// value above `int.MaxValue` from that call to this one needs an `unchecked` cast.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(280)]
		public virtual extern void CreateDesignStampEx([In][MarshalAs(UnmanagedType.BStr)] string Text, [In][MarshalAs(UnmanagedType.BStr)] string Subject, [In] int BaseColor, [In] int BgGradientStartColor, [In] int BgGradientEndColor);

		/// <summary>
		/// `FollowLinkDestDict` takes a dictionary object and `FollowLinkDest` takes an array
		/// object. Both are marshaled as COM interfaces, so they must be objects obtained from the
		/// control's own object model.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(202)]
		public virtual extern void FollowLinkDestDict([In][MarshalAs(UnmanagedType.Interface)] VSPDFCoreDictObj Dict);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(203)]
		public virtual extern void FollowLinkDest([In][MarshalAs(UnmanagedType.Interface)] VSPDFCoreArrayObj Dest);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(230)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFObj getSelectionObject();

		/// <summary>
		/// This is the setter matching `getSelectionObject`. It passes a `VSPDFObj` interface to
		/// the control.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(258)]
		public virtual extern void setSelectionObject([In][MarshalAs(UnmanagedType.Interface)] VSPDFObj Obj);

		/// <summary>
		/// `PagesRange` is a free-form BSTR, and the control parses it. `insertPos` is an enum
		/// value for where the pages go.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(283)]
		public virtual extern void insertPagesFromPDF([In][MarshalAs(UnmanagedType.BStr)] string Filename, [In][MarshalAs(UnmanagedType.BStr)] string Password, [In][MarshalAs(UnmanagedType.BStr)] string PagesRange, [In] TxVSPDFInsertPagesPosition insertPos);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(285)]
		public virtual extern void extractPagesToFile([In][MarshalAs(UnmanagedType.BStr)] string Filename, [In][MarshalAs(UnmanagedType.BStr)] string PagesRange);

		/// <summary>
		/// Each `add*Obj` method returns a new wrapper from the control, typed as the matching
		/// interface. The caller gets no object until the control supplies one.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(286)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFImageObj addImageObj();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(287)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFTextObj addTextObj();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(290)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFPathObj addPathObj();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(293)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFTextAnnotationObj addTextAnnotation([In] double x, [In] double y);

		/// <summary>
		/// The colours are uints here, while `CreateDesignStampEx` uses ints. The two double
		/// coordinates come first, in the same way as `addTextAnnotation`.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(300)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFStampAnnotationObj addStampAnnotation([In] double x, [In] double y, [In][MarshalAs(UnmanagedType.BStr)] string Text, [In][MarshalAs(UnmanagedType.BStr)] string Subject, [In] uint BaseColor, [In] uint BgGradientStartColor, [In] uint BgGradientEndColor);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(301)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFStampAnnotationObj addStampAnnotationPreBuild([In] double x, [In] double y, [In] TxVSPDFStamp Stamp);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(302)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFFileAttachAnnotationObj addFileAttachAnnotation([In] double x, [In] double y, [In][MarshalAs(UnmanagedType.BStr)] string Filename);

		/// <summary>
		/// `Width` and `Height` are `out`, so unlike the `ref` conversions they need no starting
		/// value. They are written only by the control.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(303)]
		public virtual extern void getPageSize([In] int PageNumber, out double Width, out double Height);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(309)]
		public virtual extern void setPageSize([In] int PageNumber, [In] double Width, [In] double Height);

		/// <summary>
		/// This has the same argument layout as `paintToDC` with a page number added at the end.
		/// The DC is again a 32-bit int.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(310)]
		public virtual extern void paintPageToDc([In] int DC, [In] double em11, [In] double em12, [In] double em21, [In] double em22, [In] double dx, [In] double dy, [In] int PageNumber);

		/// <summary>
		/// This is the per-page form of `paperToClient`: `pageIndex` comes first, and `rx` and `ry`
		/// are `ref` ints that must be assigned before the call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(312)]
		public virtual extern void pagePaperToClient([In] int pageIndex, [In] double x, [In] double y, [In][Out] ref int rx, [In][Out] ref int ry);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(313)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFPageObj getPageObj([In] int pageNum);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(319)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFLinkAnnotationObj addLinkAnnotation([In] double x, [In] double y, [In] double Width, [In] double Height, [In] int pageNum);

		/// <summary>
		/// Unlike `findTextFirst`, this carries its search text and both flags in every call,
		/// including `bottomUp` for direction.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(320)]
		public virtual extern bool findText([In][MarshalAs(UnmanagedType.BStr)] string What, [In] bool matchCase, [In] bool bottomUp);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(321)]
		public virtual extern void hideAnnotations();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(322)]
		public virtual extern void showAnnotations();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(325)]
		public virtual extern void CopyToClipboard();

		/// <summary>
		/// `Width`, `Height`, `stride` and `pixelFormat` describe the target buffer. `scan0` is a
		/// 32-bit uint, so any value passed must fit in 32 bits. The transform and page arguments
		/// follow the `paintPageToDc` layout.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(327)]
		public virtual extern void paintPageToBitmapScan([In] int Width, [In] int Height, [In] int stride, [In] TxVSPDFPixelFormat pixelFormat, [In] uint scan0, [In] double em11, [In] double em12, [In] double em21, [In] double em22, [In] double dx, [In] double dy, [In] int PageNumber);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(328)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string getOcxVersion();

		/// <summary>
		/// The colour is an int, as in `createHighlightAnnotation`, and not a uint as in the stamp
		/// calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(334)]
		public virtual extern void createInkAnnotation([In] int Color);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(335)]
		public virtual extern void createHighlightAnnotation([In] int Color);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(336)]
		public virtual extern void SaveEx([In][MarshalAs(UnmanagedType.BStr)] string Filename, [In] TxVSPDFSaveMode mode);

		/// <summary>
		/// The page range is a string, as in `insertPagesFromPDF`. The four margins are doubles
		/// passed in top, left, bottom, right order, which differs from the x, y, width, height
		/// order used elsewhere.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(338)]
		public virtual extern void cropPages([In][MarshalAs(UnmanagedType.BStr)] string pageRange, [In] double topMargin, [In] double leftMargin, [In] double bottomMargin, [In] double rightMargin);
	}

}
