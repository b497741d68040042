/*
 * Runtime-callable wrapper for a licensed, creatable COM certificate list. Each extern method has
 * no body; the runtime forwards the call to the COM object. The _ICertificateListEvents source
 * interface lets the object raise its click and key events back into .NET handlers.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("AA804471-0CB9-4AE3-B886-192560624193"), ComSourceInterfaces(typeof(_ICertificateListEvents))]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed)]
    [ClassInterface(ClassInterfaceType.None)]
    public partial class CertificateListClass : ICertificateList, CertificateList, _ICertificateListEvents_Event {
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(4)]
        public virtual extern void Refresh();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [SpecialName]
        [DispId(-512)]
        public virtual extern void let_Font([MarshalAs(UnmanagedType.Interface)] [In()] [ComAliasName("stdole.IFontDisp")] stdole.IFontDisp ppFont);
        
        /// <summary>
        /// Load uses dispatch id 11 here, while the store's Load uses 9, so a late-bound caller
        /// must pick the id for each object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(11)]
        public virtual extern void Load([MarshalAs(UnmanagedType.BStr)] string CertFileName, [Optional()] [MarshalAs(UnmanagedType.BStr)] string Password);
        
        /// <summary>
        /// The match comes back through the ref Value argument, not as a return value, so the
        /// caller passes a variable and reads it after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(5)]
        public virtual extern void Find([MarshalAs(UnmanagedType.BStr)] string Name, StoreLocationConstants Location, [MarshalAs(UnmanagedType.BStr)] string IssuedBy, [MarshalAs(UnmanagedType.BStr)] string SerialNumber, [MarshalAs(UnmanagedType.Interface)] ref Certificate Value);
    }
}
