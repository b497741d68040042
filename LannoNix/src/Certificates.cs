/*
 * Declares the COM interface Certificates with a read-only Count, and the class CertificatesClass
 * that implements it; because of CoClass, `new Certificates()` in C# creates a CertificatesClass.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("93D50101-C927-11D3-912C-00105A17B608")]
    [CoClass(typeof(CertificatesClass))]
    public interface Certificates : ICertificates {
        
        [DispId(1)]
        int Count {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1)]
            get;
        }
    }
    
    public partial class CertificatesClass {
        
        /// <summary>
        /// extern with a runtime InternalCall, so COM interop supplies the getter through dispatch
        /// id 1, matching the interface.
        /// </summary>
        [DispId(1)]
        public virtual extern int Count {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1)]
            get;
        }
    }
}
