namespace ValriMex
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    #pragma warning disable IDE1006

    /// <summary>Definition of FTP IListEntries interface</summary>
    /// <remarks>
    /// The ListEntries collection can be used to retrieve the result of a directory listing.
    /// </remarks>
    [ComImport()]
    [DefaultMember("Item")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [Guid("BCBDDE0A-C5A6-11D2-AD9C-00105A17B608")]
    public interface IListEntries : IEnumerable
    {
        /// <summary>Returns an IEnumVARIANT object to enumerate the collection</summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>Returns one entry of the collection</summary>
        /// <param name="Index">Index in this collection</param>
        /// <returns>An object of type ListEntry</returns>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ListEntry Item([In, MarshalAs(UnmanagedType.Struct)] object Index);

        /// <summary>Reformats the listing provided into valid ListEntry objects</summary>
        /// <param name="Listing">Listing in text format</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Append([MarshalAs(UnmanagedType.BStr), In] string Listing);
    }
}
