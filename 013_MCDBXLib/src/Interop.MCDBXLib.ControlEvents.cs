using System;
using System.Runtime.InteropServices;

namespace MCDBXLib
{
    /// <summary>
    /// The coclass interface: what callers name when they mean the control. It joins the methods of
    /// IMCDBControl with the events of _IMCDBControlEvents.
    /// </summary>
    [ComImport, Guid("ABCB56ED-33FC-4F51-970E-51CF27B1A743"), CoClass(typeof(MCDBControlClass))]
    public interface MCDBControl : IMCDBControl, _IMCDBControlEvents_Event
    {
    }

    /// <summary>
    /// The managed event side of _IMCDBControlEvents; the event provider adds and removes sinks on the
    /// control's connection point.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IMCDBControlEvents), typeof(_IMCDBControlEvents_EventProvider))]
    public interface _IMCDBControlEvents_Event
    {
        event _IMCDBControlEvents_OnWriteDoneEventHandler OnWriteDone;
        event _IMCDBControlEvents_OnEraseDoneEventHandler OnEraseDone;
        event _IMCDBControlEvents_OnVerifyDoneEventHandler OnVerifyDone;
        event _IMCDBControlEvents_OnSmartReferencesGenDoneEventHandler OnSmartReferencesGenDone;
    }

    internal sealed partial class _IMCDBControlEvents_EventProvider
    {
        /// <summary>
        /// Called by Dispose: unadvises every sink still connected and lets go of the connection point.
        /// </summary>
        private void Finalize()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null) return;
                foreach (_IMCDBControlEvents_SinkHelper sinkHelper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                this.m_aEventSinkHelpers = null;
                this.m_ConnectionPoint = null;
            }
        }
    }
}

namespace MCDBXLib
{
    public partial class MCDBControlClass
    {
        /// <summary>The control's events, carried by its _IMCDBControlEvents connection point.</summary>
        public virtual extern event _IMCDBControlEvents_OnWriteDoneEventHandler OnWriteDone;
        public virtual extern event _IMCDBControlEvents_OnEraseDoneEventHandler OnEraseDone;
        public virtual extern event _IMCDBControlEvents_OnVerifyDoneEventHandler OnVerifyDone;
        public virtual extern event _IMCDBControlEvents_OnSmartReferencesGenDoneEventHandler OnSmartReferencesGenDone;
    }
}
