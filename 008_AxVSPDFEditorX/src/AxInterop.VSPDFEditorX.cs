/*
 * Turns callbacks from the VSPDFEditorX COM control into .NET events raised on an AxVSPDFEdit
 * parent. AxVSPDFEditEventMulticaster implements IVSPDFEditEvents. Each callback packs its
 * arguments into one of the holder classes declared here, or into a plain EventArgs when it has
 * none. It then calls the parent's matching RaiseOn method, passing the parent as sender. For
 * parameters passed by ref, the callback copies the holder's fields back after that call returns.
 * This is how handlers change values the control sees, and it is why the holders expose public
 * mutable fields.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using VSPDFEditorX;

namespace AxVSPDFEditorX {
	/// <summary>
	/// Holds the key code for OnKeyPress. OnKeyPress writes key back to its ref parameter after
	/// handlers run, so a handler can replace the key.
	/// </summary>
	public class IVSPDFEditEvents_OnKeyPressEvent {
		public short key;
		public IVSPDFEditEvents_OnKeyPressEvent (short key) {
			this.key = key;
		}
	}
	/// <summary>
	/// OnOpenPassword copies both fields back after the raise. A handler can supply the password,
	/// set cancel, or do both.
	/// </summary>
	public class IVSPDFEditEvents_OnOpenPasswordEvent {
		public string password;
		public bool cancel;
		public IVSPDFEditEvents_OnOpenPasswordEvent (string password, bool cancel) {
			this.password = password;
			this.cancel = cancel;
		}
	}
	/// <summary>
	/// Progress data only. OnPrintProgress reads nothing back, so a handler that changes these
	/// fields has no effect on the control.
	/// </summary>
	public class IVSPDFEditEvents_OnPrintProgressEvent {
		public int pageNumber;
		public int totalPages;
		public IVSPDFEditEvents_OnPrintProgressEvent (int pageNumber, int totalPages) {
			this.pageNumber = pageNumber;
			this.totalPages = totalPages;
		}
	}
	/// <summary>
	/// Only cancel returns to the control. OnHyperlink never reads linkData after the raise, so
	/// edits to it are dropped.
	/// </summary>
	public class IVSPDFEditEvents_OnHyperlinkEvent {
		public string linkData;
		public bool cancel;
		public IVSPDFEditEvents_OnHyperlinkEvent (string linkData, bool cancel) {
			this.linkData = linkData;
			this.cancel = cancel;
		}
	}
	/// <summary>
	/// The coordinates are input only. handled is the sole field OnContextPopup copies back to its
	/// ref parameter.
	/// </summary>
	public class IVSPDFEditEvents_OnContextPopupEvent {
		public int x;
		public int y;
		public bool handled;
		public IVSPDFEditEvents_OnContextPopupEvent (int x, int y, bool handled) {
			this.x = x;
			this.y = y;
			this.handled = handled;
		}
	}
	/// <summary>
	/// paintDc arrives as a plain int and is not read back after handlers return.
	/// </summary>
	public class IVSPDFEditEvents_OnCustomPaintEvent {
		public int paintDc;
		public IVSPDFEditEvents_OnCustomPaintEvent (int paintDc) {
			this.paintDc = paintDc;
		}
	}
	/// <summary>
	/// Page number and percent as passed by the control. Nothing is copied back.
	/// </summary>
	public class IVSPDFEditEvents_OnSaveProgressEvent {
		public int pageNumber;
		public float percent;
		public IVSPDFEditEvents_OnSaveProgressEvent (int pageNumber, float percent) {
			this.pageNumber = pageNumber;
			this.percent = percent;
		}
	}
	/// <summary>
	/// pdfFileName is input only. OnLinkLoadFile copies handled, resultFileName and resultStream
	/// back, so a handler can return either a file name or a stream object. Changing pdfFileName
	/// has no effect.
	/// </summary>
	public class IVSPDFEditEvents_OnLinkLoadFileEvent {
		public bool handled;
		public string	pdfFileName;
		public string	resultFileName;
		public object resultStream;
		public IVSPDFEditEvents_OnLinkLoadFileEvent (bool handled, string	pdfFileName, string resultFileName, object resultStream) {
			this.handled = handled;
			this.pdfFileName = pdfFileName;
			this.resultFileName = resultFileName;
			this.resultStream = resultStream;
		}
	}
	/// <summary>
	/// canSelect is copied back after the raise, letting a handler veto selection of obj.
	/// </summary>
	public class IVSPDFEditEvents_OnSelectObjectEvent {
		public VSPDFObj obj;
		public bool canSelect;
		public IVSPDFEditEvents_OnSelectObjectEvent (VSPDFObj obj, bool canSelect) {
			this.obj = obj;
			this.canSelect = canSelect;
		}
	}
	/// <summary>
	/// Carries the page number reported by OnPageRendered, with no return path.
	/// </summary>
	public class IVSPDFEditEvents_OnPageRenderedEvent {
		public int pageNum;
		public IVSPDFEditEvents_OnPageRenderedEvent (int pageNum) {
			this.pageNum = pageNum;
		}
	}
	/// <summary>
	/// Wraps the object whose position changed. Nothing flows back to the control.
	/// </summary>
	public class IVSPDFEditEvents_OnObjectPosChangedEvent {
		public VSPDFObj obj;
		public IVSPDFEditEvents_OnObjectPosChangedEvent (VSPDFObj obj) {
			this.obj = obj;
		}
	}
	/// <summary>
	/// Wraps the newly created object. Nothing flows back to the control.
	/// </summary>
	public class IVSPDFEditEvents_OnObjectCreatedEvent {
		public VSPDFObj obj;
		public IVSPDFEditEvents_OnObjectCreatedEvent (VSPDFObj obj) {
			this.obj = obj;
		}
	}
	/// <summary>
	/// ClassInterfaceType.None stops COM interop from generating a class interface. COM callers
	/// then reach this sink only through IVSPDFEditEvents.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class AxVSPDFEditEventMulticaster : VSPDFEditorX.IVSPDFEditEvents {
		/// <summary>
		/// The parent is both the target of every RaiseOn call and the sender handed to handlers.
		/// </summary>
		private AxVSPDFEdit parent;
		public AxVSPDFEditEventMulticaster (AxVSPDFEdit parent) {
			this.parent = parent;
		}
		public virtual void OnZoomChanged () {
			EventArgs e = new EventArgs ();
			parent.RaiseOnOnZoomChanged (parent, e);
		}
		public virtual void OnClick () {
			EventArgs e = new EventArgs ();
			parent.RaiseOnOnClick (parent, e);
		}
		public virtual void OnDblClick () {
			EventArgs e = new EventArgs ();
			parent.RaiseOnOnDblClick (parent, e);
		}
		/// <summary>
		/// The ref key is overwritten with e.key once the raise returns. If a handler sets e.key to
		/// 0, the control receives 0. If no handler changes it, the original value goes back
		/// unchanged.
		/// </summary>
		public virtual void OnKeyPress (ref short key) {
			IVSPDFEditEvents_OnKeyPressEvent e = new IVSPDFEditEvents_OnKeyPressEvent (key);
			parent.RaiseOnOnKeyPress (parent, e);
			key = e.key;
		}
		public virtual void OnPageChange () {
			EventArgs e = new EventArgs ();
			parent.RaiseOnOnPageChange (parent, e);
		}
		/// <summary>
		/// Both fields are assigned only after the raise. If a handler sets e.password and leaves
		/// cancel false, the control gets the new password and does not cancel.
		/// </summary>
		public virtual void OnOpenPassword (ref string password, ref bool cancel) {
			IVSPDFEditEvents_OnOpenPasswordEvent e = new IVSPDFEditEvents_OnOpenPasswordEvent (password, cancel);
			parent.RaiseOnOnOpenPassword (parent, e);
			password = e.password;
			cancel = e.cancel;
		}
		public virtual void OnPrintProgress (int pageNumber, int totalPages) {
			IVSPDFEditEvents_OnPrintProgressEvent e = new IVSPDFEditEvents_OnPrintProgressEvent (pageNumber, totalPages);
			parent.RaiseOnOnPrintProgress (parent, e);
		}
		/// <summary>
		/// linkData is passed by value, so only the cancel decision is written back.
		/// </summary>
		public virtual void OnHyperlink (string linkData, ref bool cancel) {
			IVSPDFEditEvents_OnHyperlinkEvent e = new IVSPDFEditEvents_OnHyperlinkEvent (linkData, cancel);
			parent.RaiseOnOnHyperlink (parent, e);
			cancel = e.cancel;
		}
		/// <summary>
		/// The handler sees the popup position in x and y, and only handled is returned through the
		/// ref parameter.
		/// </summary>
		public virtual void OnContextPopup (int x, int y, ref bool handled) {
			IVSPDFEditEvents_OnContextPopupEvent e = new IVSPDFEditEvents_OnContextPopupEvent (x, y, handled);
			parent.RaiseOnOnContextPopup (parent, e);
			handled = e.handled;
		}
		public virtual void OnSelectionChanged () {
			EventArgs e = new EventArgs ();
			parent.RaiseOnOnSelectionChanged (parent, e);
		}
		public virtual void OnCustomPaint (int paintDc) {
			IVSPDFEditEvents_OnCustomPaintEvent e = new IVSPDFEditEvents_OnCustomPaintEvent (paintDc);
			parent.RaiseOnOnCustomPaint (parent, e);
		}
		public virtual void OnSaveProgress (int pageNumber, float percent) {
			IVSPDFEditEvents_OnSaveProgressEvent e = new IVSPDFEditEvents_OnSaveProgressEvent (pageNumber, percent);
			parent.RaiseOnOnSaveProgress (parent, e);
		}
		/// <summary>
		/// Three of the four parameters are ref. For example, a handler sets e.handled = true and
		/// e.resultStream to some object. The control then receives true and that object, along
		/// with whatever e.resultFileName holds, even if it is unchanged.
		/// </summary>
		public virtual void OnLinkLoadFile (ref bool handled, string	pdfFileName, ref string resultFileName, ref object resultStream) {
			IVSPDFEditEvents_OnLinkLoadFileEvent e = new IVSPDFEditEvents_OnLinkLoadFileEvent (handled, pdfFileName, resultFileName, resultStream);
			parent.RaiseOnOnLinkLoadFile (parent, e);
			handled = e.handled;
			resultFileName = e.resultFileName;
			resultStream = e.resultStream;
		}
		public virtual void OnBeforeScroll () {
			EventArgs e = new EventArgs ();
			parent.RaiseOnOnBeforeScroll (parent, e);
		}
		public virtual void OnAfterScroll () {
			EventArgs e = new EventArgs ();
			parent.RaiseOnOnAfterScroll (parent, e);
		}
		/// <summary>
		/// The obj reference is shared with the holder without copying. Only canSelect is written
		/// back.
		/// </summary>
		public virtual void OnSelectObject (VSPDFObj	obj, ref bool	canSelect) {
			IVSPDFEditEvents_OnSelectObjectEvent e = new IVSPDFEditEvents_OnSelectObjectEvent (obj, canSelect);
			parent.RaiseOnOnSelectObject (parent, e);
			canSelect = e.canSelect;
		}
		public virtual void OnBeforeSaveDocument () {
			EventArgs e = new EventArgs ();
			parent.RaiseOnOnBeforeSaveDocument (parent, e);
		}
		public virtual void OnPageRendered (int pageNum) {
			IVSPDFEditEvents_OnPageRenderedEvent e = new IVSPDFEditEvents_OnPageRenderedEvent (pageNum);
			parent.RaiseOnOnPageRendered (parent, e);
		}
		public virtual void OnObjectPosChanged (VSPDFObj	obj) {
			IVSPDFEditEvents_OnObjectPosChangedEvent e = new IVSPDFEditEvents_OnObjectPosChangedEvent (obj);
			parent.RaiseOnOnObjectPosChanged (parent, e);
		}
		public virtual void OnObjectCreated (VSPDFObj	obj) {
			IVSPDFEditEvents_OnObjectCreatedEvent e = new IVSPDFEditEvents_OnObjectCreatedEvent (obj);
			parent.RaiseOnOnObjectCreated (parent, e);
		}
	}
	/// <summary>
	/// Typed handler signatures for the holder classes. The parameterless callbacks use plain
	/// EventArgs and need no delegate declared here.
	/// </summary>
	public delegate void IVSPDFEditEvents_OnContextPopupEventHandler(object sender, IVSPDFEditEvents_OnContextPopupEvent e);
	public delegate void IVSPDFEditEvents_OnCustomPaintEventHandler(object sender, IVSPDFEditEvents_OnCustomPaintEvent e);
	public delegate void IVSPDFEditEvents_OnHyperlinkEventHandler(object sender, IVSPDFEditEvents_OnHyperlinkEvent e);
	public delegate void IVSPDFEditEvents_OnKeyPressEventHandler(object sender, IVSPDFEditEvents_OnKeyPressEvent e);
	public delegate void IVSPDFEditEvents_OnLinkLoadFileEventHandler(object sender, IVSPDFEditEvents_OnLinkLoadFileEvent e);
	public delegate void IVSPDFEditEvents_OnObjectCreatedEventHandler(object sender, IVSPDFEditEvents_OnObjectCreatedEvent e);
	public delegate void IVSPDFEditEvents_OnObjectPosChangedEventHandler(object sender, IVSPDFEditEvents_OnObjectPosChangedEvent e);
	public delegate void IVSPDFEditEvents_OnOpenPasswordEventHandler(object sender, IVSPDFEditEvents_OnOpenPasswordEvent e);
	public delegate void IVSPDFEditEvents_OnPageRenderedEventHandler(object sender, IVSPDFEditEvents_OnPageRenderedEvent e);
	public delegate void IVSPDFEditEvents_OnPrintProgressEventHandler(object sender, IVSPDFEditEvents_OnPrintProgressEvent e);
	public delegate void IVSPDFEditEvents_OnSaveProgressEventHandler(object sender, IVSPDFEditEvents_OnSaveProgressEvent e);
	public delegate void IVSPDFEditEvents_OnSelectObjectEventHandler(object sender, IVSPDFEditEvents_OnSelectObjectEvent e);
}
