/*
 * Hosts an ActiveX PDF viewing and editing control as a Windows Forms class and exposes its
 * properties, methods and events as ordinary .NET members. Nearly every member checks the ocx
 * field and passes the call straight to the control's COM interface; only the colour properties
 * convert their values on the way. AttachInterfaces fills ocx from GetOcx. CreateSink then
 * connects an event multicaster to the control's event interface through a ConnectionPointCookie,
 * and DetachSink disconnects it. Until ocx is set, every forwarding member except Enabled throws
 * AxHost.InvalidActiveXStateException carrying its own name and the kind of access attempted.
 */
using System.Windows.Forms;
using System.Drawing;
using System;
namespace AxVSPDFEditorX
{
	/// <summary>
	/// DesignTimeVisible(true) lets the class appear on a designer surface. The ClsidAttribute
	/// holds the COM class ID, the same value the constructor passes to the base class.
	/// </summary>
	[System.ComponentModel.DesignTimeVisible(true), System.Windows.Forms.AxHost.ClsidAttribute("{89f968a1-dbac-4807-9b3c-405a55e4a279}")]
	public class AxVSPDFEdit: AxHostStandIn
	{
		/// <summary>
		/// Typed COM interface of the hosted control. It stays null until AttachInterfaces
		/// succeeds, and the guard in each forwarding member tests it before calling through.
		/// </summary>
		private VSPDFEditorX.IVSPDFEdit ocx = null;
		/// <summary>
		/// Sink object handed to the connection point in CreateSink. It is constructed with this
		/// host as its only argument, and the field holds it for as long as the host lives.
		/// </summary>
		private AxVSPDFEditEventMulticaster eventMulticaster = null;
		/// <summary>
		/// Connection handle from CreateSink, used by DetachSink to disconnect. It stays null if
		/// CreateSink failed before the cookie was made.
		/// </summary>
		private ConnectionPointCookie cookie;

		/// <summary>
		/// Private delegate lists behind the public events further down. Each starts null, and only
		/// its add and remove accessors and its matching Raise method read or write it.
		/// </summary>
		private event System.EventHandler OnOnZoomChangedEvent;
		private event System.EventHandler OnOnClickEvent;
		private event System.EventHandler OnOnDblClickEvent;
		/// <summary>
		/// Events that carry data use their own handler types. Each type pairs with the argument
		/// class that the matching Raise method accepts.
		/// </summary>
		private event IVSPDFEditEvents_OnKeyPressEventHandler OnOnKeyPressEvent;
		private event System.EventHandler OnOnPageChangeEvent;
		private event IVSPDFEditEvents_OnOpenPasswordEventHandler OnOnOpenPasswordEvent;
		private event IVSPDFEditEvents_OnPrintProgressEventHandler OnOnPrintProgressEvent;
		private event IVSPDFEditEvents_OnHyperlinkEventHandler OnOnHyperlinkEvent;
		private event IVSPDFEditEvents_OnContextPopupEventHandler OnOnContextPopupEvent;
		private event System.EventHandler OnOnSelectionChangedEvent;
		private event IVSPDFEditEvents_OnCustomPaintEventHandler OnOnCustomPaintEvent;
		private event IVSPDFEditEvents_OnSaveProgressEventHandler OnOnSaveProgressEvent;
		private event IVSPDFEditEvents_OnLinkLoadFileEventHandler OnOnLinkLoadFileEvent;
		private event System.EventHandler OnOnBeforeScrollEvent;
		private event System.EventHandler OnOnAfterScrollEvent;
		private event IVSPDFEditEvents_OnSelectObjectEventHandler OnOnSelectObjectEvent;
		private event System.EventHandler OnOnBeforeSaveDocumentEvent;
		private event IVSPDFEditEvents_OnPageRenderedEventHandler OnOnPageRenderedEvent;
		private event IVSPDFEditEvents_OnObjectPosChangedEventHandler OnOnObjectPosChangedEvent;
		private event IVSPDFEditEvents_OnObjectCreatedEventHandler OnOnObjectCreatedEvent;

		/// <summary>
		/// Passes the control's class ID, written without braces, to the base constructor. It names
		/// the same class as the ClsidAttribute on the type.
		/// </summary>
		public AxVSPDFEdit() : base("89f968a1-dbac-4807-9b3c-405a55e4a279")
		{
		}

		/// <summary>
		/// Browsable(false) keeps CurrentPage out of the property grid, and the Hidden
		/// serialization setting stops the designer writing it into generated code. It is therefore
		/// only read or set in code at run time.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(false), System.Runtime.InteropServices.DispId(222)]
		public virtual int CurrentPage
		{
			// Reading before AttachInterfaces has stored the interface throws with PropertyGet as
			// the access kind, rather than returning zero.
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CurrentPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.CurrentPage;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CurrentPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				// The value reaches the control unchecked; no comparison with pageCount happens in
				// this setter.
				ocx.CurrentPage = value;
			}
		}

