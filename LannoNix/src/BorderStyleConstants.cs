/*
 * Two border styles, none as 0 and a fixed single line as 1, kept at these numbers for COM
 * callers.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [Guid("B94A4A56-C646-4CEA-9FC5-9364BC74CEA0")]
    public enum BorderStyleConstants {
        
        ccNone = 0,
        
        ccFixedSingle = 1,
    }
}
