/*
 * Pure dispatch event interface that the certificate list raises through IDispatch. The COM source
 * picks each event by its DispId, so renumbering an event would break its delivery.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("090B7E7D-C24D-4DBF-BED5-30A9D8E2C0F9"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICertificateListEvents {
        
        /// <summary>
        /// PreserveSig keeps each signature exactly as declared, so no HRESULT is mapped to an
        /// exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1)]
        void Click();
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(2)]
        void DblClick();
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(3)]
        void RightClick();
        
        /// <summary>
        /// Both arguments are 16-bit shorts, and the sink forwards them unchanged to the KeyDown
        /// delegate.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(4)]
        void KeyDown(short KeyCode, short Shift);
    }
}
