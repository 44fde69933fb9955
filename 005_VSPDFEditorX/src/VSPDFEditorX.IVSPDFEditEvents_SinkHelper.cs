/*
 * Receives event calls through the IVSPDFEditEvents interface and passes each one to a matching
 * delegate held in a public field. Code in the same assembly creates the helper and fills in any
 * delegates it wants called. When an event method runs, it checks its own field and, if set,
 * invokes that delegate with the same arguments. Events whose delegate is null are ignored. Any
 * ref arguments the delegate changes go back to the caller that raised the event.
 */
namespace VSPDFEditorX
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None means COM sees only the interfaces the class implements, with no
    /// generated class interface of its own. FHidden marks the type as hidden in type library
    /// browsers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IVSPDFEditEvents_SinkHelper : IVSPDFEditEvents
    {
        /// <summary>
        /// Each delegate field is independent and may stay null. An unset field makes its event
        /// method do nothing at all.
        /// </summary>
        public IVSPDFEditEvents_OnZoomChangedEventHandler m_OnZoomChangedDelegate;
        public IVSPDFEditEvents_OnClickEventHandler m_OnClickDelegate;
        public IVSPDFEditEvents_OnDblClickEventHandler m_OnDblClickDelegate;
        public IVSPDFEditEvents_OnKeyPressEventHandler m_OnKeyPressDelegate;
        public IVSPDFEditEvents_OnPageChangeEventHandler m_OnPageChangeDelegate;
        public IVSPDFEditEvents_OnOpenPasswordEventHandler m_OnOpenPasswordDelegate;
        public IVSPDFEditEvents_OnPrintProgressEventHandler m_OnPrintProgressDelegate;
        public IVSPDFEditEvents_OnHyperlinkEventHandler m_OnHyperlinkDelegate;
        public IVSPDFEditEvents_OnContextPopupEventHandler m_OnContextPopupDelegate;
        public IVSPDFEditEvents_OnSelectionChangedEventHandler m_OnSelectionChangedDelegate;
        public IVSPDFEditEvents_OnCustomPaintEventHandler m_OnCustomPaintDelegate;
        public IVSPDFEditEvents_OnSaveProgressEventHandler m_OnSaveProgressDelegate;
        public IVSPDFEditEvents_OnLinkLoadFileEventHandler m_OnLinkLoadFileDelegate;
        public IVSPDFEditEvents_OnBeforeScrollEventHandler m_OnBeforeScrollDelegate;
        public IVSPDFEditEvents_OnAfterScrollEventHandler m_OnAfterScrollDelegate;
        public IVSPDFEditEvents_OnSelectObjectEventHandler m_OnSelectObjectDelegate;
        public IVSPDFEditEvents_OnBeforeSaveDocumentEventHandler m_OnBeforeSaveDocumentDelegate;
        public IVSPDFEditEvents_OnPageRenderedEventHandler m_OnPageRenderedDelegate;
        public IVSPDFEditEvents_OnObjectPosChangedEventHandler m_OnObjectPosChangedDelegate;
        public IVSPDFEditEvents_OnObjectCreatedEventHandler m_OnObjectCreatedDelegate;
        /// <summary>
        /// Starts at 0 and is not read or changed anywhere else in this class.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Being internal, only code in this assembly can construct the helper. Every delegate
        /// starts null, so no event reaches a handler until one is assigned.
        /// </summary>
        internal IVSPDFEditEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnZoomChangedDelegate = null;
            this.m_OnClickDelegate = null;
            this.m_OnDblClickDelegate = null;
            this.m_OnKeyPressDelegate = null;
            this.m_OnPageChangeDelegate = null;
            this.m_OnOpenPasswordDelegate = null;
            this.m_OnPrintProgressDelegate = null;
            this.m_OnHyperlinkDelegate = null;
            this.m_OnContextPopupDelegate = null;
            this.m_OnSelectionChangedDelegate = null;
            this.m_OnCustomPaintDelegate = null;
            this.m_OnSaveProgressDelegate = null;
            this.m_OnLinkLoadFileDelegate = null;
            this.m_OnBeforeScrollDelegate = null;
            this.m_OnAfterScrollDelegate = null;
            this.m_OnSelectObjectDelegate = null;
            this.m_OnBeforeSaveDocumentDelegate = null;
            this.m_OnPageRenderedDelegate = null;
            this.m_OnObjectPosChangedDelegate = null;
            this.m_OnObjectCreatedDelegate = null;
        }

        /// <summary>
        /// Calls with no arguments, like this one, simply forward the notification. With no
        /// delegate set, the method returns without doing anything.
        /// </summary>
        public void OnZoomChanged()
        {
            if (this.m_OnZoomChangedDelegate != null)
            {
                this.m_OnZoomChangedDelegate();
            }
        }

        public void OnClick()
        {
            if (this.m_OnClickDelegate != null)
            {
                this.m_OnClickDelegate();
            }
        }

        public void OnDblClick()
        {
            if (this.m_OnDblClickDelegate != null)
            {
                this.m_OnDblClickDelegate();
            }
        }

        /// <summary>
        /// The key value is passed by reference, so a handler can replace it before control returns
        /// to the caller. With no handler, the caller gets its original value back.
        /// </summary>
        public void OnKeyPress(ref short a)
        {
            if (this.m_OnKeyPressDelegate != null)
            {
                this.m_OnKeyPressDelegate(ref a);
            }
        }

        public void OnPageChange()
        {
            if (this.m_OnPageChangeDelegate != null)
            {
                this.m_OnPageChangeDelegate();
            }
        }

        /// <summary>
        /// Both arguments are passed by reference, so a handler can write a string into a and set
        /// the flag b. If no handler is set, both come back exactly as the caller passed them.
        /// </summary>
        public void OnOpenPassword(ref string a, ref bool b)
        {
            if (this.m_OnOpenPasswordDelegate != null)
            {
                this.m_OnOpenPasswordDelegate(ref a, ref b);
            }
        }

        /// <summary>
        /// The two ints are passed by value, so nothing the handler does to them reaches the
        /// caller.
        /// </summary>
        public void OnPrintProgress(int a, int b)
        {
            if (this.m_OnPrintProgressDelegate != null)
            {
                this.m_OnPrintProgressDelegate(a, b);
            }
        }

        /// <summary>
        /// Only b is by reference; the handler can set it, but a goes one way only.
        /// </summary>
        public void OnHyperlink(string a, ref bool b)
        {
            if (this.m_OnHyperlinkDelegate != null)
            {
                this.m_OnHyperlinkDelegate(a, ref b);
            }
        }

        /// <summary>
        /// The two ints go in by value, while c is by reference and is the only thing the handler
        /// can send back.
        /// </summary>
        public void OnContextPopup(int a, int b, ref bool c)
        {
            if (this.m_OnContextPopupDelegate != null)
            {
                this.m_OnContextPopupDelegate(a, b, ref c);
            }
        }

        public void OnSelectionChanged()
        {
            if (this.m_OnSelectionChangedDelegate != null)
            {
                this.m_OnSelectionChangedDelegate();
            }
        }

        public void OnCustomPaint(int a)
        {
            if (this.m_OnCustomPaintDelegate != null)
            {
                this.m_OnCustomPaintDelegate(a);
            }
        }

        /// <summary>
        /// Mixes an int and a float, both by value, in the order given by the interface.
        /// </summary>
        public void OnSaveProgress(int a, float b)
        {
            if (this.m_OnSaveProgressDelegate != null)
            {
                this.m_OnSaveProgressDelegate(a, b);
            }
        }

        /// <summary>
        /// Three of the four arguments are by reference (a, c and d), so a handler can return a
        /// flag, a string and an object. Only b is passed in without a way back.
        /// </summary>
        public void OnLinkLoadFile(ref bool a, string b, ref string c, ref object d)
        {
            if (this.m_OnLinkLoadFileDelegate != null)
            {
                this.m_OnLinkLoadFileDelegate(ref a, b, ref c, ref d);
            }
        }

        public void OnBeforeScroll()
        {
            if (this.m_OnBeforeScrollDelegate != null)
            {
                this.m_OnBeforeScrollDelegate();
            }
        }

        public void OnAfterScroll()
        {
            if (this.m_OnAfterScrollDelegate != null)
            {
                this.m_OnAfterScrollDelegate();
            }
        }

        /// <summary>
        /// The object is passed as given, while b is by reference so the handler can change it
        /// before returning.
        /// </summary>
        public void OnSelectObject(VSPDFObj a, ref bool b)
        {
            if (this.m_OnSelectObjectDelegate != null)
            {
                this.m_OnSelectObjectDelegate(a, ref b);
            }
        }

        public void OnBeforeSaveDocument()
        {
            if (this.m_OnBeforeSaveDocumentDelegate != null)
            {
                this.m_OnBeforeSaveDocumentDelegate();
            }
        }

        /// <summary>
        /// Forwards a single int by value.
        /// </summary>
        public void OnPageRendered(int a)
        {
            if (this.m_OnPageRenderedDelegate != null)
            {
                this.m_OnPageRenderedDelegate(a);
            }
        }

        public void OnObjectPosChanged(VSPDFObj a)
        {
            if (this.m_OnObjectPosChangedDelegate != null)
            {
                this.m_OnObjectPosChangedDelegate(a);
            }
        }

        /// <summary>
        /// Like OnObjectPosChanged, this passes the object through unchanged and expects nothing
        /// back.
        /// </summary>
        public void OnObjectCreated(VSPDFObj a)
        {
            if (this.m_OnObjectCreatedDelegate != null)
            {
                this.m_OnObjectCreatedDelegate(a);
            }
        }
    }
}
