/*
 * Binds a COM control and its outgoing event interface to .NET: IMCDBControl lists the control's
 * methods so calls on the wrapped object dispatch through COM, and the event classes carry COM
 * callbacks back to managed delegates. Subscribing to an event on
 * _IMCDBControlEvents_EventProvider first finds the connection point on the container object, then
 * advises a new _IMCDBControlEvents_SinkHelper that holds one delegate and its cookie. COM calls
 * the sink, and the sink forwards to its delegate. Unsubscribing unadvises the matching sink, and
 * removing the last sink of any kind releases the connection point. The helper list and connection
 * point are shared by all four events and guarded by lock(this).
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MCDBXLib
{
    /// <summary>
    /// ComImport with this Guid makes the runtime treat the interface as an existing COM interface,
    /// so casting a COM object to IMCDBControl queries it for this IID and throws
    /// InvalidCastException if the object does not support it.
    /// </summary>
    [ComImport, TypeLibType((short)0x10C0), Guid("ABCB56ED-33FC-4F51-970E-51CF27B1A743")]
    public interface IMCDBControl
    {
        /// <summary>
        /// The runtime supplies every body here. Declaration order fixes each method's vtable slot
        /// independently of its DispId, so members must not be reordered. InsertDir, for example,
        /// carries DispId 0x1d yet is declared right after CreateDir (0x12), and both its position
        /// and its DispId have to stay as they are.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        void AbortOperation();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        void ClearAll();
        /// <summary>
        /// Both strings cross as BSTRs. The int result is returned unchanged, and this binding
        /// gives it no meaning.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        int InsertFile([In, MarshalAs(UnmanagedType.BStr)] string DestinationPath, [In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12)]
        int CreateDir([In, MarshalAs(UnmanagedType.BStr)] string DestinationPath, [In, MarshalAs(UnmanagedType.BStr)] string DirName);
        /// <summary>
        /// With COM interop's default marshaling, bool parameters and returns in this interface
        /// travel as 2-byte VARIANT_BOOL values rather than 4-byte Win32 BOOLs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1d)]
        int InsertDir([In, MarshalAs(UnmanagedType.BStr)] string DestinationPath, [In, MarshalAs(UnmanagedType.BStr)] string DirName, [In, MarshalAs(UnmanagedType.BStr)] string FilesSpecs, [In] bool Recursive, [In] bool SavePath);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x13)]
        short DiscIs();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
        int Prepare();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x15)]
        bool InitializeASPI([In] bool DontUseInternalASPI, [In, MarshalAs(UnmanagedType.BStr)] string wnASPIDLLPath, [In] int Reserved1, [In, Out, MarshalAs(UnmanagedType.BStr)] string Reserved2);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16)]
        bool BuildISOImage([In, MarshalAs(UnmanagedType.BStr)] string ISOFileName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        bool BurnISOImage([In, MarshalAs(UnmanagedType.BStr)] string ISOFileName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x18)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DeviceName([In] short DeviceId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x19)]
        short DeviceCount();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1a)]
        bool DeviceCan([In] short Id);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1b)]
        bool SelectDevice([In] short DeviceId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1c)]
        bool GenerateSmartReferences();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(30)]
        int DeviceOperationSpeed();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1f)]
        bool VerifyDisc([In] bool StopOnMismatch, [In] bool FireEventOnAllFiles);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x20)]
        int InsertFileWithName([In, MarshalAs(UnmanagedType.BStr)] string DestinationPath, [In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string LongNameOnDisc, [In, MarshalAs(UnmanagedType.BStr)] string ShortNameOnDisc);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x21)]
        bool SelectDeviceByLetter([In, MarshalAs(UnmanagedType.BStr)] string DriveLetter);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x22)]
        bool LockMedium();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x23)]
        bool UnlockMedium();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x24)]
        bool LoadMedium();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x25)]
        bool EjectMedium();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x26)]
        bool Erasable();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x27)]
        bool Writable();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(40)]
        bool TestUnitReady();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x29)]
        bool DeviceIsBurner();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2a)]
        int DeviceMaxReadSpeed();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2b)]
        int DeviceMaxWriteSpeed();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2c)]
        int MaxWriteSpeed();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2d)]
        short SessionsOnDisc();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2e)]
        bool Burn();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2f)]
        short State();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x30)]
        int ErrorNumber();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x31)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ErrorString();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(50)]
        int ImageSize();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x33)]
        bool EraseDisc([In] bool QuickErase);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x34)]
        void SetDeviceSpeed([In] int ReadSpeed, [In] int WriteSpeed);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x35)]
        int WriteSpeed();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x36)]
        int ReadSpeed();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x37)]
        int BlocksWritten();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x38)]
        int DeviceBufferSize();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x39)]
        int DeviceBufferPosition();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x3a)]
        int CachePosition();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x3b)]
        int SmartReferencesProgress();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(60)]
        int VerifyDataSize();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x3d)]
        int VerifyProgress();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x3e)]
        int SmartReferencesSize();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x3f)]
        bool ImportSession([In] short SessionNo, [In, MarshalAs(UnmanagedType.BStr)] string DestinationDir);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x40)]
        int FreeBlocksOnDisc();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x41)]
        int TotalBlocksOnDisc();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x42)]
        int CreateSmartReference([In, MarshalAs(UnmanagedType.BStr)] string ReferenceToFile, [In, MarshalAs(UnmanagedType.BStr)] string DestinationDir, [In, MarshalAs(UnmanagedType.BStr)] string LongFileName, [MarshalAs(UnmanagedType.BStr)] string ShortFileName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x43)]
        int FilesCount();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x44)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SourcePath([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x45)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string FileName([In] int FileId);
        /// <summary>
        /// Returns int, so results above 2,147,483,647 cannot be represented. FileSizeInDouble
        /// returns a double for the same FileId, which holds whole numbers exactly up to 2^53.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(70)]
        int FileSize([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x47)]
        double FileSizeInDouble([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x48)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ReadVolumeLabelOfDisc([In] short SessionNo);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x49)]
        bool BootImage([In, MarshalAs(UnmanagedType.BStr)] string ImageFile);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4a)]
        int DirsCount();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4b)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DirName([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4c)]
        bool IsDirectory([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4d)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DestinationPath([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4e)]
        void EnableSorting();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4f)]
        void DisableSorting();
    }

    /// <summary>
    /// FHidden keeps the class out of type-library browsing. ClassInterfaceType.None means COM sees
    /// only the _IMCDBControlEvents interface it implements, which is the interface the connection
    /// point calls into.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _IMCDBControlEvents_SinkHelper : _IMCDBControlEvents
    {
        /// <summary>
        /// These fields are public so the event provider can fill them in after construction. Each
        /// helper made by the provider gets exactly one of the four delegates set.
        /// </summary>
        public _IMCDBControlEvents_OnEraseDoneEventHandler m_OnEraseDoneDelegate;
        public _IMCDBControlEvents_OnSmartReferencesGenDoneEventHandler m_OnSmartReferencesGenDoneDelegate;
        public _IMCDBControlEvents_OnVerifyDoneEventHandler m_OnVerifyDoneDelegate;
        public _IMCDBControlEvents_OnWriteDoneEventHandler m_OnWriteDoneDelegate;
        /// <summary>
        /// This holds the cookie returned by IConnectionPoint.Advise for this sink. Unadvise needs
        /// this exact value to disconnect this sink and no other.
        /// </summary>
        public int m_dwCookie;

        internal _IMCDBControlEvents_SinkHelper()
        {
            // These assignments repeat the CLR's default field values. The constructor is
            // internal, so only code in this assembly creates sinks.
            this.m_dwCookie = 0;
            this.m_OnWriteDoneDelegate = null;
            this.m_OnEraseDoneDelegate = null;
            this.m_OnVerifyDoneDelegate = null;
            this.m_OnSmartReferencesGenDoneDelegate = null;
        }

        /// <summary>
        /// COM invokes this when the source raises the erase event. A source that calls each
        /// advised sink also reaches helpers made for other events, and their null delegate makes
        /// that call a no-op.
        /// </summary>
        public void OnEraseDone(short iWriterID, bool bSuccess)
        {
            if (this.m_OnEraseDoneDelegate != null)
            {
                this.m_OnEraseDoneDelegate(iWriterID, bSuccess);
            }
        }

        /// <summary>
        /// This forwards only when the sink was created for OnSmartReferencesGenDone. Otherwise the
        /// callback is dropped.
        /// </summary>
        public void OnSmartReferencesGenDone(bool bSuccess, int BlocksWritten)
        {
            if (this.m_OnSmartReferencesGenDoneDelegate != null)
            {
                this.m_OnSmartReferencesGenDoneDelegate(bSuccess, BlocksWritten);
            }
        }

        /// <summary>
        /// The writer id, block count and success flag are passed to the delegate unchanged and in
        /// the same order.
        /// </summary>
        public void OnVerifyDone(short iWriterID, int VerifiedBlocks, bool bSuccess)
        {
            if (this.m_OnVerifyDoneDelegate != null)
            {
                this.m_OnVerifyDoneDelegate(iWriterID, VerifiedBlocks, bSuccess);
            }
        }

        /// <summary>
        /// As with the other callbacks, nothing happens when this sink carries a different event's
        /// delegate.
        /// </summary>
        public void OnWriteDone(short iWriterID, bool bSuccess)
        {
            if (this.m_OnWriteDoneDelegate != null)
            {
                this.m_OnWriteDoneDelegate(iWriterID, bSuccess);
            }
        }
    }

    internal sealed partial class _IMCDBControlEvents_EventProvider : _IMCDBControlEvents_Event, IDisposable
    {
        /// <summary>
        /// Holds one sink helper per subscribed delegate across all four events. It is null before
        /// the first subscription and again after the last removal, and Init creates it anew.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// A null value means the provider is not connected. Every add accessor uses this null
        /// check to decide whether to run Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Set once in the constructor and kept, so Init can look up the connection point again
        /// after a full unsubscribe.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        public event _IMCDBControlEvents_OnEraseDoneEventHandler OnEraseDone
        {
            add
            {
                // Locks this because all four events share the list and the connection point.
                // Without the lock, concurrent add and remove calls could corrupt the ArrayList or
                // release the connection point while it is in use.
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        // Connecting lazily means no COM connection exists until someone
                        // subscribes. After the last unsubscribe, this runs again.
                        this.Init();
                    }
                    _IMCDBControlEvents_SinkHelper sinkHelper = new _IMCDBControlEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise runs before the helper is recorded, so if it throws, the list is
                    // unchanged and there is nothing to undo. Subscribing the same handler twice
                    // creates two helpers with two cookies, and two removals are needed to drop
                    // both.
                    this.m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                    sinkHelper.m_dwCookie = pdwCookie;
                    sinkHelper.m_OnEraseDoneDelegate = value;
                    this.m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    // A null list means nothing is subscribed, so removing any handler is silently
                    // ignored.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // The count is captured before the loop. This is safe because the loop
                        // breaks right after RemoveAt and never indexes the shortened list.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMCDBControlEvents_SinkHelper sinkHelper = (_IMCDBControlEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Only the first helper whose delegate equals value is removed. A
                            // handler that was never added matches nothing, and the loop ends with
                            // no change.
                            if ((sinkHelper.m_OnEraseDoneDelegate != null) && sinkHelper.m_OnEraseDoneDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // A count of 1 means the helper just removed was the only one of
                                // any event, so the list is now empty. For example, with
                                // OnEraseDone and OnWriteDone subscribed (count 2), removing
                                // OnWriteDone keeps the connection, and removing OnEraseDone
                                // afterwards sees count 1 and releases it.
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // Nulling both fields returns the provider to its unconnected
                                    // state, so the next add calls Init.
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMCDBControlEvents_OnSmartReferencesGenDoneEventHandler OnSmartReferencesGenDone
        {
            add
            {
                // Same pattern as OnEraseDone: lazy Init, then a new helper advised and recorded.
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMCDBControlEvents_SinkHelper sinkHelper = new _IMCDBControlEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                    sinkHelper.m_dwCookie = pdwCookie;
                    sinkHelper.m_OnSmartReferencesGenDoneDelegate = value;
                    this.m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMCDBControlEvents_SinkHelper sinkHelper = (_IMCDBControlEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Matching looks only at the smart-references delegate, so a helper
                            // made for another event is never removed here even if it wraps the
                            // same target.
                            if ((sinkHelper.m_OnSmartReferencesGenDoneDelegate != null) && sinkHelper.m_OnSmartReferencesGenDoneDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // This releases the connection only when the removed helper was
                                // the last one across all events.
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMCDBControlEvents_OnVerifyDoneEventHandler OnVerifyDone
        {
            add
            {
                // Same lock as the other accessors, because all of them share one helper list.
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMCDBControlEvents_SinkHelper sinkHelper = new _IMCDBControlEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                    sinkHelper.m_dwCookie = pdwCookie;
                    sinkHelper.m_OnVerifyDoneDelegate = value;
                    this.m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMCDBControlEvents_SinkHelper sinkHelper = (_IMCDBControlEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Equals on delegates compares target and method, so a newly created
                            // delegate for the same method and object still matches.
                            if ((sinkHelper.m_OnVerifyDoneDelegate != null) && sinkHelper.m_OnVerifyDoneDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        public event _IMCDBControlEvents_OnWriteDoneEventHandler OnWriteDone
        {
            add
            {
                // The add accessor for OnWriteDone follows the same steps as the three events
                // above.
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IMCDBControlEvents_SinkHelper sinkHelper = new _IMCDBControlEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(sinkHelper, out pdwCookie);
                    sinkHelper.m_dwCookie = pdwCookie;
                    sinkHelper.m_OnWriteDoneDelegate = value;
                    this.m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _IMCDBControlEvents_SinkHelper sinkHelper = (_IMCDBControlEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((sinkHelper.m_OnWriteDoneDelegate != null) && sinkHelper.m_OnWriteDoneDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // This is the same last-sink release as in the other remove
                                // accessors.
                                if (count == 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The explicit cast queries the container for IConnectionPointContainer and throws
        /// InvalidCastException if the object lacks it. No connection is made until the first
        /// subscription.
        /// </summary>
        public _IMCDBControlEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) container;
        }

        /// <summary>
        /// Runs Finalize directly and then tells the GC not to call it again, so the cleanup runs
        /// once.
        /// </summary>
        public void Dispose()
        {
            this.Finalize();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Called only from the add accessors while locked and when m_ConnectionPoint is null. If
        /// FindConnectionPoint fails, its HRESULT surfaces as an exception, both fields stay as
        /// they were, and the subscription that triggered the call fails.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint point = null;
            // The Guid(byte[]) constructor requires exactly 16 bytes and throws ArgumentException
            // for any other length.
            Guid riid = new Guid(new byte[] { 230, 90, 130, 0x36, 0x5d, 0xec, 180, 0x4d, 0x95, 0xae, 0x5c, 0x21, 0x23, 0xf9, 0xb1, 0x25 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
            this.m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint) point;
            // A fresh empty list is created here so add can append right after Init returns.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
    }
}
