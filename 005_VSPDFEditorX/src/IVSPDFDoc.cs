/*
 * Declares a managed view of a dual COM interface so that .NET code can drive a native PDF
 * document object through a runtime callable wrapper. The unmanaged object provides every member,
 * and the CLR routes calls either through the vtable, in declaration order, or through IDispatch
 * using each DispId. Strings cross as BSTRs, the VSPDFCore* results come back as interface
 * pointers, and failing HRESULTs surface as exceptions. Page and outline members identify targets
 * by integer index or by an indirect-reference wrapper, and the factory members return new
 * VSPDFCore* values from the same object.
 */
namespace VSPDFEditorX {
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ComImport means no managed class implements this interface; it is obtained by casting a COM
    /// object, and the Guid is the IID used in QueryInterface. FDual plus FDispatchable mark it as
    /// usable early-bound through the vtable and late-bound through IDispatch. Because the vtable
    /// slots follow the order of the declarations below, inserting, removing or reordering members
    /// would shift every later slot and misroute calls to the native object.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [System.Runtime.InteropServices.Guid("0869A68F-F23D-4259-AC49-2BA1C2093F94")]
    public interface IVSPDFDoc {
        
        /// <summary>
        /// Both strings are marshaled in only as BSTRs, so the callee receives copies and cannot
        /// hand back changes; a null C# string arrives as a null BSTR. Without PreserveSig, a
        /// failure HRESULT from the native side is thrown as an exception rather than returned.
        /// </summary>
        [System.Runtime.InteropServices.DispId(201)]
        void loadFromFile([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Filename, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Password);
        
        [System.Runtime.InteropServices.DispId(202)]
        void SaveToFile([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Filename);
        
        /// <summary>
        /// The int and the bool are passed by value; as a COM interface parameter, bool is
        /// marshaled as a VARIANT_BOOL by default.
        /// </summary>
        [System.Runtime.InteropServices.DispId(203)]
        void rotatePage([System.Runtime.InteropServices.In()]
        int pageIndex, [System.Runtime.InteropServices.In()]
        bool clockWise);
        
        [System.Runtime.InteropServices.DispId(204)]
        void deletePage([System.Runtime.InteropServices.In()]
        int index);
        
        /// <summary>
        /// Both arguments are plain 32-bit integers; any range checking of index and count happens
        /// only on the native side, and a rejected call shows up as a thrown exception.
        /// </summary>
        [System.Runtime.InteropServices.DispId(205)]
        void deletePages([System.Runtime.InteropServices.In()]
        int index, [System.Runtime.InteropServices.In()]
        int count);
        
        [System.Runtime.InteropServices.DispId(206)]
        void insertPage([System.Runtime.InteropServices.In()]
        int index);
        
        [System.Runtime.InteropServices.DispId(207)]
        void movePage([System.Runtime.InteropServices.In()]
        int oldIndex, [System.Runtime.InteropServices.In()]
        int newIndex);
        
        /// <summary>
        /// The return is marshaled as an interface pointer and wrapped in a runtime callable
        /// wrapper typed VSPDFCoreDictObj; a null pointer from the callee becomes null here.
        /// </summary>
        [System.Runtime.InteropServices.DispId(208)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreDictObj getRootDict();
        
        [System.Runtime.InteropServices.DispId(209)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreDictObj getPagesDict();
        
        [System.Runtime.InteropServices.DispId(210)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreDictObj getInfoDict();
        
        /// <summary>
        /// This factory and those following it take no document-level handle; each returns a fresh
        /// wrapper typed by its declared VSPDFCore* interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(211)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreDictObj newDictObj();
        
        [System.Runtime.InteropServices.DispId(212)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreNumericObj newNumericObj([System.Runtime.InteropServices.In()]
        double Value);
        
        [System.Runtime.InteropServices.DispId(213)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreBooleanObj newBooleanObj([System.Runtime.InteropServices.In()]
        bool Value);
        
        /// <summary>
        /// Stream is typed object but marshaled as a bare IUnknown pointer, so any COM object, or a
        /// managed object exposed through a COM callable wrapper, can be passed.
        /// </summary>
        [System.Runtime.InteropServices.DispId(214)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreStreamObj newStreamObj([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)]
        [System.Runtime.InteropServices.In()]
        object Stream);
        
        [System.Runtime.InteropServices.DispId(215)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreArrayObj newArrayObj();
        
        [System.Runtime.InteropServices.DispId(216)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreNullObj newNullObj();
        
        [System.Runtime.InteropServices.DispId(217)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreStringObj newStringObj([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Value);
        
        [System.Runtime.InteropServices.DispId(218)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreNameObj newNameObj([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Value);
        
        /// <summary>
        /// The two integers are passed unchanged as the object and generation numbers of the
        /// reference to build; LookupXRefObj below takes the same pair.
        /// </summary>
        [System.Runtime.InteropServices.DispId(219)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreIndirectObj newIndirectRefObj([System.Runtime.InteropServices.In()]
        int objNum, [System.Runtime.InteropServices.In()]
        int genNum);
        
        /// <summary>
        /// DispId 221 directly follows 219 here; 220 belongs to deleteObj, declared further down.
        /// Late-bound callers match on the number while early-bound callers use position, so both
        /// must keep agreeing with the native type library.
        /// </summary>
        [System.Runtime.InteropServices.DispId(221)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreObj LookupXRefObj([System.Runtime.InteropServices.In()]
        int objNum, [System.Runtime.InteropServices.In()]
        int genNum);
        
        /// <summary>
        /// This call and the next two take no arguments; lockedChanges returns its state as a
        /// VARIANT_BOOL converted to bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(222)]
        void lockChanges();
        
        [System.Runtime.InteropServices.DispId(223)]
        void unlockChanges();
        
        [System.Runtime.InteropServices.DispId(224)]
        bool lockedChanges();
        
        [System.Runtime.InteropServices.DispId(225)]
        void Clear();
        
        /// <summary>
        /// Obj is marshaled in as an interface pointer and the result comes back as a
        /// VSPDFCoreIndirectObj wrapper.
        /// </summary>
        [System.Runtime.InteropServices.DispId(226)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreIndirectObj AddObj([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.In()]
        VSPDFCoreObj Obj);
        
        /// <summary>
        /// The outline members exchange VSPDFCoreIndirectObj wrappers: an item returned by one call
        /// can be passed as the Outline argument of the next.
        /// </summary>
        [System.Runtime.InteropServices.DispId(227)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreIndirectObj getOutlineFirst();
        
        [System.Runtime.InteropServices.DispId(228)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreIndirectObj getOutlineFirstChild([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.In()]
        VSPDFCoreIndirectObj Outline);
        
        [System.Runtime.InteropServices.DispId(229)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreIndirectObj getOutlineNext([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.In()]
        VSPDFCoreIndirectObj Outline);
        
        /// <summary>
        /// Strength and Algorithm are enums, marshaled as their underlying integer values, and
        /// Permissions is a plain int. The bool result is reported separately from any HRESULT
        /// failure, which would throw instead.
        /// </summary>
        [System.Runtime.InteropServices.DispId(230)]
        bool Encrypt([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Owner, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string User, [System.Runtime.InteropServices.In()]
        TxVSPFStandardEncryption Strength, [System.Runtime.InteropServices.In()]
        int Permissions, [System.Runtime.InteropServices.In()]
        TxVSPDFEncryptAlgorithm Algorithm);
        
        [System.Runtime.InteropServices.DispId(231)]
        bool IsUserPassword([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Password);
        
        [System.Runtime.InteropServices.DispId(232)]
        bool IsOwnerPassword([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Password);
        
        [System.Runtime.InteropServices.DispId(233)]
        bool UnEncrypt();
        
        [System.Runtime.InteropServices.DispId(234)]
        bool UnEncryptEx([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Owner);
        
        /// <summary>
        /// DispId 220 sits here out of numeric sequence; keep the declaration in this position,
        /// because moving it to match the number would change its vtable slot.
        /// </summary>
        [System.Runtime.InteropServices.DispId(220)]
        bool deleteObj([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.In()]
        VSPDFCoreObj Obj);
        
        [System.Runtime.InteropServices.DispId(235)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreDictObj getPageDict([System.Runtime.InteropServices.In()]
        int PageNumber);
        
        [System.Runtime.InteropServices.DispId(236)]
        int getPageCount();
        
        /// <summary>
        /// Width and Height are out parameters passed as pointers to doubles. The callee writes
        /// them, and the caller must not rely on their values if the call throws.
        /// </summary>
        [System.Runtime.InteropServices.DispId(237)]
        void getPageSize([System.Runtime.InteropServices.In()]
        int pageIndex, out double Width, out double Height);
        
        /// <summary>
        /// Parent and the returned item are both VSPDFCoreIndirectObj wrappers, and Text is sent in
        /// as a BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(238)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreIndirectObj newOutline([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.In()]
        VSPDFCoreIndirectObj Parent, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Text, [System.Runtime.InteropServices.In()]
        int destPageNum);
        
        /// <summary>
        /// destY, destX and destZ are marshaled as VARIANTs through UnmanagedType.Struct, so a
        /// caller may pass null, which arrives as VT_EMPTY, or a boxed number. Their order here is
        /// Y, X, Z, and arguments must be supplied in that positional order.
        /// </summary>
        [System.Runtime.InteropServices.DispId(239)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        VSPDFCoreIndirectObj newOutlineEx([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.In()]
        VSPDFCoreIndirectObj Parent, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Text, [System.Runtime.InteropServices.In()]
        int destPageNum, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        [System.Runtime.InteropServices.In()]
        object destY, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        [System.Runtime.InteropServices.In()]
        object destX, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        [System.Runtime.InteropServices.In()]
        object destZ);
        
        [System.Runtime.InteropServices.DispId(240)]
        bool isEncrypted();
        
        /// <summary>
        /// The result is a raw int; the meaning of its bits is defined only by the native object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(241)]
        int getEncPermissions();
        
        [System.Runtime.InteropServices.DispId(242)]
        void deleteOutline([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.In()]
        VSPDFCoreIndirectObj OutlineRef);
        
        /// <summary>
        /// Ref is passed in as an interface pointer and the page number comes back as a plain int.
        /// </summary>
        [System.Runtime.InteropServices.DispId(243)]
        int getPageNumFromRef([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.In()]
        VSPDFCoreIndirectObj Ref);
        
        /// <summary>
        /// mode is an enum marshaled as its underlying integer; this member has its own DispId and
        /// vtable slot separate from SaveToFile.
        /// </summary>
        [System.Runtime.InteropServices.DispId(244)]
        void SaveToFileEx([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.In()]
        string Filename, [System.Runtime.InteropServices.In()]
        TxVSPDFSaveMode mode);
    }
}
