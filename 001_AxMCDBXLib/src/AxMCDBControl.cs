/*
 * Hosts the burner object on a Windows Forms control. The constructor creates an
 * MCDBControlStandIn as ocx and an event multicaster bound to this control. Every burner call or
 * query here passes straight to ocx and returns its result unchanged. Completion is reported
 * through four events, fired by the internal RaiseOn methods, each of which does nothing when no
 * handler is subscribed. The event classes carry device, file, failure and byte values as public
 * fields, and the delegates hand handlers a sender plus one of those objects. OcxState,
 * ContainingControl, BeginInit and EndInit hold or do nothing beyond what is written, so forms
 * code can set and call them without touching the burner.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxMCDBXLib
{
    /// <summary>
    /// The Windows Forms host of the MCDB burner control, as the forms place it (field MCDBurner).
    /// No ActiveX can be hosted here (Mono's AxHost has no COM), so the host is a plain control that
    /// keeps AxHost's form-side surface (OcxState, ContainingControl, ISupportInitialize) and creates
    /// the burner object itself: the managed stand-in of MCDBControlClass (stubs/MCDBXLib).
    /// </summary>
    [DesignTimeVisible(true), AxHost.Clsid("{920109cd-79c7-44d6-aaf1-524615cb3ee2}")]
    public class AxMCDBControl : Control, ISupportInitialize
    {
        /// <summary>
        /// Set once in the constructor and never replaced, so every forwarding member talks to the
        /// same burner object; the field's type is the interface, so only IMCDBControl members are
        /// reachable through it.
        /// </summary>
        private MCDBXLib.IMCDBControl ocx;
        /// <summary>
        /// Built with a reference to this control; the field keeps the multicaster reachable for as
        /// long as the control is.
        /// </summary>
        private AxMCDBControlEventMulticaster eventMulticaster;

        /// <summary>
        /// Fired only through RaiseOnOnWriteDone below; a handler reads e.failed to learn the
        /// outcome.
        /// </summary>
        public event _IMCDBControlEvents_OnWriteDoneEventHandler OnWriteDone;
        public event _IMCDBControlEvents_OnEraseDoneEventHandler OnEraseDone;
        public event _IMCDBControlEvents_OnVerifyDoneEventHandler OnVerifyDone;
        /// <summary>
        /// The only event whose argument has no deviceId; it carries failed and savedBytes instead.
        /// </summary>
        public event _IMCDBControlEvents_OnSmartReferencesGenDoneEventHandler OnSmartReferencesGenDone;

        /// <summary>
        /// Both objects exist once construction ends, so the forwarding members can be called at
        /// once; an exception from either constructor propagates out of new AxMCDBControl().
        /// </summary>
        public AxMCDBControl()
        {
            // Created with new rather than through a class ID or Activator, so the concrete type
            // is fixed here at compile time.
            this.ocx = new MCDBXLib.MCDBControlStandIn();
            this.eventMulticaster = new AxMCDBControlEventMulticaster(this);
        }

        // AxHost's form-side members. The saved state of the ActiveX has nothing to restore here.
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ContainerControl ContainingControl { get; set; }
        /// <summary>
        /// Both are empty, so the BeginInit/EndInit pair that designer code wraps around property
        /// setting has no effect and needs no particular order.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        // Licence strings and burn options set by the forms before a burn.
        public virtual string AuthorizationName { get; set; }
        public virtual string AuthorizationKey { get; set; }
        /// <summary>
        /// Like the licence strings, these options are auto-properties stored on this control; none
        /// of the forwarding members in this class passes them to ocx.
        /// </summary>
        public virtual bool FinalizeDisc { get; set; }
        public virtual bool JolietFS { get; set; }
        public virtual bool BurnProof { get; set; }

        /// <summary>IMCDBControl.State(), renamed as AxHost wrappers do (AxHost has a State class).</summary>
        public virtual short CtlState { get { return ocx.State(); } }

        /// <summary>
        /// Each member from here to TotalBlocksOnDisc forwards one call to ocx with its arguments
        /// unchanged and returns ocx's result as is, so return codes, short ids and error text mean
        /// whatever the burner object makes them mean; nothing here checks a result or throws on
        /// one.
        /// </summary>
        public virtual void AbortOperation() { ocx.AbortOperation(); }
        public virtual void ClearAll() { ocx.ClearAll(); }
        public virtual int InsertFile(string destinationPath, string fileName) { return ocx.InsertFile(destinationPath, fileName); }
        public virtual int CreateDir(string destinationPath, string dirName) { return ocx.CreateDir(destinationPath, dirName); }
        public virtual int InsertDir(string destinationPath, string dirName, string filesSpecs, bool recursive, bool savePath) { return ocx.InsertDir(destinationPath, dirName, filesSpecs, recursive, savePath); }
        public virtual short DiscIs() { return ocx.DiscIs(); }
        public virtual int Prepare() { return ocx.Prepare(); }
        public virtual string DeviceName(short deviceId) { return ocx.DeviceName(deviceId); }
        public virtual short DeviceCount() { return ocx.DeviceCount(); }
        public virtual bool SelectDevice(short deviceId) { return ocx.SelectDevice(deviceId); }
        public virtual bool VerifyDisc(bool stopOnMismatch, bool fireEventOnAllFiles) { return ocx.VerifyDisc(stopOnMismatch, fireEventOnAllFiles); }
        public virtual bool LoadMedium() { return ocx.LoadMedium(); }
        public virtual bool EjectMedium() { return ocx.EjectMedium(); }
        public virtual bool Erasable() { return ocx.Erasable(); }
        public virtual bool Writable() { return ocx.Writable(); }
        public virtual bool TestUnitReady() { return ocx.TestUnitReady(); }
        public virtual bool DeviceIsBurner() { return ocx.DeviceIsBurner(); }
        public virtual int MaxWriteSpeed() { return ocx.MaxWriteSpeed(); }
        public virtual short SessionsOnDisc() { return ocx.SessionsOnDisc(); }
        /// <summary>
        /// The bool is whatever ocx.Burn returns; a completion the burner reports arrives
        /// separately through OnWriteDone and its failed flag.
        /// </summary>
        public virtual bool Burn() { return ocx.Burn(); }
        public virtual string ErrorString() { return ocx.ErrorString(); }
        public virtual int ImageSize() { return ocx.ImageSize(); }
        public virtual bool EraseDisc(bool quickErase) { return ocx.EraseDisc(quickErase); }
        /// <summary>
        /// Returns nothing, so an unusable speed gives no result here; WriteSpeed reads back what
        /// ocx reports.
        /// </summary>
        public virtual void SetDeviceSpeed(int readSpeed, int writeSpeed) { ocx.SetDeviceSpeed(readSpeed, writeSpeed); }
        public virtual int WriteSpeed() { return ocx.WriteSpeed(); }
        public virtual int BlocksWritten() { return ocx.BlocksWritten(); }
        public virtual int VerifyDataSize() { return ocx.VerifyDataSize(); }
        public virtual int VerifyProgress() { return ocx.VerifyProgress(); }
        public virtual bool ImportSession(short sessionNo, string destinationDir) { return ocx.ImportSession(sessionNo, destinationDir); }
        /// <summary>
        /// Free and total blocks are separate calls, so used blocks are their difference: 300000
        /// total and 120000 free give 180000 used.
        /// </summary>
        public virtual int FreeBlocksOnDisc() { return ocx.FreeBlocksOnDisc(); }
        public virtual int TotalBlocksOnDisc() { return ocx.TotalBlocksOnDisc(); }

        /// <summary>
        /// Invokes OnWriteDone synchronously on the calling thread with the given sender and event
        /// object; with no subscriber the null check makes the call a no-op.
        /// </summary>
        internal void RaiseOnOnWriteDone(object sender, _IMCDBControlEvents_OnWriteDoneEvent e)
        {
            if (this.OnWriteDone != null) this.OnWriteDone(sender, e);
        }

        /// <summary>
        /// Same pattern for OnEraseDone: no subscriber, no call.
        /// </summary>
        internal void RaiseOnOnEraseDone(object sender, _IMCDBControlEvents_OnEraseDoneEvent e)
        {
            if (this.OnEraseDone != null) this.OnEraseDone(sender, e);
        }

        /// <summary>
        /// Same pattern for OnVerifyDone.
        /// </summary>
        internal void RaiseOnOnVerifyDone(object sender, _IMCDBControlEvents_OnVerifyDoneEvent e)
        {
            if (this.OnVerifyDone != null) this.OnVerifyDone(sender, e);
        }

        /// <summary>
        /// Same pattern for OnSmartReferencesGenDone.
        /// </summary>
        internal void RaiseOnOnSmartReferencesGenDone(object sender, _IMCDBControlEvents_OnSmartReferencesGenDoneEvent e)
        {
            if (this.OnSmartReferencesGenDone != null) this.OnSmartReferencesGenDone(sender, e);
        }
    }

    // Event objects handed to the forms' handlers (they read e.failed).
    public class _IMCDBControlEvents_OnWriteDoneEvent
    {
        /// <summary>
        /// Public fields, not properties, so handlers read and write e.deviceId and e.failed
        /// directly; the constructor only copies its two arguments.
        /// </summary>
        public short deviceId;
        public bool failed;
        public _IMCDBControlEvents_OnWriteDoneEvent(short deviceId, bool failed) { this.deviceId = deviceId; this.failed = failed; }
    }

    public class _IMCDBControlEvents_OnEraseDoneEvent
    {
        public short deviceId;
        public bool failed;
        public _IMCDBControlEvents_OnEraseDoneEvent(short deviceId, bool failed) { this.deviceId = deviceId; this.failed = failed; }
    }

    public class _IMCDBControlEvents_OnVerifyDoneEvent
    {
        public short deviceId;
        /// <summary>
        /// Adds fileId to the deviceId and failed fields that the write and erase events carry.
        /// </summary>
        public int fileId;
        public bool failed;
        public _IMCDBControlEvents_OnVerifyDoneEvent(short deviceId, int fileId, bool failed) { this.deviceId = deviceId; this.fileId = fileId; this.failed = failed; }
    }

    public class _IMCDBControlEvents_OnSmartReferencesGenDoneEvent
    {
        public bool failed;
        /// <summary>
        /// An int, so a saving above int.MaxValue (2147483647) cannot be carried.
        /// </summary>
        public int savedBytes;
        public _IMCDBControlEvents_OnSmartReferencesGenDoneEvent(bool failed, int savedBytes) { this.failed = failed; this.savedBytes = savedBytes; }
    }

    /// <summary>
    /// These take a sender plus one event object, unlike the MCDBXLib delegates of the same names,
    /// which take the raw values; the two sets live in different namespaces, so code that uses both
    /// must qualify them.
    /// </summary>
    public delegate void _IMCDBControlEvents_OnWriteDoneEventHandler(object sender, _IMCDBControlEvents_OnWriteDoneEvent e);
    public delegate void _IMCDBControlEvents_OnEraseDoneEventHandler(object sender, _IMCDBControlEvents_OnEraseDoneEvent e);
    public delegate void _IMCDBControlEvents_OnVerifyDoneEventHandler(object sender, _IMCDBControlEvents_OnVerifyDoneEvent e);
    public delegate void _IMCDBControlEvents_OnSmartReferencesGenDoneEventHandler(object sender, _IMCDBControlEvents_OnSmartReferencesGenDoneEvent e);
}
