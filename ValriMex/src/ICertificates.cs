namespace ValriMex
{
    using System;
    using System.Security;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Collections;

    #pragma warning disable IDE1006

    #region Certificates interfaces

    /// <summary>Definition of Certificates interface</summary>
    /// <remarks>
    /// The Certificates collection is used to store a list of certificates.
    /// </remarks>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("Item")]
    [Guid("93D50101-C927-11D3-912C-00105A17B608")]
    public interface ICertificates : IEnumerable
    {
        /// <summary>Returns the number of certificates inside this collection </summary>
        [DispId(1)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] get; }
        /// <summary>Returns an IEnumVARIANT object to enumerate the collection</summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();
        /// <summary>Returns one certificate of the collection</summary>
        /// <param name="Index">Index in this collection</param>
        /// <returns>An object of type Certificate</returns>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Certificate Item([In] int Index);
    }
    #endregion

}
