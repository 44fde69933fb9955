/*
 * Receives completion callbacks from the COM control's event interface and passes each one to the
 * owning AxMCDBControl wrapper. Each handler packs its arguments into a matching event-args object
 * and calls the parent's raise method with the parent as sender, so subscribers see the wrapper
 * rather than this sink.
 */
using System;

namespace AxMCDBXLib
{
    public class AxMCDBControlEventMulticaster : MCDBXLib._IMCDBControlEvents
    {
        /// <summary>
        /// Set once by the constructor and never checked, so a null parent makes every callback
        /// throw.
        /// </summary>
        private AxMCDBControl parent;

        public AxMCDBControlEventMulticaster(AxMCDBControl parent)
        { this.parent = parent; }

        /// <summary>
        /// Each handler is virtual, so a subclass can intercept a callback before it is forwarded.
        /// </summary>
        public virtual void OnSmartReferencesGenDone(Boolean failed, int savedBytes)
        {
            _IMCDBControlEvents_OnSmartReferencesGenDoneEvent e = new _IMCDBControlEvents_OnSmartReferencesGenDoneEvent(failed, savedBytes);
            parent.RaiseOnOnSmartReferencesGenDone(parent, e);
        }

        public virtual void OnVerifyDone(short deviceId, int fileId, Boolean failed)
        {
            _IMCDBControlEvents_OnVerifyDoneEvent e = new _IMCDBControlEvents_OnVerifyDoneEvent(deviceId, fileId, failed);
            parent.RaiseOnOnVerifyDone(parent, e);
        }

        public virtual void OnEraseDone(short deviceId, Boolean failed)
        {
            _IMCDBControlEvents_OnEraseDoneEvent e = new _IMCDBControlEvents_OnEraseDoneEvent(deviceId, failed);
            parent.RaiseOnOnEraseDone(parent, e);
        }

        public virtual void OnWriteDone(short deviceId, Boolean failed)
        {
            _IMCDBControlEvents_OnWriteDoneEvent e = new _IMCDBControlEvents_OnWriteDoneEvent(deviceId, failed);
            parent.RaiseOnOnWriteDone(parent, e);
        }
    }
}
