/*
 * COM-backed collection of Certificate objects. .NET code can walk it with foreach and index it
 * through Item.
 */
namespace LannoNix {
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("93D50102-C927-11D3-912C-00105A17B608"), DefaultMember("Item")]
    [ClassInterface(ClassInterfaceType.None)]
    public partial class CertificatesClass : ICertificates, Certificates, IEnumerable {
        
        /// <summary>
        /// Dispatch id -4 is the standard COM new-enumerator id. The custom marshaler wraps the COM
        /// enumerator as an IEnumerator, so foreach works over the collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern IEnumerator GetEnumerator();
        
        /// <summary>
        /// Dispatch id 0 marks the default value member, which matches DefaultMember("Item"), so a
        /// default-property call on the collection reaches Item.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Certificate Item(int Index);
    }
}
