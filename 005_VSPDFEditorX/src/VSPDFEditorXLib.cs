/*
 * Declares runtime-callable wrappers for a set of VSPDF COM classes; each is a ComImport class
 * whose Guid is the CLSID the runtime uses to create the COM object when the class is constructed
 * with new. None of the methods has a managed body: the runtime forwards each InternalCall extern
 * member to the matching member of the COM object, and each DispId fixes that member's dispatch
 * identifier for late-bound callers. Objects pass between the classes as interface values: a page
 * hands out its objects and annotations, an XObject accepts objects and exposes a stream, and a
 * drawable object exposes pen and brush objects.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace VSPDFEditorX
{
	/// <summary>
	/// TypeLibType 2 is TypeLibTypeFlags.FCanCreate and ClassInterface 0 is
	/// ClassInterfaceType.None, so no class interface is generated and callers reach the members
	/// through the implemented interfaces; every class in this namespace uses the same pair.
	/// </summary>
	[ComImport, Guid("3A14D6C4-9E13-45B4-B1DB-C1B11D16E901"), TypeLibType((short)2), ClassInterface((short)0)]
	public class VSPDFPrinterClass : IVSPDFPrinter, VSPDFPrinter
	{
		/// <summary>
		/// The printing methods report their outcome only through the bool they return, so a false
		/// result arrives as a value that callers must check.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcf)]
		public virtual extern bool print();
		/// <summary>
		/// paperSize is passed through unchanged as an int; the values it accepts are defined by
		/// the COM component, not here.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd0)]
		public virtual extern bool setPaperSize([In] int paperSize);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd1)]
		public virtual extern bool printWithDialog();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd8)]
		public virtual extern bool printDoc();
	}
	[ComImport, Guid("6162951A-74BA-4A29-A55C-849BC9068763"), TypeLibType((short)2), ClassInterface((short)0)]
	public class VSPDFImageObjClass : IVSPDFImageObj, VSPDFImageObj
	{
		/// <summary>
		/// Filename is marshalled as a BSTR, so a null string reaches the component as a null BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xc9)]
		public virtual extern void loadFromFile([In][MarshalAs(UnmanagedType.BStr)] string Filename);
		/// <summary>
		/// The argument is marshalled as a plain IUnknown pointer, so no managed type check is made
		/// on the stream; the component decides what it accepts.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xca)]
		public virtual extern void loadFromIStream([In][MarshalAs(UnmanagedType.IUnknown)] object Stream);
	}
	[ComImport, ClassInterface((short)0), TypeLibType((short)2), Guid("C085AF6C-C280-47D4-9643-BAF551A2D8E6")]
	public class VSPDFLinkAnnotationObjClass : IVSPDFLinkAnnotationObj, VSPDFLinkAnnotationObj
	{
		/// <summary>
		/// The create methods below take no arguments and return nothing, so in this wrapper the
		/// only handle to an action is the interface returned here.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcc)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFLinkActionObj LinkAction();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcd)]
		public virtual extern void CreateLaunchAction();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xce)]
		public virtual extern void createGotoAction();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcf)]
		public virtual extern void createGotoRAction();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd0)]
		public virtual extern void createJSAction();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd1)]
		public virtual extern void createUrlAction();
	}
	[ComImport, Guid("350654D7-7CE0-4BB6-A0AF-7C0D394575E6"), TypeLibType((short)2), ClassInterface((short)0)]
	public class VSPDFTextObjClass : IVSPDFTextObj, VSPDFTextObj
	{
		/// <summary>
		/// Text is marshalled as a BSTR; the selection and clipboard methods that follow take no
		/// arguments and act on state held inside the COM object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd6)]
		public virtual extern void insertText([In][MarshalAs(UnmanagedType.BStr)] string Text);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd7)]
		public virtual extern void HideSelection();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd8)]
		public virtual extern void ClearSelection();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd9)]
		public virtual extern void CopyToClipboard();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xda)]
		public virtual extern void CutToClipboard();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xdb)]
		public virtual extern void PasteFromClipboard();
	}
	[ComImport, TypeLibType((short)2), Guid("500D0098-3F27-4CED-8DD3-A646913D9683"), ClassInterface((short)0)]
	public class VSPDFObjClass : IVSPDFObj, VSPDFObj
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xc9)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFPenObj getPen();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xca)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFBrushObj getBrush();
		/// <summary>
		/// The four values are in the same order as the out parameters of getBounds, so bounds read
		/// there can be passed back here unchanged.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcb)]
		public virtual extern void setBounds([In] double x, [In] double y, [In] double Width, [In] double Height);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcc)]
		public virtual extern void BringToFront();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcd)]
		public virtual extern void SendToBack();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xce)]
		public virtual extern void BringForward();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcf)]
		public virtual extern void SendBackward();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd0)]
		public virtual extern void MoveBy([In] double sx, [In] double sy);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd1)]
		public virtual extern void MoveTo([In] double x, [In] double y);
		/// <summary>
		/// The DispId is written in decimal; 210 is 0xd2, between the 0xd1 and 0xd3 used by its
		/// neighbours.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(210)]
		public virtual extern void scale([In] double sx, [In] double sy);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd3)]
		public virtual extern void rotatePivot([In] double theta, [In] double x, [In] double y);
		/// <summary>
		/// Unlike rotatePivot, which takes an explicit pivot point, this overload takes only the
		/// angle and a flag.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd4)]
		public virtual extern void rotateCenter([In] double theta, [In] bool center);
		/// <summary>
		/// The six values follow the same order as the out parameters of getMatrix, so a
		/// read-modify-write keeps m1 to m4 first and tx, ty last.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd5)]
		public virtual extern void setMatrix([In] double m1, [In] double m2, [In] double m3, [In] double m4, [In] double tx, [In] double ty);
		/// <summary>
		/// The COM method writes all six out values and the runtime copies them back to the
		/// caller's variables.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd6)]
		public virtual extern void getMatrix(out double m1, out double m2, out double m3, out double m4, out double tx, out double ty);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd7)]
		public virtual extern void getBounds(out double x, out double y, out double Width, out double Height);
		/// <summary>
		/// 220 is 0xdc in the hexadecimal notation used by the other DispIds.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(220)]
		public virtual extern void Delete();
	}
	[ComImport, TypeLibType((short)2), Guid("13C5D239-D4F9-4E4B-807A-9579048C35E5"), ClassInterface((short)0)]
	public class VSPDFXObjectObjClass : IVSPDFXObjectObj, VSPDFXObjectObj
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xc9)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFCoreStreamObj getStream();
		/// <summary>
		/// Obj is marshalled as an interface pointer, so any object implementing VSPDFObj, such as
		/// a VSPDFObjClass instance, can be passed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xca)]
		public virtual extern void addObject([In][MarshalAs(UnmanagedType.Interface)] VSPDFObj Obj);
	}
	[ComImport, TypeLibType((short)2), ClassInterface((short)0), Guid("5A3FE9D2-EC72-4758-861D-C89372CE6909")]
	public class VSPDFXObjectRefObjClass : IVSPDFXObjectRefObj, VSPDFXObjectRefObj
	{
		/// <summary>
		/// Returns the XObject this reference object points to, as a VSPDFXObjectObj whose stream
		/// and contents are reached through getStream and addObject.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xca)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFXObjectObj getXObject();
	}
	[ComImport, Guid("BFB42F8B-09D3-4C70-A50E-84C69E0E80E0"), ClassInterface((short)0), TypeLibType((short)2)]
	public class VSPDFPageObjClass : IVSPDFPageObj, VSPDFPageObj
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcc)]
		public virtual extern int getObjectsCount();
		/// <summary>
		/// Takes the current object and returns the next one, so a page is walked by feeding each
		/// result back in; what ends the walk is decided by the component.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xce)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFObj getNextObject([In][MarshalAs(UnmanagedType.Interface)] VSPDFObj CurrentObj);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcd)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFAnnotationObj getNextAnnotation([In][MarshalAs(UnmanagedType.Interface)] VSPDFAnnotationObj CurrentObj);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcf)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFAnnotationObj getNextAnnotComment([In][MarshalAs(UnmanagedType.Interface)] VSPDFAnnotationObj CurrentObj);
		/// <summary>
		/// Needs both the annotation dictionary and the current reply dictionary, because replies
		/// are walked relative to their annotation rather than to the page.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd0)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFCoreDictObj getNextAnnotCommentReply([In][MarshalAs(UnmanagedType.Interface)] VSPDFCoreDictObj annotObj, [In][MarshalAs(UnmanagedType.Interface)] VSPDFCoreDictObj CurrentObj);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd1)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern VSPDFCoreDictObj getNextAnnotCommentDict([In][MarshalAs(UnmanagedType.Interface)] VSPDFCoreDictObj currentDict);
	}
	[ComImport, ClassInterface((short)0), TypeLibType((short)2), Guid("243B3927-1D04-48A5-BA37-0891F45534B0")]
	public class VSPDFPathObjClass : IVSPDFPathObj, VSPDFPathObj
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xc9)]
		public virtual extern void addLine([In] double x1, [In] double y1, [In] double x2, [In] double y2);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xca)]
		public virtual extern void addBezier([In] double x1, [In] double y1, [In] double x2, [In] double y2, [In] double x3, [In] double y3, [In] double x4, [In] double y4);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcb)]
		public virtual extern void addRect([In] double x1, [In] double x2, [In] double Width, [In] double Height);
		/// <summary>
		/// The fill mode crosses the COM boundary as the underlying integer of TxVSPDFPathFillMode,
		/// so getFillMode and setFillMode exchange the same values.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcc)]
		public virtual extern TxVSPDFPathFillMode getFillMode();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcd)]
		public virtual extern void setFillMode([In] TxVSPDFPathFillMode fillMode);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xce)]
		public virtual extern void clearPath();
		/// <summary>
		/// The handle is a 32-bit uint, the same type setNativeGdipPath takes, so a handle read
		/// here can be handed straight back to it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xcf)]
		public virtual extern uint getNativeGdipPath();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd0)]
		public virtual extern void setNativeGdipPath([In] uint gdipPathHandle);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd1)]
		public virtual extern void beginPathData();
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(210)]
		public virtual extern void endPathData();
		/// <summary>
		/// pointType is passed through as a plain int; the point kinds it encodes are defined by
		/// the component.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd3)]
		public virtual extern void addPathPoint([In] double x, [In] double y, [In] int pointType);
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0xd4)]
		public virtual extern void closeFigure();
	}
}
