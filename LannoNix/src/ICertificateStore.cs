/*
 * Dual COM interface for a certificate store. Declaration order fixes the vtable slots and the
 * DispIds serve late-bound callers, so neither may be reordered or renumbered. Certificates cross
 * this interface as Certificate interface pointers in both directions.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("93D50103-C927-11D3-912C-00105A17B608")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICertificateStore {
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(4)]
        void Refresh();
        
        /// <summary>
        /// Location takes one of the StoreLocationConstants values, 0 to 2.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Certificate Find([MarshalAs(UnmanagedType.BStr)] string Name, StoreLocationConstants Location, [MarshalAs(UnmanagedType.BStr)] string IssuedBy, [MarshalAs(UnmanagedType.BStr)] string SerialNumber);
        
        /// <summary>
        /// CACertificate, Lifetime, UseSignatureKey and Provider are optional. Usage takes
        /// KeyUsageConstants bits, e.g. usageDigitalSignature | usageKeyEncipherment = 128 | 32 =
        /// 160.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Certificate CreateCert([MarshalAs(UnmanagedType.BStr)] string Name, KeyUsageConstants Usage, [MarshalAs(UnmanagedType.Interface)] [Optional()] Certificate CACertificate, [Optional()] int Lifetime, [Optional()] bool UseSignatureKey, [Optional()] ProviderConstants Provider);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(8)]
        void DeleteCert([MarshalAs(UnmanagedType.Interface)] Certificate Cert);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(9)]
        void Load([MarshalAs(UnmanagedType.BStr)] string CertFileName, [Optional()] [MarshalAs(UnmanagedType.BStr)] string Password);
    }
}
