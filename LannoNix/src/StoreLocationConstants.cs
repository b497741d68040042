/*
 * Three store locations, numbered 0 to 2, passed as the Location argument of both Find methods.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [Guid("67DB7750-C9CE-11D3-912D-00105A17B608")]
    public enum StoreLocationConstants {
        
        locationLocalMachine = 0,
        
        locationCurrentUser = 1,
        
        locationRemote = 2,
    }
}
