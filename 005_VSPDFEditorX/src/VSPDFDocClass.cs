/*
 * A managed wrapper for a COM-created PDF document object. Creating a VSPDFDocClass asks COM to
 * activate the class registered under the attribute's CLSID. Every member is extern, so the
 * runtime forwards each call to that native object, marshalling arguments and results according to
 * the MarshalAs attributes. No managed state is kept, and each returned Core object is itself a
 * runtime-callable wrapper around a native interface. The signatures carry no PreserveSig, so a
 * failing HRESULT from any call reaches managed code as an exception rather than a return code.
 */
namespace VSPDFEditorX
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport plus Guid makes the constructor a COM activation, not a managed allocation.
    /// ClassInterfaceType.None means no class interface is generated, so callers reach these
    /// members through IVSPDFDoc or VSPDFDoc.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("2214C4A5-F9F4-4280-86A8-970EFF9F7E75")]
    public class VSPDFDocClass : IVSPDFDoc, VSPDFDoc
    {
        /// <summary>
        /// UnmanagedType.Interface returns a raw interface pointer, which the runtime wraps in an
        /// RCW typed as VSPDFCoreDictObj.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd0)]
        public virtual extern VSPDFCoreDictObj getRootDict();
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xdd)]
        public virtual extern VSPDFCoreObj LookupXRefObj([In, MarshalAs(UnmanagedType.I4)] int objNum, [In, MarshalAs(UnmanagedType.I4)] int genNum);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd4)]
        public virtual extern VSPDFCoreNumericObj newNumericObj([In, MarshalAs(UnmanagedType.R8)] double Value);
        [DispId(0xcf)]
        public virtual extern void movePage([In, MarshalAs(UnmanagedType.I4)] int oldIndex, [In, MarshalAs(UnmanagedType.I4)] int newIndex);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd6)]
        public virtual extern VSPDFCoreStreamObj newStreamObj([In, MarshalAs(UnmanagedType.IUnknown)] object Stream);
        /// <summary>
        /// 206 is written in decimal; it equals 0xCE, which sits between deletePages (0xCD) and
        /// movePage (0xCF).
        /// </summary>
        [DispId(206)]
        public virtual extern void insertPage([In, MarshalAs(UnmanagedType.I4)] int index);
        [DispId(0xcd)]
        public virtual extern void deletePages([In, MarshalAs(UnmanagedType.I4)] int index, [In, MarshalAs(UnmanagedType.I4)] int count);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd5)]
        public virtual extern VSPDFCoreBooleanObj newBooleanObj([In, MarshalAs(UnmanagedType.VariantBool)] bool Value);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xe2)]
        public virtual extern VSPDFCoreIndirectObj AddObj([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreObj Obj);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd3)]
        public virtual extern VSPDFCoreDictObj newDictObj();
        /// <summary>
        /// BStr converts the managed string to a length-prefixed UTF-16 BSTR for the duration of
        /// the call.
        /// </summary>
        [DispId(0xca)]
        public virtual extern void SaveToFile([In, MarshalAs(UnmanagedType.BStr)] string Filename);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(0xe6)]
        public virtual extern bool Encrypt([In, MarshalAs(UnmanagedType.BStr)] string Owner, [In, MarshalAs(UnmanagedType.BStr)] string User, [In] TxVSPFStandardEncryption Strength, [In, MarshalAs(UnmanagedType.I4)] int Permissions, [In] TxVSPDFEncryptAlgorithm Algorithm);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(0xe7)]
        public virtual extern bool IsUserPassword([In, MarshalAs(UnmanagedType.BStr)] string Password);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(0xe8)]
        public virtual extern bool IsOwnerPassword([In, MarshalAs(UnmanagedType.BStr)] string Password);
        [DispId(0xcb)]
        public virtual extern void rotatePage([In, MarshalAs(UnmanagedType.I4)] int pageIndex, [In, MarshalAs(UnmanagedType.VariantBool)] bool clockWise);
        [DispId(0xde)]
        public virtual extern void lockChanges();
        [DispId(0xdf)]
        public virtual extern void unlockChanges();
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xee)]
        public virtual extern VSPDFCoreIndirectObj newOutline([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreIndirectObj Parent, [In, MarshalAs(UnmanagedType.BStr)] string Text, [In, MarshalAs(UnmanagedType.I4)] int destPageNum);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(0xdc)]
        public virtual extern bool deleteObj([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreObj Obj);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(0xe9)]
        public virtual extern bool UnEncrypt();
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xe3)]
        public virtual extern VSPDFCoreIndirectObj getOutlineFirst();
        [return: MarshalAs(UnmanagedType.I4)]
        [DispId(0xf1)]
        public virtual extern int getEncPermissions();
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(0xf0)]
        public virtual extern bool isEncrypted();
        [DispId(0xe1)]
        public virtual extern void Clear();
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xdb)]
        public virtual extern VSPDFCoreIndirectObj newIndirectRefObj([In, MarshalAs(UnmanagedType.I4)] int objNum, [In, MarshalAs(UnmanagedType.I4)] int genNum);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd9)]
        public virtual extern VSPDFCoreStringObj newStringObj([In, MarshalAs(UnmanagedType.BStr)] string Value);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xda)]
        public virtual extern VSPDFCoreNameObj newNameObj([In, MarshalAs(UnmanagedType.BStr)] string Value);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd7)]
        public virtual extern VSPDFCoreArrayObj newArrayObj();
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd8)]
        public virtual extern VSPDFCoreNullObj newNullObj();
        /// <summary>
        /// Filename and Password are both marshalled as separate BSTRs.
        /// </summary>
        [DispId(0xc9)]
        public virtual extern void loadFromFile([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In, MarshalAs(UnmanagedType.BStr)] string Password);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xeb)]
        public virtual extern VSPDFCoreDictObj getPageDict([In, MarshalAs(UnmanagedType.I4)] int PageNumber);
        [DispId(0xcc)]
        public virtual extern void deletePage([In, MarshalAs(UnmanagedType.I4)] int index);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd2)]
        public virtual extern VSPDFCoreDictObj getInfoDict();
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xe4)]
        public virtual extern VSPDFCoreIndirectObj getOutlineFirstChild([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreIndirectObj Outline);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xd1)]
        public virtual extern VSPDFCoreDictObj getPagesDict();
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xe5)]
        public virtual extern VSPDFCoreIndirectObj getOutlineNext([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreIndirectObj Outline);
        [return: MarshalAs(UnmanagedType.I4)]
        [DispId(0xf3)]
        public virtual extern int getPageNumFromRef([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreIndirectObj Ref);
        [DispId(0xf4)]
        public virtual extern void SaveToFileEx([In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] TxVSPDFSaveMode mode);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(0xea)]
        public virtual extern bool UnEncryptEx([In, MarshalAs(UnmanagedType.BStr)] string Owner);
        [return: MarshalAs(UnmanagedType.I4)]
        [DispId(0xec)]
        public virtual extern int getPageCount();
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0xef)]
        public virtual extern VSPDFCoreIndirectObj newOutlineEx([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreIndirectObj Parent, [In, MarshalAs(UnmanagedType.BStr)] string Text, [In, MarshalAs(UnmanagedType.I4)] int destPageNum, [In, MarshalAs(UnmanagedType.Struct)] object destY, [In, MarshalAs(UnmanagedType.Struct)] object destX, [In, MarshalAs(UnmanagedType.Struct)] object destZ);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [DispId(0xe0)]
        public virtual extern bool lockedChanges();
        /// <summary>
        /// Width and Height are out parameters, so the callee writes two doubles through
        /// caller-supplied pointers, which are copied into the managed variables after the call
        /// returns.
        /// </summary>
        [DispId(0xed)]
        public virtual extern void getPageSize([In, MarshalAs(UnmanagedType.I4)] int pageIndex, out double Width, out double Height);
        /// <summary>
        /// OutlineRef is passed as an interface pointer; no result is returned, so failures can
        /// only arrive as an exception from the HRESULT.
        /// </summary>
        [DispId(0xf2)]
        public virtual extern void deleteOutline([In, MarshalAs(UnmanagedType.Interface)] VSPDFCoreIndirectObj OutlineRef);
    }
}
