/*
 * Exposes a COM certificate store to managed code through a coclass interface and the class behind
 * it. Both declare the same three properties with matching DispIds: a read/write Name, a
 * read/write Location, and a read-only Certificates collection. The CoClass attribute lets new
 * CertificateStore() create a CertificateStoreClass. Every accessor is an extern call that the
 * runtime forwards to the COM object, so no value is cached on the managed side and each read asks
 * the object again.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("93D50103-C927-11D3-912C-00105A17B608")]
    [CoClass(typeof(CertificateStoreClass))]
    public interface CertificateStore : ICertificateStore {
        
        /// <summary>
        /// The DispIds here and in CertificateStoreClass must stay equal, since late-bound callers
        /// reach each property by this number.
        /// </summary>
        [DispId(1)]
        string Name {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            // The assigned string crosses as a BSTR that the runtime allocates for the call and
            // frees afterward.
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1)]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        [DispId(2)]
        StoreLocationConstants Location {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(2)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(2)]
            set;
        }
        
        [DispId(3)]
        Certificates Certificates {
            // The collection comes back as a COM interface pointer, wrapped by the runtime in a
            // managed object that implements Certificates.
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(3)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
    }
    
    public partial class CertificateStoreClass {
        
        [DispId(1)]
        public virtual extern string Name {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1)]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        [DispId(2)]
        public virtual extern StoreLocationConstants Location {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(2)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(2)]
            set;
        }
        
        [DispId(3)]
        public virtual extern Certificates Certificates {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(3)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
    }
}
