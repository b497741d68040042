/*
 * Thirteen provider choices numbered 0 to 12 and passed to CreateCert's optional Provider
 * parameter. Unlike KeyUsageConstants these values are not bits and are not meant to be combined.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [Guid("1C42C6BF-EACD-4121-A244-149F12D5FB81")]
    public enum ProviderConstants {
        
        providerBase = 0,
        
        providerSicrypt = 1,
        
        providerGemSafe = 2,
        
        providerBaseDSSDH = 3,
        
        providerBaseDSS = 4,
        
        providerDHSchannel = 5,
        
        providerEnhancedBase = 6,
        
        providerEnhancedDSSDH = 7,
        
        providerEnhancedRSAAES = 8,
        
        providerExchange = 9,
        
        providerRSASchannel = 10,
        
        providerStrong = 11,
        
        providerSchlumberger = 12,
    }
}
