/*
 * Two appearance values, flat as 0 and three-dimensional as 1, kept at these numbers for COM
 * callers.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [Guid("8B6D865F-1936-4DF2-B5E6-61332D4AA3E5")]
    public enum AppearanceConstants {
        
        ccFlat = 0,
        
        cc3D = 1,
    }
}
