/*
 * Gives managed code a dual COM interface for a certificate, with two read-only string properties.
 * Each read calls into the COM object, and nothing is stored on the managed side.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("93D50100-C927-11D3-912C-00105A17B608")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface Certificate {
        
        [DispId(2)]
        string SerialNumber {
            // The getter has no managed body. The runtime makes the call and turns the returned
            // BSTR into a string.
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(2)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        [DispId(3)]
        string IssuedBy {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(3)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
    }
}
