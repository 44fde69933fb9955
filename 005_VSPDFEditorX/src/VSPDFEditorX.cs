/*
 * Declares managed views of a PDF editing component's COM interfaces so that .NET code can call
 * it. They cover text selection and the clipboard, object geometry and stacking, enumeration of
 * page objects and annotations, vector paths, images, link actions and printing. There is also an
 * events interface of callbacks, with one delegate per callback. No member has a managed body: the
 * runtime's COM interop forwards each call to the native object, matched by the interface GUID,
 * each member's position and its DispId. Objects move between these interfaces as COM interface
 * pointers, and several callbacks take ref parameters so that a handler's answer flows back to the
 * caller.
 */
namespace VSPDFEditorX
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("99794DC8-3E21-47B6-BA07-1347E64445C8"), TypeLibType(0x1040)]
    public partial interface IVSPDFTextObj
    {
        /// <summary>
        /// In a ComImport interface the declaration order of the members fixes their vtable slots.
        /// Inserting, removing or reordering members breaks vtable calls even when every DispId is
        /// unchanged. The Text argument is marshaled from a managed string to a BSTR.
        /// </summary>
        [DispId(0xd6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void insertText([MarshalAs(UnmanagedType.BStr), In] string Text);
        /// <summary>
        /// InternalCall together with MethodCodeType.Runtime means the runtime supplies the call,
        /// so there is nothing to implement on the managed side.
        /// </summary>
        [DispId(0xd7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void HideSelection();
        [DispId(0xd8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ClearSelection();
        [DispId(0xd9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CopyToClipboard();
        [DispId(0xda), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CutToClipboard();
        [DispId(0xdb), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void PasteFromClipboard();
    }

    [ComImport, TypeLibType(0x1040), Guid("1E3C1E1C-BCCE-4451-A3D3-C604B11317D4")]
    public interface IVSPDFXObjectObj
    {
        /// <summary>
        /// The result is marshaled as a COM interface pointer. DispId 0xc9 also appears in
        /// IVSPDFObj and IVSPDFPathObj, which is allowed because dispatch ids only need to be
        /// unique within one interface.
        /// </summary>
        [DispId(0xc9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        VSPDFCoreStreamObj getStream();
        /// <summary>
        /// Obj is In only, so the object is handed to the native side and nothing is written back
        /// into the caller's reference.
        /// </summary>
        [DispId(0xca), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void addObject([MarshalAs(UnmanagedType.Interface), In] VSPDFObj Obj);
    }

    [ComImport, TypeLibType(0x1040), Guid("2924365E-9E36-4010-9E9D-DDF33DE8F462")]
    public interface IVSPDFObj
    {
        [DispId(0xc9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        VSPDFPenObj getPen();
        [DispId(0xca), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        VSPDFBrushObj getBrush();
        /// <summary>
        /// getBounds returns x, y, Width and Height in this same order, so values read there line
        /// up with these arguments position by position.
        /// </summary>
        [DispId(0xcb), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void setBounds([In] double x, [In] double y, [In] double Width, [In] double Height);
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void BringToFront();
        [DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SendToBack();
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void BringForward();
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SendBackward();
        [DispId(0xd0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void MoveBy([In] double sx, [In] double sy);
        [DispId(0xd1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void MoveTo([In] double x, [In] double y);
        /// <summary>
        /// DispId 210 is written in decimal and equals 0xd2, so it keeps the run from 0xd1 to 0xd3
        /// unbroken. Any new id must avoid every value already used in this interface.
        /// </summary>
        [DispId(210), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void scale([In] double sx, [In] double sy);
        /// <summary>
        /// rotatePivot takes explicit pivot coordinates after the angle, while rotateCenter takes
        /// the angle and a bool instead of a point.
        /// </summary>
        [DispId(0xd3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void rotatePivot([In] double theta, [In] double x, [In] double y);
        [DispId(0xd4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void rotateCenter([In] double theta, [In] bool center);
        /// <summary>
        /// getMatrix yields the same six values in the same parameter order, so its outputs map one
        /// to one onto these arguments.
        /// </summary>
        [DispId(0xd5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void setMatrix([In] double m1, [In] double m2, [In] double m3, [In] double m4, [In] double tx, [In] double ty);
        /// <summary>
        /// The out parameters are filled by the interop layer on return, so the caller's variables
        /// need no prior value.
        /// </summary>
        [DispId(0xd6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void getMatrix(out double m1, out double m2, out double m3, out double m4, out double tx, out double ty);
        [DispId(0xd7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void getBounds(out double x, out double y, out double Width, out double Height);
        /// <summary>
        /// 220 equals 0xdc, which leaves a gap after 0xd7. Gaps are allowed, but the value must not
        /// collide with another id here.
        /// </summary>
        [DispId(220), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Delete();
    }

    [ComImport, TypeLibType(0x1040), Guid("B89ACA4B-1E4C-412B-BA0C-148F21C800AD")]
    public interface IVSPDFPageObj
    {
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int getObjectsCount();
        /// <summary>
        /// This is cursor-style enumeration: the caller passes back the object it already holds to
        /// get the one that follows. Attribute order inside the brackets has no effect.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xce)][return: MarshalAs(UnmanagedType.Interface)]
        VSPDFObj getNextObject([In, MarshalAs(UnmanagedType.Interface)] VSPDFObj CurrentObj);
        /// <summary>
        /// getNextAnnotation has DispId 0xcd but is declared after getNextObject (0xce). Vtable
        /// position follows declaration order, not DispId order, so these lines must stay where
        /// they are.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)][DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        VSPDFAnnotationObj getNextAnnotation([In, MarshalAs(UnmanagedType.Interface)] VSPDFAnnotationObj CurrentObj);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xcf)][return: MarshalAs(UnmanagedType.Interface)]
        VSPDFAnnotationObj getNextAnnotComment([In, MarshalAs(UnmanagedType.Interface)] VSPDFAnnotationObj CurrentObj);
        /// <summary>
        /// The reply walk takes both the annotation dictionary and the current reply, which ties
        /// each step to one annotation's replies.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd0)][return: MarshalAs(UnmanagedType.Interface)]
        VSPDFCoreDictObj getNextAnnotCommentReply([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreDictObj annotObj, [In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreDictObj CurrentObj);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd1)][return: MarshalAs(UnmanagedType.Interface)]
        VSPDFCoreDictObj getNextAnnotCommentDict([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreDictObj currentDict);
    }

    [ComImport, TypeLibType(0x1040), Guid("057CD91A-A6EB-4C81-823E-FF71F39644FC")]
    public interface IVSPDFPathObj
    {
        [DispId(0xc9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void addLine([In] double x1, [In] double y1, [In] double x2, [In] double y2);
        /// <summary>
        /// The Bezier takes four points as eight doubles in x, y pairs, in the order the points are
        /// listed.
        /// </summary>
        [DispId(0xca), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void addBezier([In] double x1, [In] double y1, [In] double x2, [In] double y2, [In] double x3, [In] double y3, [In] double x4, [In] double y4);
        /// <summary>
        /// The parameters are named x1 and x2, but by position they are an origin followed by Width
        /// and Height. Callers must go by position.
        /// </summary>
        [DispId(0xcb), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void addRect([In] double x1, [In] double x2, [In] double Width, [In] double Height);
        /// <summary>
        /// The fill mode enum crosses the boundary as its underlying integer, so the native side
        /// receives the numeric value.
        /// </summary>
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        TxVSPDFPathFillMode getFillMode();
        [DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void setFillMode([In] TxVSPDFPathFillMode fillMode);
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void clearPath();
        /// <summary>
        /// The native path handle is typed as a uint, and setNativeGdipPath takes a value of the
        /// same type back.
        /// </summary>
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        uint getNativeGdipPath();
        [DispId(0xd0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void setNativeGdipPath([In] uint gdipPathHandle);
        [DispId(0xd1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void beginPathData();
        [DispId(210), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void endPathData();
        /// <summary>
        /// The point type is a plain int rather than an enum, so nothing on the managed side checks
        /// its value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd3)]
        void addPathPoint([In] double x, [In] double y, [In] int pointType);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd4)]
        void closeFigure();
    }

    [ComImport, TypeLibType(0x1040), Guid("04497585-719A-460E-B4B1-B3E2A6912A20")]
    public interface IVSPDFImageObj
    {
        /// <summary>
        /// Filename is marshaled as a BSTR.
        /// </summary>
        [DispId(0xc9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void loadFromFile([In, MarshalAs(UnmanagedType.BStr)] string Filename);
        /// <summary>
        /// Stream is passed as a raw IUnknown pointer, so no interface is checked on the managed
        /// side and any COM-callable object can be passed.
        /// </summary>
        [DispId(0xca), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void loadFromIStream([MarshalAs(UnmanagedType.IUnknown), In] object Stream);
    }

    [ComImport, TypeLibType(0x1040), Guid("612AB37C-9E2E-457C-A71B-B476A6078AA6")]
    public interface IVSPDFLinkAnnotationObj
    {
        /// <summary>
        /// LinkAction is the only member here that returns an object. The create methods all return
        /// nothing.
        /// </summary>
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        VSPDFLinkActionObj LinkAction();
        [DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CreateLaunchAction();
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void createGotoAction();
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void createGotoRAction();
        [DispId(0xd0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void createJSAction();
        [DispId(0xd1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void createUrlAction();
    }

    [ComImport, TypeLibType(0x1040), Guid("AA172F27-7B2D-49ED-9FA5-B2F70B7BEBC3")]
    public interface IVSPDFPrinter
    {
        /// <summary>
        /// Each printer method reports its result as a bool, using the interop layer's default bool
        /// marshaling for COM interfaces.
        /// </summary>
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool print();
        /// <summary>
        /// The paper size is a plain int, and the managed side constrains its range in no way.
        /// </summary>
        [DispId(0xd0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool setPaperSize([In] int paperSize);
        [DispId(0xd1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool printWithDialog();
        /// <summary>
        /// 0xd8 leaves a gap after 0xd1, so ids in this interface are not contiguous.
        /// </summary>
        [DispId(0xd8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool printDoc();
    }

    /// <summary>
    /// These are callbacks that a managed sink implements and the native side invokes by DispId.
    /// Its attributes differ from the other interfaces, so it should not be copied as a template
    /// for them.
    /// </summary>
    [TypeLibType(0x1000), Guid("5009399D-8F2A-4A9A-87B4-E7447049FEF0"), InterfaceType(2), ComImport]
    public interface IVSPDFEditEvents
    {
        /// <summary>
        /// PreserveSig makes the runtime use the signature exactly as written, with no HRESULT
        /// translation. Only the first five callbacks carry it.
        /// </summary>
        [DispId(0xca), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnZoomChanged();
        [DispId(0xcb), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnClick();
        [DispId(0xcc), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnDblClick();
        /// <summary>
        /// Key is In/Out, so a handler that assigns it changes the value the native side receives
        /// back.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xcd)]
        void OnKeyPress([In, Out] ref short Key);
        /// <summary>
        /// OnPageChange has the lowest id here (0xc9) but sits in fifth place, so its vtable slot
        /// does not follow its DispId.
        /// </summary>
        [DispId(0xc9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnPageChange();
        /// <summary>
        /// Password is a BSTR and both parameters are In/Out, so whatever the handler assigns to
        /// Password and Cancel is marshaled back to the caller.
        /// </summary>
        [DispId(0xce), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOpenPassword([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Password, [In, Out] ref bool Cancel);
        /// <summary>
        /// Both page numbers arrive as plain ints, and nothing on the managed side relates
        /// PageNumber to totalPages.
        /// </summary>
        [DispId(0xcf), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnPrintProgress([In] int PageNumber, [In] int totalPages);
        /// <summary>
        /// Only Cancel is writable by the handler; linkData is In only.
        /// </summary>
        [DispId(0xd0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnHyperlink([In, MarshalAs(UnmanagedType.BStr)] string linkData, [In, Out] ref bool Cancel);
        /// <summary>
        /// The position arrives as two ints, and Handled is the only value returned to the caller.
        /// </summary>
        [DispId(0xd1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnContextPopup([In] int x, [In] int y, [In, Out] ref bool Handled);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(210)]
        void OnSelectionChanged();
        /// <summary>
        /// paintDc arrives as a plain int, with no wrapper type.
        /// </summary>
        [DispId(0xd3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCustomPaint([In] int paintDc);
        /// <summary>
        /// Percent is a float while PageNumber is an int. DispId 0xd5 is declared after 210 (0xd2),
        /// another place where order and ids diverge.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd5)]
        void OnSaveProgress([In] int PageNumber, [In] float Percent);
        /// <summary>
        /// pdfFileName is In only, while Handled, resultFileName and resultStream are all In/Out. A
        /// handler can therefore return a file name as a BSTR or an object as IUnknown. DispId 230
        /// equals 0xe6, the highest in this interface.
        /// </summary>
        [DispId(230), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnLinkLoadFile([In, Out] ref bool Handled, [In, MarshalAs(UnmanagedType.BStr)] string pdfFileName, [MarshalAs(UnmanagedType.BStr), In, Out] ref string resultFileName, [MarshalAs(UnmanagedType.IUnknown), In, Out] ref object resultStream);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd4)]
        void OnBeforeScroll();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd6)]
        void OnAfterScroll();
        /// <summary>
        /// CanSelect is In/Out, so the handler's choice is copied back for the object passed in.
        /// </summary>
        [DispId(0xd7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnSelectObject([In, MarshalAs(UnmanagedType.Interface)] VSPDFObj Obj, [In, Out] ref bool CanSelect);
        [DispId(0xd8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnBeforeSaveDocument();
        [DispId(0xd9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnPageRendered([In] int pageNum);
        [DispId(0xda), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnObjectPosChanged([In, MarshalAs(UnmanagedType.Interface)] VSPDFObj Obj);
        [DispId(0xdb), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnObjectCreated([In, MarshalAs(UnmanagedType.Interface)] VSPDFObj Obj);
    }

    /// <summary>
    /// Each delegate repeats the signature of the same-named IVSPDFEditEvents member, parameter for
    /// parameter, including ref and marshaling attributes. Changing one without the other breaks
    /// that match. ComVisible(false) keeps them out of COM exports.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnAfterScrollEventHandler();

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnBeforeSaveDocumentEventHandler();

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnBeforeScrollEventHandler();

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnClickEventHandler();

    /// <summary>
    /// Handled stays a ref parameter here, so when several handlers are combined each one sees the
    /// value the previous one left.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnContextPopupEventHandler([In] int x, [In] int y, [In, Out] ref bool Handled);

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnCustomPaintEventHandler([In] int paintDc);

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnDblClickEventHandler();

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnHyperlinkEventHandler([In, MarshalAs(UnmanagedType.BStr)] string linkData, [In, Out] ref bool Cancel);

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnKeyPressEventHandler([In, Out] ref short Key);

    /// <summary>
    /// The four parameters appear in the same order as in OnLinkLoadFile, with the same In/Out and
    /// marshaling attributes, including IUnknown for resultStream.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnLinkLoadFileEventHandler([In, Out] ref bool Handled, [In, MarshalAs(UnmanagedType.BStr)] string pdfFileName, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string resultFileName, [MarshalAs(UnmanagedType.IUnknown), In, Out] ref object resultStream);

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnObjectCreatedEventHandler([In, MarshalAs(UnmanagedType.Interface)] VSPDFObj Obj);

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnObjectPosChangedEventHandler([MarshalAs(UnmanagedType.Interface), In] VSPDFObj Obj);

    /// <summary>
    /// Password and Cancel are both ref, mirroring OnOpenPassword, so a handler answers by
    /// assignment rather than by a return value.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnOpenPasswordEventHandler([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Password, [In, Out] ref bool Cancel);

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnPageChangeEventHandler();

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnPageRenderedEventHandler([In] int pageNum);

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnPrintProgressEventHandler([In] int PageNumber, [In] int totalPages);

    /// <summary>
    /// The float Percent and the int PageNumber match OnSaveProgress exactly. Changing either type
    /// here breaks the pairing.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnSaveProgressEventHandler([In] int PageNumber, [In] float Percent);

    /// <summary>
    /// CanSelect is ref, mirroring OnSelectObject, while Obj is passed in only.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnSelectObjectEventHandler([MarshalAs(UnmanagedType.Interface), In] VSPDFObj Obj, [In, Out] ref bool CanSelect);

    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnSelectionChangedEventHandler();

    /// <summary>
    /// This delegate matches OnZoomChanged, which has no parameters.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFEditEvents_OnZoomChangedEventHandler();
}
