/*
 * Dual COM interface of the certificate list, callable through the vtable or by dispatch id.
 * Vtable slots follow declaration order, so both the order of these methods and their DispIds must
 * match the COM type.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("B61A2035-E34D-446D-B113-D6D832E0E222")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICertificateList {
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(4)]
        void Refresh();
        
        /// <summary>
        /// The result returns through ref Value, and that argument is marshaled as an interface in
        /// both directions.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(5)]
        void Find([MarshalAs(UnmanagedType.BStr)] string Name, StoreLocationConstants Location, [MarshalAs(UnmanagedType.BStr)] string IssuedBy, [MarshalAs(UnmanagedType.BStr)] string SerialNumber, [MarshalAs(UnmanagedType.Interface)] ref Certificate Value);
        
        /// <summary>
        /// -512 is the standard OLE font dispatch id; the control receives the font as an IFontDisp
        /// object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [SpecialName]
        [DispId(-512)]
        void let_Font([MarshalAs(UnmanagedType.Interface)] [In()] [ComAliasName("stdole.IFontDisp")] stdole.IFontDisp ppFont);
        
        /// <summary>
        /// Id 11 differs from ICertificateStore.Load, which uses 9.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(11)]
        void Load([MarshalAs(UnmanagedType.BStr)] string CertFileName, [Optional()] [MarshalAs(UnmanagedType.BStr)] string Password);
    }
}
