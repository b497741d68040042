namespace ValriMex
{
    using System;
    using System.Security;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    #pragma warning disable IDE1006

    #region CertificateStore interfaces

    /// <summary>Definition of CertificateStore interface</summary>
    /// <remarks>
    /// A reference to the certificate store that holds the certificates used for SSL/TLS authentication.
    /// </remarks>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [Guid("93D50103-C927-11D3-912C-00105A17B608")]
    public interface ICertificateStore
    {

        /// <summary>Refreshes certificates inside the control</summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Refresh();

        /// <summary>Searches certificate store to find a certificate with the specified attributes</summary>
        /// <param name="Name">Name to search for</param>
        /// <param name="Location">Location to search in</param>
        /// <param name="IssuedBy">Required issuer of the certificate</param>
        /// <param name="SerialNumber">Serial number to search for</param>
        /// <returns>The requested certificate</returns>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Certificate Find([MarshalAs(UnmanagedType.BStr), In] string Name, [In] StoreLocationConstants Location, [MarshalAs(UnmanagedType.BStr), In] string IssuedBy, [MarshalAs(UnmanagedType.BStr), In] string SerialNumber);

        /// <summary>Create a new certificate</summary>
        /// <param name="Name">Name of new certificate</param>
        /// <param name="Usage">Key usage bits</param>
        /// <param name="CACertificate">Optional parameter, certificate authority (CA)'s certificate</param>
        /// <param name="Lifetime">Optional parameter, validity of the certificate</param>
        /// <param name="UseSignatureKey">Optional parameter, forces the component to use a signature key instead of a key exchange key</param>
        /// <param name="Provider">Optional parameter, provider used by the certificate</param>
        /// <returns>The new Certificate</returns>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Certificate CreateCert([MarshalAs(UnmanagedType.BStr), In] string Name, [In] KeyUsageConstants Usage, [MarshalAs(UnmanagedType.Interface), Optional] Certificate CACertificate, [Optional] int Lifetime, [Optional] bool UseSignatureKey, [Optional] ProviderConstants Provider);

        /// <summary>Removes a certificate from the certificate store</summary>
        /// <param name="Cert">Reference to the certificate to remove</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void DeleteCert([MarshalAs(UnmanagedType.Interface)] Certificate Cert);
    }

    /// <summary>CertificateStore Class Interop object</summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed)]
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("93D50104-C927-11D3-912C-00105A17B608")]
    public class CertificateStoreClass : ICertificateStore, CertificateStore
    {
        /// <summary>Refreshes certificates inside the control</summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Refresh();

        /// <summary>Searches certificate store to find a certificate with the specified attributes</summary>
        /// <param name="Name">Name to search for</param>
        /// <param name="Location">Location to search in</param>
        /// <param name="IssuedBy">Required issuer of the certificate</param>
        /// <param name="SerialNumber">Serial number to search for</param>
        /// <returns>The requested certificate</returns>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
	    public virtual extern Certificate Find([MarshalAs(UnmanagedType.BStr), In] string Name, [In] StoreLocationConstants Location, [MarshalAs(UnmanagedType.BStr), In] string IssuedBy, [MarshalAs(UnmanagedType.BStr), In] string SerialNumber);

        /// <summary>Create a new certificate</summary>
        /// <param name="Name">Name of new certificate</param>
        /// <param name="Usage">Key usage bits</param>
        /// <param name="CACertificate">Optional parameter, certificate authority (CA)'s certificate</param>
        /// <param name="Lifetime">Optional parameter, validity of the certificate</param>
        /// <param name="UseSignatureKey">Optional parameter, forces the component to use a signature key instead of a key exchange key</param>
        /// <param name="Provider">Optional parameter, provider used by the certificate</param>
        /// <returns>The new Certificate</returns>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
	    public virtual extern Certificate CreateCert([MarshalAs(UnmanagedType.BStr), In] string Name, [In] KeyUsageConstants Usage, [MarshalAs(UnmanagedType.Interface), Optional] Certificate CACertificate, [Optional] int Lifetime, [Optional] bool UseSignatureKey, [Optional] ProviderConstants Provider);

        /// <summary>Removes a certificate from the certificate store</summary>
        /// <param name="Cert">Reference to the certificate to remove</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
	    public virtual extern void DeleteCert([MarshalAs(UnmanagedType.Interface)] Certificate Cert);
    }
    #endregion

}
