/*
 * Declares the managed face of a COM coclass and its outgoing dispatch event interface. The
 * members take paths, device IDs, file IDs and flags, and return counts, sizes, flags and strings.
 * Every class member is an extern InternalCall stub, so the runtime forwards each call to the COM
 * object and no logic runs in managed code. Because of ComImport and the GUID, constructing the
 * class activates the COM object. Completion is reported back through the event interface, and the
 * four delegates have the same parameter lists as its four methods.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MCDBXLib {
    [ComImport]
    [ComSourceInterfaces("MCDBXLib._IMCDBControlEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("920109CD-79C7-44D6-AAF1-524615CB3EE2")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
    public partial class MCDBControlClass : IMCDBControl, MCDBControl, _IMCDBControlEvents_Event {
        /// <summary>
        /// With ClassInterfaceType.None no class interface is generated, so these externs are
        /// forwarding stubs. Each DispId must match the type library, because late-bound callers
        /// find a member by that number and not by its name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern void AbortOperation();
        /// <summary>
        /// The stub lacks PreserveSig, so a failing HRESULT from the object surfaces as an
        /// exception. The declared return type (none here, bool or int elsewhere) is the method's
        /// retval.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(16)]
        public virtual extern void ClearAll();
        /// <summary>
        /// Both strings are marshaled to BSTRs for the call. The int result comes back unchanged,
        /// and its meaning is set by the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        public virtual extern int InsertFile([In][MarshalAs(UnmanagedType.BStr)] string DestinationPath, [In][MarshalAs(UnmanagedType.BStr)] string FileName);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        public virtual extern int CreateDir([In][MarshalAs(UnmanagedType.BStr)] string DestinationPath, [In][MarshalAs(UnmanagedType.BStr)] string DirName);
        /// <summary>
        /// DispId 29 sits between 18 and 19 in this list. A dispatch call uses the ID, not the
        /// position in the file, so the number is what must be preserved.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(29)]
        public virtual extern int InsertDir([In][MarshalAs(UnmanagedType.BStr)] string DestinationPath, [In][MarshalAs(UnmanagedType.BStr)] string DirName, [In][MarshalAs(UnmanagedType.BStr)] string FilesSpecs, [In] bool Recursive, [In] bool SavePath);
        /// <summary>
        /// The short results here and from State are codes defined by the COM object; no enum in
        /// this code gives them names.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        public virtual extern short DiscIs();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        public virtual extern int Prepare();
        /// <summary>
        /// In COM interop, bool parameters and returns marshal as VARIANT_BOOL by default, so the
        /// object sees true as -1 and false as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        public virtual extern bool InitializeASPI([In] bool DontUseInternalASPI, [In][MarshalAs(UnmanagedType.BStr)] string wnASPIDLLPath, [In] int Reserved1, [In][Out][MarshalAs(UnmanagedType.BStr)] string Reserved2);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        public virtual extern bool BuildISOImage([In][MarshalAs(UnmanagedType.BStr)] string ISOFileName);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        public virtual extern bool BurnISOImage([In][MarshalAs(UnmanagedType.BStr)] string ISOFileName);
        /// <summary>
        /// The marshaler converts the returned BSTR to a managed string and frees it, so callers
        /// release nothing. DeviceId is a 16-bit short, so values above 32,767 cannot be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string DeviceName([In] short DeviceId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        public virtual extern short DeviceCount();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(26)]
        public virtual extern bool DeviceCan([In] short Id);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(27)]
        public virtual extern bool SelectDevice([In] short DeviceId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(28)]
        public virtual extern bool GenerateSmartReferences();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(30)]
        public virtual extern int DeviceOperationSpeed();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        public virtual extern bool VerifyDisc([In] bool StopOnMismatch, [In] bool FireEventOnAllFiles);
        /// <summary>
        /// This overload takes four BSTRs, so both the long and the short name on disc are supplied
        /// by the caller. InsertFile supplies neither.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(32)]
        public virtual extern int InsertFileWithName([In][MarshalAs(UnmanagedType.BStr)] string DestinationPath, [In][MarshalAs(UnmanagedType.BStr)] string FileName, [In][MarshalAs(UnmanagedType.BStr)] string LongNameOnDisc, [In][MarshalAs(UnmanagedType.BStr)] string ShortNameOnDisc);
        /// <summary>
        /// Unlike SelectDevice, the drive is chosen by a string rather than by a short ID. The bool
        /// result reports whether the object accepted the selection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(33)]
        public virtual extern bool SelectDeviceByLetter([In][MarshalAs(UnmanagedType.BStr)] string DriveLetter);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(34)]
        public virtual extern bool LockMedium();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(35)]
        public virtual extern bool UnlockMedium();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(36)]
        public virtual extern bool LoadMedium();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(37)]
        public virtual extern bool EjectMedium();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(38)]
        public virtual extern bool Erasable();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(39)]
        public virtual extern bool Writable();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(40)]
        public virtual extern bool TestUnitReady();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(41)]
        public virtual extern bool DeviceIsBurner();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(42)]
        public virtual extern int DeviceMaxReadSpeed();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(43)]
        public virtual extern int DeviceMaxWriteSpeed();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(44)]
        public virtual extern int MaxWriteSpeed();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(45)]
        public virtual extern short SessionsOnDisc();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(46)]
        public virtual extern bool Burn();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(47)]
        public virtual extern short State();
        /// <summary>
        /// The error number and text come from the object as plain return values. Failed bool or
        /// int results carry no detail themselves.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(48)]
        public virtual extern int ErrorNumber();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(49)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ErrorString();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(50)]
        public virtual extern int ImageSize();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(51)]
        public virtual extern bool EraseDisc([In] bool QuickErase);
        /// <summary>
        /// Nothing is returned, so the speeds actually in effect have to be read back through
        /// ReadSpeed and WriteSpeed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(52)]
        public virtual extern void SetDeviceSpeed([In] int ReadSpeed, [In] int WriteSpeed);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(53)]
        public virtual extern int WriteSpeed();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(54)]
        public virtual extern int ReadSpeed();
        /// <summary>
        /// The counters, buffer and progress figures that follow are ints, so each is limited to
        /// 2,147,483,647.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(55)]
        public virtual extern int BlocksWritten();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(56)]
        public virtual extern int DeviceBufferSize();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(57)]
        public virtual extern int DeviceBufferPosition();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(58)]
        public virtual extern int CachePosition();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(59)]
        public virtual extern int SmartReferencesProgress();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(60)]
        public virtual extern int VerifyDataSize();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(61)]
        public virtual extern int VerifyProgress();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(62)]
        public virtual extern int SmartReferencesSize();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(63)]
        public virtual extern bool ImportSession([In] short SessionNo, [In][MarshalAs(UnmanagedType.BStr)] string DestinationDir);
        /// <summary>
        /// The free and total figures come from two separate calls, so each one reflects the disc
        /// state at the moment it was made.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(64)]
        public virtual extern int FreeBlocksOnDisc();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(65)]
        public virtual extern int TotalBlocksOnDisc();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(66)]
        public virtual extern int CreateSmartReference([In][MarshalAs(UnmanagedType.BStr)] string ReferenceToFile, [In][MarshalAs(UnmanagedType.BStr)] string DestinationDir, [In][MarshalAs(UnmanagedType.BStr)] string LongFileName, [MarshalAs(UnmanagedType.BStr)] string ShortFileName);
        /// <summary>
        /// The FileId arguments of the accessors below index the object's list. Which IDs it
        /// accepts is decided by the COM object, not checked here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(67)]
        public virtual extern int FilesCount();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(68)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string SourcePath([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(69)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FileName([In] int FileId);
        /// <summary>
        /// An int result tops out at 2,147,483,647. FileSizeInDouble returns a double, which holds
        /// integers exactly up to 9,007,199,254,740,992, so larger values survive.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(70)]
        public virtual extern int FileSize([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(71)]
        public virtual extern double FileSizeInDouble([In] int FileId);
        /// <summary>
        /// The session number is a short, as in ImportSession, so both accept values from -32,768
        /// to 32,767.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(72)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string ReadVolumeLabelOfDisc([In] short SessionNo);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(73)]
        public virtual extern bool BootImage([In][MarshalAs(UnmanagedType.BStr)] string ImageFile);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(74)]
        public virtual extern int DirsCount();
        /// <summary>
        /// DirName is indexed by the same FileId parameter as the file accessors.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(75)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string DirName([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(76)]
        public virtual extern bool IsDirectory([In] int FileId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(77)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string DestinationPath([In] int FileId);
        /// <summary>
        /// EnableSorting and DisableSorting return nothing, so neither reports whether the change
        /// took effect.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(78)]
        public virtual extern void EnableSorting();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(79)]
        public virtual extern void DisableSorting();
    }

    /// <summary>
    /// As an IDispatch-only interface, the object invokes its sink through IDispatch::Invoke with
    /// DispIds 1 to 4. A sink must keep these IDs even if the method names change.
    /// </summary>
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("36825AE6-EC5D-4DB4-95AE-5C2123F9B125")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _IMCDBControlEvents {
        /// <summary>
        /// PreserveSig keeps each signature as written, so no HRESULT-to-exception translation is
        /// applied to these void methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnWriteDone([In] short DeviceId, bool Failed);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnEraseDone([In] short DeviceId, bool Failed);
        /// <summary>
        /// Besides the device and the failure flag, this event also carries an int file ID. The
        /// other device events carry only the device and the flag.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnVerifyDone([In] short DeviceId, [In] int FileId, [In] bool Failed);
        /// <summary>
        /// This is the only event without a DeviceId. It reports a failure flag and a byte count as
        /// an int.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void OnSmartReferencesGenDone([In] bool Failed, [In] int SavedBytes);
    }

    /// <summary>
    /// ComVisible(false) keeps the delegate out of any exported type library. Its parameters match
    /// OnEraseDone exactly, so a handler must use the same types and order.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMCDBControlEvents_OnEraseDoneEventHandler([In] short DeviceId, bool Failed);

    /// <summary>
    /// This delegate matches OnSmartReferencesGenDone: a failure flag first, then the int byte
    /// count.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMCDBControlEvents_OnSmartReferencesGenDoneEventHandler([In] bool Failed, [In] int SavedBytes);

    /// <summary>
    /// This delegate matches OnVerifyDone, with three parameters in the order device, file, failure
    /// flag.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMCDBControlEvents_OnVerifyDoneEventHandler([In] short DeviceId, [In] int FileId, [In] bool Failed);

    /// <summary>
    /// This delegate matches OnWriteDone. Like its event method, its Failed parameter carries no In
    /// attribute.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMCDBControlEvents_OnWriteDoneEventHandler([In] short DeviceId, bool Failed);
}
