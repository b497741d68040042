/*
 * Runtime-callable wrapper for a licensed, creatable COM certificate store that has no class
 * interface of its own. Every method is an extern that the runtime forwards to the COM object.
 * Certificates travel as Certificate interface pointers: Find and CreateCert return them, and
 * DeleteCert takes one back.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("93D50104-C927-11D3-912C-00105A17B608")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed)]
    [ClassInterface(ClassInterfaceType.None)]
    public partial class CertificateStoreClass : ICertificateStore, CertificateStore {
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(4)]
        public virtual extern void Refresh();
        
        /// <summary>
        /// Unlike the list's Find, this one returns the matching certificate directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Certificate Find([MarshalAs(UnmanagedType.BStr)] string Name, StoreLocationConstants Location, [MarshalAs(UnmanagedType.BStr)] string IssuedBy, [MarshalAs(UnmanagedType.BStr)] string SerialNumber);
        
        /// <summary>
        /// Only Name and Usage are required. Callers that honor the Optional markers may leave out
        /// the CA certificate, the lifetime, the signature-key flag and the provider.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Certificate CreateCert([MarshalAs(UnmanagedType.BStr)] string Name, KeyUsageConstants Usage, [Optional()] [MarshalAs(UnmanagedType.Interface)] Certificate CACertificate, [Optional()] int Lifetime, [Optional()] bool UseSignatureKey, [Optional()] ProviderConstants Provider);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(8)]
        public virtual extern void DeleteCert([MarshalAs(UnmanagedType.Interface)] Certificate Cert);
        
        /// <summary>
        /// The password may be left out by callers that honor the Optional marker.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(9)]
        public virtual extern void Load([MarshalAs(UnmanagedType.BStr)] string CertFileName, [Optional()] [MarshalAs(UnmanagedType.BStr)] string Password);
    }
}