		/// <summary>
		/// ZoomMode and DefaultZoomMode share one enumeration type. Neither value is cached in the
		/// host, so each read goes to the control.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(259)]
		public virtual VSPDFEditorX.TxVSZoomMode ZoomMode
		{
			// A missing interface is reported as a PropertyGet failure named ZoomMode, so callers
			// can tell which access failed.
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ZoomMode;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ZoomMode = value;
			}
		}

		/// <summary>
		/// The control stores this colour as an unsigned OLE colour, marked with ComAliasName. The
		/// host presents it as a System.Drawing.Color, so both accessors convert.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(-501), System.Runtime.InteropServices.ComAliasName("System.UInt32")]
		public virtual System.Drawing.Color Color
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Color", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				// Starts at zero, but the control's value always replaces it before conversion,
				// because the guard above throws whenever ocx is null.
				uint value = 0;
				value = this.ocx.Color;
				// GetColorFromOleColor turns the unsigned OLE value into a Color, so callers never
				// handle the raw number.
				return GetColorFromOleColor(value);
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Color", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				// GetOleColorFromColor packs the Color back into the unsigned OLE form before it
				// reaches the control; the getter does the reverse.
				ocx.Color = GetOleColorFromColor(value);
			}
		}
		/// <summary>
		/// Enabled overrides the host's own property. Unlike the other members, it never throws
		/// when the control is absent and falls back to the host's stored value instead.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(false), System.Runtime.InteropServices.DispId(-514)]
		public override bool Enabled
		{
			get
			{
				// The control is asked only when ocx exists and PropsValid reports usable property
				// state. Otherwise base.Enabled answers; for example, a false stored before the
				// control exists reads back as false.
				if (this.ocx != null && this.PropsValid())
				{
					return ocx.Enabled;
				}
				return base.Enabled;
			}
			set
			{
				// The host's value is stored first, so it survives even when no control exists
				// yet. The control is told only when ocx is set.
				base.Enabled = value;
				if (this.ocx != null)
				{
					ocx.Enabled = value;
				}
			}
		}

		/// <summary>
		/// CtlVisible reads and writes the control's own Visible property, which is separate from
		/// any Visible belonging to this host class.
		/// </summary>
		[System.ComponentModel.Browsable(false), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(277)]
		public virtual bool CtlVisible
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				// Returns the control's Visible flag, not the host's.
				return ocx.Visible;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.Visible = value;
			}
		}

		/// <summary>
		/// Zoom is a plain int passed through unchanged; its unit and allowed range are decided by
		/// the control.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(216)]
		public virtual int Zoom
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Zoom", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Zoom;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Zoom", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				// No clamping happens here, so an out-of-range value goes to the control as given.
				ocx.Zoom = value;
			}
		}

		/// <summary>
		/// Read-only on this wrapper: there is no setter, and each read fetches the count from the
		/// control afresh.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(201)]
		public virtual int pageCount
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("pageCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.pageCount;
			}
		}

		/// <summary>
		/// Enum-typed tool selection forwarded without validation in either direction.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(211)]
		public virtual VSPDFEditorX.TxVSViewerTool ViewerTool
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ViewerTool", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ViewerTool;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ViewerTool", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ViewerTool = value;
			}
		}

		/// <summary>
		/// Boolean switch stored only in the control; the host keeps no copy to fall back on.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(208)]
		public virtual bool enableHyperlinks
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("enableHyperlinks", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.enableHyperlinks;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("enableHyperlinks", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.enableHyperlinks = value;
			}
		}

		/// <summary>
		/// Same guard-then-forward pattern as enableHyperlinks, for the popup-window switch.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(213)]
		public virtual bool enablePopupWindows
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("enablePopupWindows", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.enablePopupWindows;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("enablePopupWindows", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.enablePopupWindows = value;
			}
		}

		/// <summary>
		/// Read-only flag; the wrapper offers no way to set it and returns whatever the control
		/// reports.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(214)]
		public virtual bool canPrint
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("canPrint", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.canPrint;
			}
		}

		/// <summary>
		/// Read-only flag fetched from the control on every read.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(220)]
		public virtual bool canCopy
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("canCopy", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.canCopy;
			}
		}

		/// <summary>
		/// Returns the control's selection as an enumeration value; there is no setter on this
		/// wrapper.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(221)]
		public virtual VSPDFEditorX.TxVSPDFSelection Selection
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Selection", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Selection;
			}
		}

		/// <summary>
		/// Returns whatever string the control produces, which may be empty; the wrapper adds no
		/// handling of its own.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(224)]
		public virtual string SelectedText
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SelectedText", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SelectedText;
			}
		}

		/// <summary>
		/// Read-only; the wrapper gives no way to set this name directly.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(231)]
		public virtual string Filename
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Filename", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Filename;
			}
		}

		/// <summary>
		/// currentViewX, currentViewY, currentViewWidth and currentViewHeight are separate reads of
		/// doubles. The control can change between them, because no call here groups the four.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(232)]
		public virtual double currentViewX
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("currentViewX", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.currentViewX;
			}
		}

		/// <summary>
		/// Second of the four view-rectangle reads, each guarded separately.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(233)]
		public virtual double currentViewY
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("currentViewY", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.currentViewY;
			}
		}

		/// <summary>
		/// Third view-rectangle read; its unit is whatever the control uses.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(234)]
		public virtual double currentViewWidth
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("currentViewWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.currentViewWidth;
			}
		}

		/// <summary>
		/// Last view-rectangle read; like the others it is read-only.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(235)]
		public virtual double currentViewHeight
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("currentViewHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.currentViewHeight;
			}
		}

		/// <summary>
		/// Returns the COM object the control hands back. The wrapper adds nothing around it, and
		/// Browsable(false) also hides it from the property grid.
		/// </summary>
		[System.ComponentModel.Browsable(false), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(251)]
		public virtual VSPDFEditorX.VSPDFPrinter printer
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("printer", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.printer;
			}
		}

		/// <summary>
		/// Read-only page width as a double; pageWidth() further down is a separate method call to
		/// the control.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(252)]
		public virtual double currentPageWidth
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("currentPageWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.currentPageWidth;
			}
		}

		/// <summary>
		/// Read-only page height as a double; it pairs with currentPageWidth and with the
		/// pageHeight() method.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(253)]
		public virtual double currentPageHeight
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("currentPageHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.currentPageHeight;
			}
		}

		/// <summary>
		/// Boolean passed straight through to the control in both directions.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(256)]
		public virtual bool disableScrollbars
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("disableScrollbars", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.disableScrollbars;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("disableScrollbars", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.disableScrollbars = value;
			}
		}

		/// <summary>
		/// View mode enumeration forwarded without any check of the value.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(257)]
		public virtual VSPDFEditorX.TxVSViewMode viewMode
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("viewMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.viewMode;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("viewMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.viewMode = value;
			}
		}

		/// <summary>
		/// Read-write flag. Callers can set it as well as read it, for example resetting it to
		/// false after their own save step.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(275)]
		public virtual bool Changed
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Changed", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Changed;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Changed", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.Changed = value;
			}
		}

		/// <summary>
		/// Switch for the control's built-in shortcut handling, forwarded unchanged.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(276)]
		public virtual bool enableDefaultShortcuts
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("enableDefaultShortcuts", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.enableDefaultShortcuts;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("enableDefaultShortcuts", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.enableDefaultShortcuts = value;
			}
		}

		/// <summary>
		/// Boolean forwarded to the control; the host draws nothing itself.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(284)]
		public virtual bool ShowRulers
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowRulers", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ShowRulers;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowRulers", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.ShowRulers = value;
			}
		}

		/// <summary>
		/// Integer passed through unchanged; its unit and range belong to the control.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(288)]
		public virtual int HandleSize
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HandleSize", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.HandleSize;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HandleSize", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.HandleSize = value;
			}
		}

		/// <summary>
		/// Same conversion pattern as Color: an unsigned OLE colour inside the control, a
		/// System.Drawing.Color on this wrapper.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(289), System.Runtime.InteropServices.ComAliasName("System.UInt32")]
		public virtual System.Drawing.Color HandlesColor
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HandlesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				uint value = 0;
				value = this.ocx.HandlesColor;
				// The getter converts OLE to Color here, and the setter below converts back.
				return GetColorFromOleColor(value);
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HandlesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.HandlesColor = GetOleColorFromColor(value);
			}
		}

		/// <summary>
		/// Integer forwarded both ways; no limit is applied by the wrapper.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(291)]
		public virtual int UndoSteps
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UndoSteps", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.UndoSteps;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UndoSteps", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.UndoSteps = value;
			}
		}

		/// <summary>
		/// Read-only count fetched from the control on every access.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(292)]
		public virtual int SelectionCount
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SelectionCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.SelectionCount;
			}
		}

		/// <summary>
		/// Shares its enumeration type with ZoomMode but is a separate property in the control.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(314)]
		public virtual VSPDFEditorX.TxVSZoomMode DefaultZoomMode
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefaultZoomMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.DefaultZoomMode;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefaultZoomMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.DefaultZoomMode = value;
			}
		}

		/// <summary>
		/// Read-write string. Unlike SelectedText, which is read-only, this one can be assigned.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(315)]
		public virtual string TextSelection
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TextSelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.TextSelection;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TextSelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.TextSelection = value;
			}
		}

		/// <summary>
		/// Read-only Boolean; each read goes to the control.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(316)]
		public virtual bool IsEmpty
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsEmpty", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.IsEmpty;
			}
		}

		/// <summary>
		/// Boolean forwarded in both directions without caching.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(282)]
		public virtual bool disablePanning
		{
			get
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("disablePanning", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.disablePanning;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("disablePanning", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.disablePanning = value;
			}
		}

		/// <summary>
		/// Delegate.Combine appends the handler, so adding the same handler twice makes it run
		/// twice on each raise. Adding null leaves the list unchanged.
		/// </summary>
		public event System.EventHandler OnZoomChanged
		{
			add
			{
				OnOnZoomChangedEvent = (System.EventHandler)System.Delegate.Combine(OnOnZoomChangedEvent, value);
			}
			remove
			{
				// Delegate.Remove drops the last matching occurrence. Removing the only handler
				// sets the field back to null, and removing a handler that was never added changes
				// nothing.
				OnOnZoomChangedEvent = (System.EventHandler)System.Delegate.Remove(OnOnZoomChangedEvent, value);
			}
		}
		/// <summary>
		/// Plain EventHandler event, stored the same way as OnZoomChanged and raised by
		/// RaiseOnOnClick.
		/// </summary>
		public event System.EventHandler OnClick
		{
			add
			{
				OnOnClickEvent = (System.EventHandler)System.Delegate.Combine(OnOnClickEvent, value);
			}
			remove
			{
				OnOnClickEvent = (System.EventHandler)System.Delegate.Remove(OnOnClickEvent, value);
			}
		}
		/// <summary>
		/// Plain EventHandler event kept in its own field, separate from OnClick.
		/// </summary>
		public event System.EventHandler OnDblClick
		{
			add
			{
				OnOnDblClickEvent = (System.EventHandler)System.Delegate.Combine(OnOnDblClickEvent, value);
			}
			remove
			{
				OnOnDblClickEvent = (System.EventHandler)System.Delegate.Remove(OnOnDblClickEvent, value);
			}
		}
		/// <summary>
		/// Uses the key-press handler type, so the casts after Combine and Remove name that type,
		/// matching the field's declared type.
		/// </summary>
		public event IVSPDFEditEvents_OnKeyPressEventHandler OnKeyPress
		{
			add
			{
				OnOnKeyPressEvent = (IVSPDFEditEvents_OnKeyPressEventHandler)System.Delegate.Combine(OnOnKeyPressEvent, value);
			}
			remove
			{
				OnOnKeyPressEvent = (IVSPDFEditEvents_OnKeyPressEventHandler)System.Delegate.Remove(OnOnKeyPressEvent, value);
			}
		}
		/// <summary>
		/// Plain EventHandler event raised by RaiseOnOnPageChange.
		/// </summary>
		public event System.EventHandler OnPageChange
		{
			add
			{
				OnOnPageChangeEvent = (System.EventHandler)System.Delegate.Combine(OnOnPageChangeEvent, value);
			}
			remove
			{
				OnOnPageChangeEvent = (System.EventHandler)System.Delegate.Remove(OnOnPageChangeEvent, value);
			}
		}
		/// <summary>
		/// Handlers receive the open-password argument object through RaiseOnOnOpenPassword.
		/// </summary>
		public event IVSPDFEditEvents_OnOpenPasswordEventHandler OnOpenPassword
		{
			add
			{
				OnOnOpenPasswordEvent = (IVSPDFEditEvents_OnOpenPasswordEventHandler)System.Delegate.Combine(OnOnOpenPasswordEvent, value);
			}
			remove
			{
				OnOnOpenPasswordEvent = (IVSPDFEditEvents_OnOpenPasswordEventHandler)System.Delegate.Remove(OnOnOpenPasswordEvent, value);
			}
		}
		/// <summary>
		/// Progress handlers get their argument object from RaiseOnOnPrintProgress.
		/// </summary>
		public event IVSPDFEditEvents_OnPrintProgressEventHandler OnPrintProgress
		{
			add
			{
				OnOnPrintProgressEvent = (IVSPDFEditEvents_OnPrintProgressEventHandler)System.Delegate.Combine(OnOnPrintProgressEvent, value);
			}
			remove
			{
				OnOnPrintProgressEvent = (IVSPDFEditEvents_OnPrintProgressEventHandler)System.Delegate.Remove(OnOnPrintProgressEvent, value);
			}
		}
		/// <summary>
		/// Typed event; the accessors only combine and remove delegates and never touch the
		/// control.
		/// </summary>
		public event IVSPDFEditEvents_OnHyperlinkEventHandler OnHyperlink
		{
			add
			{
				OnOnHyperlinkEvent = (IVSPDFEditEvents_OnHyperlinkEventHandler)System.Delegate.Combine(OnOnHyperlinkEvent, value);
			}
			remove
			{
				OnOnHyperlinkEvent = (IVSPDFEditEvents_OnHyperlinkEventHandler)System.Delegate.Remove(OnOnHyperlinkEvent, value);
			}
		}
		/// <summary>
		/// Typed event whose argument class is IVSPDFEditEvents_OnContextPopupEvent.
		/// </summary>
		public event IVSPDFEditEvents_OnContextPopupEventHandler OnContextPopup
		{
			add
			{
				OnOnContextPopupEvent = (IVSPDFEditEvents_OnContextPopupEventHandler)System.Delegate.Combine(OnOnContextPopupEvent, value);
			}
			remove
			{
				OnOnContextPopupEvent = (IVSPDFEditEvents_OnContextPopupEventHandler)System.Delegate.Remove(OnOnContextPopupEvent, value);
			}
		}
		/// <summary>
		/// Plain EventHandler event; the sender and arguments are whatever the Raise method
		/// receives.
		/// </summary>
		public event System.EventHandler OnSelectionChanged
		{
			add
			{
				OnOnSelectionChangedEvent = (System.EventHandler)System.Delegate.Combine(OnOnSelectionChangedEvent, value);
			}
			remove
			{
				OnOnSelectionChangedEvent = (System.EventHandler)System.Delegate.Remove(OnOnSelectionChangedEvent, value);
			}
		}
		/// <summary>
		/// Typed event; paint handlers are called synchronously from RaiseOnOnCustomPaint.
		/// </summary>
		public event IVSPDFEditEvents_OnCustomPaintEventHandler OnCustomPaint
		{
			add
			{
				OnOnCustomPaintEvent = (IVSPDFEditEvents_OnCustomPaintEventHandler)System.Delegate.Combine(OnOnCustomPaintEvent, value);
			}
			remove
			{
				OnOnCustomPaintEvent = (IVSPDFEditEvents_OnCustomPaintEventHandler)System.Delegate.Remove(OnOnCustomPaintEvent, value);
			}
		}
		/// <summary>
		/// Save-progress handlers share neither a field nor a type with the print-progress ones.
		/// </summary>
		public event IVSPDFEditEvents_OnSaveProgressEventHandler OnSaveProgress
		{
			add
			{
				OnOnSaveProgressEvent = (IVSPDFEditEvents_OnSaveProgressEventHandler)System.Delegate.Combine(OnOnSaveProgressEvent, value);
			}
			remove
			{
				OnOnSaveProgressEvent = (IVSPDFEditEvents_OnSaveProgressEventHandler)System.Delegate.Remove(OnOnSaveProgressEvent, value);
			}
		}
		/// <summary>
		/// Typed event with its own argument class, raised by RaiseOnOnLinkLoadFile.
		/// </summary>
		public event IVSPDFEditEvents_OnLinkLoadFileEventHandler OnLinkLoadFile
		{
			add
			{
				OnOnLinkLoadFileEvent = (IVSPDFEditEvents_OnLinkLoadFileEventHandler)System.Delegate.Combine(OnOnLinkLoadFileEvent, value);
			}
			remove
			{
				OnOnLinkLoadFileEvent = (IVSPDFEditEvents_OnLinkLoadFileEventHandler)System.Delegate.Remove(OnOnLinkLoadFileEvent, value);
			}
		}
		/// <summary>
		/// OnBeforeScroll and OnAfterScroll are independent events with separate fields.
		/// </summary>
		public event System.EventHandler OnBeforeScroll
		{
			add
			{
				OnOnBeforeScrollEvent = (System.EventHandler)System.Delegate.Combine(OnOnBeforeScrollEvent, value);
			}
			remove
			{
				OnOnBeforeScrollEvent = (System.EventHandler)System.Delegate.Remove(OnOnBeforeScrollEvent, value);
			}
		}
		/// <summary>
		/// Plain EventHandler event raised by RaiseOnOnAfterScroll.
		/// </summary>
		public event System.EventHandler OnAfterScroll
		{
			add
			{
				OnOnAfterScrollEvent = (System.EventHandler)System.Delegate.Combine(OnOnAfterScrollEvent, value);
			}
			remove
			{
				OnOnAfterScrollEvent = (System.EventHandler)System.Delegate.Remove(OnOnAfterScrollEvent, value);
			}
		}
		/// <summary>
		/// Typed event carrying IVSPDFEditEvents_OnSelectObjectEvent arguments.
		/// </summary>
		public event IVSPDFEditEvents_OnSelectObjectEventHandler OnSelectObject
		{
			add
			{
				OnOnSelectObjectEvent = (IVSPDFEditEvents_OnSelectObjectEventHandler)System.Delegate.Combine(OnOnSelectObjectEvent, value);
			}
			remove
			{
				OnOnSelectObjectEvent = (IVSPDFEditEvents_OnSelectObjectEventHandler)System.Delegate.Remove(OnOnSelectObjectEvent, value);
			}
		}
		/// <summary>
		/// Plain EventHandler event with no extra data.
		/// </summary>
		public event System.EventHandler OnBeforeSaveDocument
		{
			add
			{
				OnOnBeforeSaveDocumentEvent = (System.EventHandler)System.Delegate.Combine(OnOnBeforeSaveDocumentEvent, value);
			}
			remove
			{
				OnOnBeforeSaveDocumentEvent = (System.EventHandler)System.Delegate.Remove(OnOnBeforeSaveDocumentEvent, value);
			}
		}
		/// <summary>
		/// Typed event raised by RaiseOnOnPageRendered with its own argument class.
		/// </summary>
		public event IVSPDFEditEvents_OnPageRenderedEventHandler OnPageRendered
		{
			add
			{
				OnOnPageRenderedEvent = (IVSPDFEditEvents_OnPageRenderedEventHandler)System.Delegate.Combine(OnOnPageRenderedEvent, value);
			}
			remove
			{
				OnOnPageRenderedEvent = (IVSPDFEditEvents_OnPageRenderedEventHandler)System.Delegate.Remove(OnOnPageRenderedEvent, value);
			}
		}
		/// <summary>
		/// Typed event raised by RaiseOnOnObjectPosChanged.
		/// </summary>
		public event IVSPDFEditEvents_OnObjectPosChangedEventHandler OnObjectPosChanged
		{
			add
			{
				OnOnObjectPosChangedEvent = (IVSPDFEditEvents_OnObjectPosChangedEventHandler)System.Delegate.Combine(OnOnObjectPosChangedEvent, value);
			}
			remove
			{
				OnOnObjectPosChangedEvent = (IVSPDFEditEvents_OnObjectPosChangedEventHandler)System.Delegate.Remove(OnOnObjectPosChangedEvent, value);
			}
		}
		/// <summary>
		/// Last of the events; it follows the same combine and remove pattern as the rest.
		/// </summary>
		public event IVSPDFEditEvents_OnObjectCreatedEventHandler OnObjectCreated
		{
			add
			{
				OnOnObjectCreatedEvent = (IVSPDFEditEvents_OnObjectCreatedEventHandler)System.Delegate.Combine(OnOnObjectCreatedEvent, value);
			}
			remove
			{
				OnOnObjectCreatedEvent = (IVSPDFEditEvents_OnObjectCreatedEventHandler)System.Delegate.Remove(OnOnObjectCreatedEvent, value);
			}
		}

		/// <summary>
		/// The colour is an int passed as is. This differs from the uint colours of
		/// addStampAnnotation and the Color-typed properties, and no conversion is applied.
		/// </summary>
		public virtual void createHighlightAnnotation(int color)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("createHighlightAnnotation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.createHighlightAnnotation(color);
		}

		/// <summary>
		/// Returns nothing, unlike Save further down, which returns the control's bool result.
		/// </summary>
		public virtual void SaveEx(string filename, VSPDFEditorX.TxVSPDFSaveMode mode)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SaveEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SaveEx(filename, mode);
		}

		/// <summary>
		/// Margins are forwarded in the order top, left, bottom, right, and callers must match that
		/// order. pageRange is a string handed over unparsed.
		/// </summary>
		public virtual void cropPages(string pageRange, double topMargin, double leftMargin, double bottomMargin, double rightMargin)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("cropPages", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.cropPages(pageRange, topMargin, leftMargin, bottomMargin, rightMargin);
		}

		/// <summary>
		/// Forwards without arguments; it has no link to beginUpdate or endUpdate inside this
		/// wrapper.
		/// </summary>
		public virtual void CancelUpdates()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CancelUpdates", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CancelUpdates();
		}

		/// <summary>
		/// The local starts false, but that default is never returned: a null ocx throws before the
		/// control is asked.
		/// </summary>
		public virtual bool RedoAvailable()
		{
			bool RedoAvailableReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RedoAvailable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			RedoAvailableReturn = ocx.RedoAvailable();
			return RedoAvailableReturn;
		}

		/// <summary>
		/// The local's default is null for this COM type and is always overwritten by the control's
		/// result before returning.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFDoc getPdfDocument()
		{
			VSPDFEditorX.VSPDFDoc getPdfDocumentReturn = default(VSPDFEditorX.VSPDFDoc);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getPdfDocument", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getPdfDocumentReturn = ocx.getPdfDocument();
			return getPdfDocumentReturn;
		}

		/// <summary>
		/// Takes the three colours as int, while addStampAnnotation takes uint; the wrapper
		/// converts neither.
		/// </summary>
		public virtual void CreateDesignStampEx(string text, string subject, int baseColor, int bgGradientStartColor, int bgGradientEndColor)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateDesignStampEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateDesignStampEx(text, subject, baseColor, bgGradientStartColor, bgGradientEndColor);
		}

		/// <summary>
		/// Hands the dictionary object to the control as given.
		/// </summary>
		public virtual void FollowLinkDestDict(VSPDFEditorX.VSPDFCoreDictObj dict)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FollowLinkDestDict", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.FollowLinkDestDict(dict);
		}

		/// <summary>
		/// Takes an array object, where FollowLinkDestDict takes a dictionary; each goes to its own
		/// method on the control.
		/// </summary>
		public virtual void FollowLinkDest(VSPDFEditorX.VSPDFCoreArrayObj dest)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FollowLinkDest", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.FollowLinkDest(dest);
		}

		/// <summary>
		/// Returns the control's selection object; the wrapper does not cache it.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFObj getSelectionObject()
		{
			VSPDFEditorX.VSPDFObj getSelectionObjectReturn = default(VSPDFEditorX.VSPDFObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getSelectionObject", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getSelectionObjectReturn = ocx.getSelectionObject();
			return getSelectionObjectReturn;
		}

		/// <summary>
		/// Passes the object straight to the control with no null check here.
		/// </summary>
		public virtual void setSelectionObject(VSPDFEditorX.VSPDFObj obj)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("setSelectionObject", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.setSelectionObject(obj);
		}

		/// <summary>
		/// The password travels as a plain string argument alongside the file name, page range
		/// string and insert position.
		/// </summary>
		public virtual void insertPagesFromPDF(string filename, string password, string pagesRange, VSPDFEditorX.TxVSPDFInsertPagesPosition insertPos)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("insertPagesFromPDF", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.insertPagesFromPDF(filename, password, pagesRange, insertPos);
		}

		/// <summary>
		/// Both the file name and the page range string reach the control unchanged.
		/// </summary>
		public virtual void extractPagesToFile(string filename, string pagesRange)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("extractPagesToFile", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.extractPagesToFile(filename, pagesRange);
		}

		/// <summary>
		/// Returns the new image object created by the control; the local starts as null and is
		/// always replaced.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFImageObj addImageObj()
		{
			VSPDFEditorX.VSPDFImageObj addImageObjReturn = default(VSPDFEditorX.VSPDFImageObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addImageObj", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			addImageObjReturn = ocx.addImageObj();
			return addImageObjReturn;
		}

		/// <summary>
		/// Same pattern as addImageObj, for a text object.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFTextObj addTextObj()
		{
			VSPDFEditorX.VSPDFTextObj addTextObjReturn = default(VSPDFEditorX.VSPDFTextObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addTextObj", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			addTextObjReturn = ocx.addTextObj();
			return addTextObjReturn;
		}

		/// <summary>
		/// Same pattern again, returning the control's path object.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFPathObj addPathObj()
		{
			VSPDFEditorX.VSPDFPathObj addPathObjReturn = default(VSPDFEditorX.VSPDFPathObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addPathObj", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			addPathObjReturn = ocx.addPathObj();
			return addPathObjReturn;
		}

		/// <summary>
		/// The coordinates are doubles passed through; the annotation object comes back from the
		/// control.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFTextAnnotationObj addTextAnnotation(double x, double y)
		{
			VSPDFEditorX.VSPDFTextAnnotationObj addTextAnnotationReturn = default(VSPDFEditorX.VSPDFTextAnnotationObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addTextAnnotation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			addTextAnnotationReturn = ocx.addTextAnnotation(x, y);
			return addTextAnnotationReturn;
		}

		/// <summary>
		/// Colours are uint here, unlike the int colours of CreateDesignStampEx; the values pass
		/// through without conversion.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFStampAnnotationObj addStampAnnotation(double x, double y, string text, string subject, uint baseColor, uint bgGradientStartColor, uint bgGradientEndColor)
		{
			VSPDFEditorX.VSPDFStampAnnotationObj addStampAnnotationReturn = default(VSPDFEditorX.VSPDFStampAnnotationObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addStampAnnotation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			addStampAnnotationReturn = ocx.addStampAnnotation(x, y, text, subject, baseColor, bgGradientStartColor, bgGradientEndColor);
			return addStampAnnotationReturn;
		}

		/// <summary>
		/// Uses an enumeration for the stamp instead of text and colours.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFStampAnnotationObj addStampAnnotationPreBuild(double x, double y, VSPDFEditorX.TxVSPDFStamp stamp)
		{
			VSPDFEditorX.VSPDFStampAnnotationObj addStampAnnotationPreBuildReturn = default(VSPDFEditorX.VSPDFStampAnnotationObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addStampAnnotationPreBuild", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			addStampAnnotationPreBuildReturn = ocx.addStampAnnotationPreBuild(x, y, stamp);
			return addStampAnnotationPreBuildReturn;
		}

		/// <summary>
		/// The file name string is forwarded as is along with the position.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFFileAttachAnnotationObj addFileAttachAnnotation(double x, double y, string filename)
		{
			VSPDFEditorX.VSPDFFileAttachAnnotationObj addFileAttachAnnotationReturn = default(VSPDFEditorX.VSPDFFileAttachAnnotationObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addFileAttachAnnotation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			addFileAttachAnnotationReturn = ocx.addFileAttachAnnotation(x, y, filename);
			return addFileAttachAnnotationReturn;
		}

		/// <summary>
		/// Both sizes come back through out parameters, so the caller's variables are assigned only
		/// if the control call completes.
		/// </summary>
		public virtual void getPageSize(int pageNumber, out double width, out double height)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getPageSize", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.getPageSize(pageNumber, out width, out height);
		}

		/// <summary>
		/// Width and height are sent as doubles for the given page number.
		/// </summary>
		public virtual void setPageSize(int pageNumber, double width, double height)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("setPageSize", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.setPageSize(pageNumber, width, height);
		}

		/// <summary>
		/// dC is a device-context handle (64-bit on a 64-bit process). em11 to em22 with dx and dy form a 2x3 affine
		/// transform applied when painting the page. For example, em11=em22=1 with em12=em21=0 and
		/// dx=dy=0 leaves the page unscaled and unmoved.
		/// </summary>
		public virtual void paintPageToDc(long dC, double em11, double em12, double em21, double em22, double dx, double dy, int pageNumber)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("paintPageToDc", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// All eight values go to the control in the order they appear in the signature.
			ocx.paintPageToDc(dC, em11, em12, em21, em22, dx, dy, pageNumber);
		}

		/// <summary>
		/// rx and ry are ref, so the caller must initialise them, and the control writes the client
		/// position back into them.
		/// </summary>
		public virtual void pagePaperToClient(int pageIndex, double x, double y, ref int rx, ref int ry)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("pagePaperToClient", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.pagePaperToClient(pageIndex, x, y, ref rx, ref ry);
		}

		/// <summary>
		/// Returns the control's page object for pageNum; the local's null default is never
		/// returned.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFPageObj getPageObj(int pageNum)
		{
			VSPDFEditorX.VSPDFPageObj getPageObjReturn = default(VSPDFEditorX.VSPDFPageObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getPageObj", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getPageObjReturn = ocx.getPageObj(pageNum);
			return getPageObjReturn;
		}

		/// <summary>
		/// The rectangle and the page number pass through; the new link object comes back from the
		/// control.
		/// </summary>
		public virtual VSPDFEditorX.VSPDFLinkAnnotationObj addLinkAnnotation(double x, double y, double width, double height, int pageNum)
		{
			VSPDFEditorX.VSPDFLinkAnnotationObj addLinkAnnotationReturn = default(VSPDFEditorX.VSPDFLinkAnnotationObj);
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addLinkAnnotation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			addLinkAnnotationReturn = ocx.addLinkAnnotation(x, y, width, height, pageNum);
			return addLinkAnnotationReturn;
		}

		/// <summary>
		/// Returns the control's bool: the search text, the case flag and the direction flag are
		/// all forwarded.
		/// </summary>
		public virtual bool findText(string what, bool matchCase, bool bottomUp)
		{
			bool findTextReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("findText", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			findTextReturn = ocx.findText(what, matchCase, bottomUp);
			return findTextReturn;
		}

		/// <summary>
		/// hideAnnotations and showAnnotations are separate calls; the wrapper keeps no flag
		/// recording which was last used.
		/// </summary>
		public virtual void hideAnnotations()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("hideAnnotations", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.hideAnnotations();
		}

		/// <summary>
		/// Counterpart to hideAnnotations, forwarded without arguments.
		/// </summary>
		public virtual void showAnnotations()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("showAnnotations", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.showAnnotations();
		}

		/// <summary>
		/// Forwards with no arguments; clipboard access happens inside the control.
		/// </summary>
		public virtual void CopyToClipboard()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CopyToClipboard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CopyToClipboard();
		}

		/// <summary>
		/// Describes a pixel buffer by width, height, stride, pixel format and scan0, the last held
		/// in a uint. For a 100-pixel-wide 32-bit buffer without padding, stride is 100 × 4 = 400.
		/// The six transform values work as in paintPageToDc.
		/// </summary>
		public virtual void paintPageToBitmapScan(int width, int height, int stride, VSPDFEditorX.TxVSPDFPixelFormat pixelFormat, uint scan0, double em11, double em12, double em21, double em22, double dx, double dy, int pageNumber)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("paintPageToBitmapScan", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.paintPageToBitmapScan(width, height, stride, pixelFormat, scan0, em11, em12, em21, em22, dx, dy, pageNumber);
		}

		/// <summary>
		/// Returns the string the control reports; the local's null default is never returned.
		/// </summary>
		public virtual string getOcxVersion()
		{
			string getOcxVersionReturn = null;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getOcxVersion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getOcxVersionReturn = ocx.getOcxVersion();
			return getOcxVersionReturn;
		}

		/// <summary>
		/// Takes an int colour, like createHighlightAnnotation, with no conversion.
		/// </summary>
		public virtual void createInkAnnotation(int color)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("createInkAnnotation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.createInkAnnotation(color);
		}

		/// <summary>
		/// Forwards without arguments, like CopyToClipboard.
		/// </summary>
		public virtual void CutToClipboard()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CutToClipboard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CutToClipboard();
		}

		/// <summary>
		/// Forwarded without arguments; it does not change UndoSteps on this side.
		/// </summary>
		public virtual void ClearUndoHistory()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ClearUndoHistory", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ClearUndoHistory();
		}

		/// <summary>
		/// Returns the control's answer, which a caller can check before calling EditorUndo.
		/// </summary>
		public virtual bool UndoAvailable()
		{
			bool UndoAvailableReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UndoAvailable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			UndoAvailableReturn = ocx.UndoAvailable();
			return UndoAvailableReturn;
		}

		/// <summary>
		/// DisableUndo and EnableUndo are separate calls; nothing here tracks which state is
		/// current.
		/// </summary>
		public virtual void DisableUndo()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DisableUndo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.DisableUndo();
		}

		/// <summary>
		/// Counterpart to DisableUndo.
		/// </summary>
		public virtual void EnableUndo()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableUndo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EnableUndo();
		}

		/// <summary>
		/// Both integers are forwarded unchanged; the wrapper performs no division and no zero
		/// check.
		/// </summary>
		public virtual void ScaleBy(int m, int d)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ScaleBy", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ScaleBy(m, d);
		}

		/// <summary>
		/// Returns the control's bool for the given point as doubles.
		/// </summary>
		public virtual bool IsVisible(double x, double y)
		{
			bool IsVisibleReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			IsVisibleReturn = ocx.IsVisible(x, y);
			return IsVisibleReturn;
		}

		/// <summary>
		/// Returns a double, while PointsToPixels returns an int, so a round trip through both can
		/// lose the fractional part.
		/// </summary>
		public virtual double PixelsToPoints(double srcValue)
		{
			double PixelsToPointsReturn = 0;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PixelsToPoints", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			PixelsToPointsReturn = ocx.PixelsToPoints(srcValue);
			return PixelsToPointsReturn;
		}

		/// <summary>
		/// Integer result from the control; the wrapper does no rounding itself.
		/// </summary>
		public virtual int PointsToPixels(double srcValue)
		{
			int PointsToPixelsReturn = 0;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PointsToPixels", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			PointsToPixelsReturn = ocx.PointsToPixels(srcValue);
			return PointsToPixelsReturn;
		}

		/// <summary>
		/// Double result, like PixelsToPoints; it pairs with ToPixels, which returns an int.
		/// </summary>
		public virtual double FromPixels(double srcValue)
		{
			double FromPixelsReturn = 0;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FromPixels", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			FromPixelsReturn = ocx.FromPixels(srcValue);
			return FromPixelsReturn;
		}

		/// <summary>
		/// Integer result, so any fraction is lost on the control's side before it reaches the
		/// caller.
		/// </summary>
		public virtual int ToPixels(double srcValue)
		{
			int ToPixelsReturn = 0;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ToPixels", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ToPixelsReturn = ocx.ToPixels(srcValue);
			return ToPixelsReturn;
		}

		/// <summary>
		/// Takes floats, unlike the double sizes of setPageSize.
		/// </summary>
		public virtual void setPaperSize(float width, float height)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("setPaperSize", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.setPaperSize(width, height);
		}

		/// <summary>
		/// ExitFullScreenMode and EnterFullScreenMode are independent calls with no state kept in
		/// the host.
		/// </summary>
		public virtual void ExitFullScreenMode()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExitFullScreenMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ExitFullScreenMode();
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void EnterFullScreenMode()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnterFullScreenMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EnterFullScreenMode();
		}

		/// <summary>
		/// Returns the control's bool for the named destination string.
		/// </summary>
		public virtual bool FollowNamedDest(string name)
		{
			bool FollowNamedDestReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FollowNamedDest", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			FollowNamedDestReturn = ocx.FollowNamedDest(name);
			return FollowNamedDestReturn;
		}

		/// <summary>
		/// Forwards the name and the append flag and returns the control's bool.
		/// </summary>
		public virtual bool LoadPrinterJob(string name, bool append)
		{
			bool LoadPrinterJobReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadPrinterJob", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			LoadPrinterJobReturn = ocx.LoadPrinterJob(name, append);
			return LoadPrinterJobReturn;
		}

		/// <summary>
		/// Forwards without arguments; the host's events and properties are left as they are.
		/// </summary>
		public virtual void New()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("New", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.New();
		}

		/// <summary>
		/// Forwarded without arguments, separate from CopySelectionToClipboard and CopyToClipboard.
		/// </summary>
		public virtual void CopyGraphicSelectionToClipboard()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CopyGraphicSelectionToClipboard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CopyGraphicSelectionToClipboard();
		}

		/// <summary>
		/// Forwarded without arguments; the result, if any, shows up through the control's own
		/// state.
		/// </summary>
		public virtual void PasteFromClipboard()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PasteFromClipboard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.PasteFromClipboard();
		}

		/// <summary>
		/// The angle is passed as an int without normalising, so, for example, 450 reaches the
		/// control as 450.
		/// </summary>
		public virtual void rotatePageByAngle(int angle)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("rotatePageByAngle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.rotatePageByAngle(angle);
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void HidePopupWindows()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HidePopupWindows", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.HidePopupWindows();
		}

		/// <summary>
		/// Returns the control's bool rather than throwing for a failed save; only a missing
		/// control throws here.
		/// </summary>
		public virtual bool Save(string filename)
		{
			bool SaveReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Save", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			SaveReturn = ocx.Save(filename);
			return SaveReturn;
		}

		/// <summary>
		/// Forwarded without arguments; it pairs with NavigateVisitedBack further down.
		/// </summary>
		public virtual void NavigateVisitedNext()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("NavigateVisitedNext", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.NavigateVisitedNext();
		}

		/// <summary>
		/// GroupSelection and UnGroupSelection each forward with no arguments.
		/// </summary>
		public virtual void GroupSelection()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GroupSelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.GroupSelection();
		}

		/// <summary>
		/// Takes no position, unlike addTextAnnotation, which takes coordinates and returns the
		/// object.
		/// </summary>
		public virtual void CreateTextAnnotation()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateTextAnnotation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateTextAnnotation();
		}

		/// <summary>
		/// Takes no file name, unlike addFileAttachAnnotation.
		/// </summary>
		public virtual void CreateFileAttachAnnotation()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateFileAttachAnnotation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateFileAttachAnnotation();
		}

		/// <summary>
		/// Passes only the text; CreateDesignStampEx adds the subject and colours.
		/// </summary>
		public virtual void CreateDesignStamp(string text)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateDesignStamp", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateDesignStamp(text);
		}

		/// <summary>
		/// The enumeration variant of CreateDesignStamp.
		/// </summary>
		public virtual void CreateDesignStampPreBuild(VSPDFEditorX.TxVSPDFStamp stamp)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateDesignStampPreBuild", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateDesignStampPreBuild(stamp);
		}

		/// <summary>
		/// EditorUndo and EditorRedo forward with no arguments; UndoAvailable and RedoAvailable let
		/// callers check first.
		/// </summary>
		public virtual void EditorUndo()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EditorUndo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EditorUndo();
		}

		/// <summary>
		/// Counterpart to EditorUndo.
		/// </summary>
		public virtual void EditorRedo()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EditorRedo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EditorRedo();
		}

		/// <summary>
		/// Takes integer client coordinates and writes doubles into rx and ry by reference;
		/// paperToClient uses the opposite types.
		/// </summary>
		public virtual void clientToPaper(int x, int y, ref double rx, ref double ry)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("clientToPaper", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.clientToPaper(x, y, ref rx, ref ry);
		}

		/// <summary>
		/// Takes doubles and writes integers into rx and ry by reference, so the caller must
		/// initialise both.
		/// </summary>
		public virtual void paperToClient(double x, double y, ref int rx, ref int ry)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("paperToClient", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.paperToClient(x, y, ref rx, ref ry);
		}

		/// <summary>
		/// The index and the before flag go through unchanged.
		/// </summary>
		public virtual void insertPage(int index, bool beforePage)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("insertPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.insertPage(index, beforePage);
		}

		/// <summary>
		/// The wrapper does not check count, so zero or negative values reach the control as given.
		/// </summary>
		public virtual void insertPages(int index, int count)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("insertPages", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.insertPages(index, count);
		}

		/// <summary>
		/// addPage and addPages forward without any page-count bookkeeping in the host.
		/// </summary>
		public virtual void addPage()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.addPage();
		}

		/// <summary>
		/// The count passes straight through.
		/// </summary>
		public virtual void addPages(int count)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("addPages", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.addPages(count);
		}

		/// <summary>
		/// The Create methods in this group take no arguments and return nothing.
		/// </summary>
		public virtual void CreateLink()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateLink", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateLink();
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void CreateImage()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateImage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateImage();
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void CreateRectangle()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateRectangle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateRectangle();
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void CreateBezier()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateBezier", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CreateBezier();
		}

		/// <summary>
		/// Both indices are forwarded unchecked.
		/// </summary>
		public virtual void movePage(int oldIndex, int newIndex)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("movePage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.movePage(oldIndex, newIndex);
		}

		/// <summary>
		/// The single-page delete, forwarded with its index.
		/// </summary>
		public virtual void deletePage(int index)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("deletePage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.deletePage(index);
		}

		/// <summary>
		/// The index and count are forwarded unchecked.
		/// </summary>
		public virtual void deletePages(int index, int count)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("deletePages", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.deletePages(index, count);
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void ClearSelection()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ClearSelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ClearSelection();
		}

		/// <summary>
		/// Counterpart to GroupSelection.
		/// </summary>
		public virtual void UnGroupSelection()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UnGroupSelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.UnGroupSelection();
		}

		/// <summary>
		/// A method call returning a double, separate from the currentPageWidth property.
		/// </summary>
		public virtual double pageWidth()
		{
			double pageWidthReturn = 0;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("pageWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			pageWidthReturn = ocx.pageWidth();
			return pageWidthReturn;
		}

		/// <summary>
		/// Method counterpart to currentPageHeight, returning a double.
		/// </summary>
		public virtual double pageHeight()
		{
			double pageHeightReturn = 0;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("pageHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			pageHeightReturn = ocx.pageHeight();
			return pageHeightReturn;
		}

		/// <summary>
		/// stream is typed as object, so any value compiles here; what the control accepts is
		/// decided on its side. The int result is passed back as given.
		/// </summary>
		public virtual int LoadStream(object stream, string password)
		{
			int LoadStreamReturn = 0;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadStream", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			LoadStreamReturn = ocx.LoadStream(stream, password);
			return LoadStreamReturn;
		}

		/// <summary>
		/// The four doubles are forwarded in the order x, y, width, height.
		/// </summary>
		public virtual void zoomTo(double x, double y, double width, double height)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("zoomTo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.zoomTo(x, y, width, height);
		}

		/// <summary>
		/// scrollTo takes a target point, and scroll takes the offsets dx and dy.
		/// </summary>
		public virtual void scrollTo(double x, double y)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("scrollTo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.scrollTo(x, y);
		}

		/// <summary>
		/// The offsets are forwarded as doubles.
		/// </summary>
		public virtual void scroll(double dx, double dy)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("scroll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.scroll(dx, dy);
		}

		/// <summary>
		/// beginUpdate and endUpdate are separate calls that nothing here pairs. A caller that
		/// throws between them leaves endUpdate unsent unless it uses try and finally.
		/// </summary>
		public virtual void beginUpdate()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("beginUpdate", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.beginUpdate();
		}

		/// <summary>
		/// Second half of the pair started by beginUpdate.
		/// </summary>
		public virtual void endUpdate()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("endUpdate", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.endUpdate();
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void CopyPageToClipboard()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CopyPageToClipboard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CopyPageToClipboard();
		}

		/// <summary>
		/// Takes no page number and returns whatever string the control produces.
		/// </summary>
		public virtual string getPageText()
		{
			string getPageTextReturn = null;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getPageText", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getPageTextReturn = ocx.getPageText();
			return getPageTextReturn;
		}

		/// <summary>
		/// getAuthor through getCreator each return one string from the control; none of them is
		/// cached.
		/// </summary>
		public virtual string getAuthor()
		{
			string getAuthorReturn = null;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getAuthor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getAuthorReturn = ocx.getAuthor();
			return getAuthorReturn;
		}

		/// <summary>
		/// Same pattern as getAuthor.
		/// </summary>
		public virtual string getTitle()
		{
			string getTitleReturn = null;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getTitle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getTitleReturn = ocx.getTitle();
			return getTitleReturn;
		}

		/// <summary>
		/// Same pattern as getAuthor.
		/// </summary>
		public virtual string getKeywords()
		{
			string getKeywordsReturn = null;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getKeywords", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getKeywordsReturn = ocx.getKeywords();
			return getKeywordsReturn;
		}

		/// <summary>
		/// Same pattern as getAuthor.
		/// </summary>
		public virtual string getSubject()
		{
			string getSubjectReturn = null;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getSubject", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getSubjectReturn = ocx.getSubject();
			return getSubjectReturn;
		}

		/// <summary>
		/// Same pattern as getAuthor.
		/// </summary>
		public virtual string getProducer()
		{
			string getProducerReturn = null;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getProducer", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getProducerReturn = ocx.getProducer();
			return getProducerReturn;
		}

		/// <summary>
		/// Last of the string getters.
		/// </summary>
		public virtual string getCreator()
		{
			string getCreatorReturn = null;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("getCreator", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			getCreatorReturn = ocx.getCreator();
			return getCreatorReturn;
		}

		/// <summary>
		/// Returns the control's bool for the given file name.
		/// </summary>
		public virtual bool saveGraphicToolSelectionToBitmap(string filename)
		{
			bool saveGraphicToolSelectionToBitmapReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("saveGraphicToolSelectionToBitmap", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			saveGraphicToolSelectionToBitmapReturn = ocx.saveGraphicToolSelectionToBitmap(filename);
			return saveGraphicToolSelectionToBitmapReturn;
		}

		/// <summary>
		/// Forwards the file name and the integer resolution; savePageAsBitmap further down takes
		/// no resolution.
		/// </summary>
		public virtual bool savePageAsBitmapDPI(string bitmapFileName, int dPI)
		{
			bool savePageAsBitmapDPIReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("savePageAsBitmapDPI", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			savePageAsBitmapDPIReturn = ocx.savePageAsBitmapDPI(bitmapFileName, dPI);
			return savePageAsBitmapDPIReturn;
		}

		/// <summary>
		/// Takes the device context as an int, where paintPageToDc takes a long. It has no page
		/// number, and the six transform values come in the same order.
		/// </summary>
		public virtual void paintToDC(int dC, double em11, double em12, double em21, double em22, double dx, double dy)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("paintToDC", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.paintToDC(dC, em11, em12, em21, em22, dx, dy);
		}

		/// <summary>
		/// The bool picks the direction, and rotatePageByAngle takes a numeric angle instead.
		/// </summary>
		public virtual void rotatePage(bool clockWise)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("rotatePage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.rotatePage(clockWise);
		}

		/// <summary>
		/// Returns the control's int result as is; the wrapper does not translate it into an
		/// exception.
		/// </summary>
		public virtual int Load(string name, string password)
		{
			int LoadReturn = 0;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Load", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			LoadReturn = ocx.Load(name, password);
			return LoadReturn;
		}

		/// <summary>
		/// Counterpart to NavigateVisitedNext.
		/// </summary>
		public virtual void NavigateVisitedBack()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("NavigateVisitedBack", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.NavigateVisitedBack();
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void Clear()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Clear", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Clear();
		}

		/// <summary>
		/// Forwards the file name and password and returns the control's bool.
		/// </summary>
		public virtual bool IsPasswordOK(string filename, string password)
		{
			bool IsPasswordOKReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsPasswordOK", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			IsPasswordOKReturn = ocx.IsPasswordOK(filename, password);
			return IsPasswordOKReturn;
		}

		/// <summary>
		/// Returns the control's bool; no resolution parameter is passed.
		/// </summary>
		public virtual bool savePageAsBitmap(string bitmapFileName)
		{
			bool savePageAsBitmapReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("savePageAsBitmap", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			savePageAsBitmapReturn = ocx.savePageAsBitmap(bitmapFileName);
			return savePageAsBitmapReturn;
		}

		/// <summary>
		/// Forwards both strings and returns the control's bool.
		/// </summary>
		public virtual bool setActivationCode(string serial, string registrationEmail)
		{
			bool setActivationCodeReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("setActivationCode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			setActivationCodeReturn = ocx.setActivationCode(serial, registrationEmail);
			return setActivationCodeReturn;
		}

		/// <summary>
		/// findTextNext takes no search term, so whatever it continues from lives in the control,
		/// not in this host.
		/// </summary>
		public virtual bool findTextFirst(string searchString, bool matchCase)
		{
			bool findTextFirstReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("findTextFirst", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			findTextFirstReturn = ocx.findTextFirst(searchString, matchCase);
			return findTextFirstReturn;
		}

		/// <summary>
		/// Returns the control's bool for the next match.
		/// </summary>
		public virtual bool findTextNext()
		{
			bool findTextNextReturn = false;
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("findTextNext", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			findTextNextReturn = ocx.findTextNext();
			return findTextNextReturn;
		}

		/// <summary>
		/// The navigation enumeration value passes straight through.
		/// </summary>
		public virtual void navigate(VSPDFEditorX.TxVSPDFPageNavigation navigation)
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("navigate", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.navigate(navigation);
		}

		/// <summary>
		/// Forwarded without arguments.
		/// </summary>
		public virtual void CopySelectionToClipboard()
		{
			if (this.ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CopySelectionToClipboard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.CopySelectionToClipboard();
		}

		/// <summary>
		/// Connects the multicaster to the control's event interface. Any exception is swallowed,
		/// leaving cookie null, and then no event ever reaches the Raise methods.
		/// </summary>
		protected override void CreateSink()
		{
			try
			{
				// The multicaster is given this host as its constructor argument.
				this.eventMulticaster = new AxVSPDFEditEventMulticaster(this);
				// ConnectionPointCookie looks up the connection point for the event interface on
				// the object in ocx and registers the multicaster as its sink. ocx must already be
				// set, or this throws and the catch swallows the exception.
				this.cookie = new ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(VSPDFEditorX.IVSPDFEditEvents));
			}
			catch (System.Exception ex)
			{
			}
		}

		/// <summary>
		/// Disconnects the event connection. If CreateSink never made a cookie, the exception from
		/// the null field is swallowed as well.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				// After this, the control's events no longer reach the multicaster.
				this.cookie.Disconnect();
			}
			catch (System.Exception ex)
			{
			}
		}

		/// <summary>
		/// Obtains the control through GetOcx and stores it as the typed interface. All the
		/// forwarding members depend on this field.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				// If the object does not implement the interface, the cast's exception is
				// swallowed and ocx stays null, so every guarded member then throws.
				this.ocx = (VSPDFEditorX.IVSPDFEdit) this.GetOcx();
			}
			catch (System.Exception ex)
			{
			}
		}

		/// <summary>
		/// Each Raise method checks its field for null and then invokes the list synchronously,
		/// passing the sender and arguments through unchanged.
		/// </summary>
		internal void RaiseOnOnZoomChanged(object sender, System.EventArgs e)
		{
			if (this.OnOnZoomChangedEvent != null)
				OnOnZoomChangedEvent(sender, e);
		}

		/// <summary>
		/// Does nothing when no handler is attached.
		/// </summary>
		internal void RaiseOnOnClick(object sender, System.EventArgs e)
		{
			if (this.OnOnClickEvent != null)
				OnOnClickEvent(sender, e);
		}

		/// <summary>
		/// Same null check, then synchronous invocation.
		/// </summary>
		internal void RaiseOnOnDblClick(object sender, System.EventArgs e)
		{
			if (this.OnOnDblClickEvent != null)
				OnOnDblClickEvent(sender, e);
		}

		/// <summary>
		/// Typed Raise method; e is handed to each handler in subscription order.
		/// </summary>
		internal void RaiseOnOnKeyPress(object sender, IVSPDFEditEvents_OnKeyPressEvent e)
		{
			if (this.OnOnKeyPressEvent != null)
				OnOnKeyPressEvent(sender, e);
		}

		/// <summary>
		/// Does nothing while the field is null.
		/// </summary>
		internal void RaiseOnOnPageChange(object sender, System.EventArgs e)
		{
			if (this.OnOnPageChangeEvent != null)
				OnOnPageChangeEvent(sender, e);
		}

		/// <summary>
		/// Passes the argument object to the handlers unchanged.
		/// </summary>
		internal void RaiseOnOnOpenPassword(object sender, IVSPDFEditEvents_OnOpenPasswordEvent e)
		{
			if (this.OnOnOpenPasswordEvent != null)
				OnOnOpenPasswordEvent(sender, e);
		}

		/// <summary>
		/// Same pattern for the print-progress argument type.
		/// </summary>
		internal void RaiseOnOnPrintProgress(object sender, IVSPDFEditEvents_OnPrintProgressEvent e)
		{
			if (this.OnOnPrintProgressEvent != null)
				OnOnPrintProgressEvent(sender, e);
		}

		/// <summary>
		/// Same pattern for the hyperlink argument type.
		/// </summary>
		internal void RaiseOnOnHyperlink(object sender, IVSPDFEditEvents_OnHyperlinkEvent e)
		{
			if (this.OnOnHyperlinkEvent != null)
				OnOnHyperlinkEvent(sender, e);
		}

		/// <summary>
		/// Same pattern for the context-popup argument type.
		/// </summary>
		internal void RaiseOnOnContextPopup(object sender, IVSPDFEditEvents_OnContextPopupEvent e)
		{
			if (this.OnOnContextPopupEvent != null)
				OnOnContextPopupEvent(sender, e);
		}

		/// <summary>
		/// Plain EventArgs variant of the pattern.
		/// </summary>
		internal void RaiseOnOnSelectionChanged(object sender, System.EventArgs e)
		{
			if (this.OnOnSelectionChangedEvent != null)
				OnOnSelectionChangedEvent(sender, e);
		}

		/// <summary>
		/// Handlers run synchronously on the calling thread.
		/// </summary>
		internal void RaiseOnOnCustomPaint(object sender, IVSPDFEditEvents_OnCustomPaintEvent e)
		{
			if (this.OnOnCustomPaintEvent != null)
				OnOnCustomPaintEvent(sender, e);
		}

		/// <summary>
		/// Same pattern for the save-progress argument type.
		/// </summary>
		internal void RaiseOnOnSaveProgress(object sender, IVSPDFEditEvents_OnSaveProgressEvent e)
		{
			if (this.OnOnSaveProgressEvent != null)
				OnOnSaveProgressEvent(sender, e);
		}

		/// <summary>
		/// Same pattern for the link-load argument type.
		/// </summary>
		internal void RaiseOnOnLinkLoadFile(object sender, IVSPDFEditEvents_OnLinkLoadFileEvent e)
		{
			if (this.OnOnLinkLoadFileEvent != null)
				OnOnLinkLoadFileEvent(sender, e);
		}

		/// <summary>
		/// Does nothing when no handler is attached.
		/// </summary>
		internal void RaiseOnOnBeforeScroll(object sender, System.EventArgs e)
		{
			if (this.OnOnBeforeScrollEvent != null)
				OnOnBeforeScrollEvent(sender, e);
		}

		/// <summary>
		/// Does nothing when no handler is attached.
		/// </summary>
		internal void RaiseOnOnAfterScroll(object sender, System.EventArgs e)
		{
			if (this.OnOnAfterScrollEvent != null)
				OnOnAfterScrollEvent(sender, e);
		}

		/// <summary>
		/// Same pattern for the select-object argument type.
		/// </summary>
		internal void RaiseOnOnSelectObject(object sender, IVSPDFEditEvents_OnSelectObjectEvent e)
		{
			if (this.OnOnSelectObjectEvent != null)
				OnOnSelectObjectEvent(sender, e);
		}

		/// <summary>
		/// Plain EventArgs variant of the pattern.
		/// </summary>
		internal void RaiseOnOnBeforeSaveDocument(object sender, System.EventArgs e)
		{
			if (this.OnOnBeforeSaveDocumentEvent != null)
				OnOnBeforeSaveDocumentEvent(sender, e);
		}

		/// <summary>
		/// Same pattern for the page-rendered argument type.
		/// </summary>
		internal void RaiseOnOnPageRendered(object sender, IVSPDFEditEvents_OnPageRenderedEvent e)
		{
			if (this.OnOnPageRenderedEvent != null)
				OnOnPageRenderedEvent(sender, e);
		}

		/// <summary>
		/// Same pattern for the object-position argument type.
		/// </summary>
		internal void RaiseOnOnObjectPosChanged(object sender, IVSPDFEditEvents_OnObjectPosChangedEvent e)
		{
			if (this.OnOnObjectPosChangedEvent != null)
				OnOnObjectPosChangedEvent(sender, e);
		}

		/// <summary>
		/// Last Raise method; same null check and synchronous call.
		/// </summary>
		internal void RaiseOnOnObjectCreated(object sender, IVSPDFEditEvents_OnObjectCreatedEvent e)
		{
			if (this.OnOnObjectCreatedEvent != null)
				OnOnObjectCreatedEvent(sender, e);
		}
	}
}
