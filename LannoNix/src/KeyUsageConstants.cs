/*
 * Key usage values in which each usage after usageNone is a single distinct bit. Several usages
 * can therefore be ORed into one value, e.g. usageServerAuthentication | usageClientAuthentication
 * = 256 | 512 = 768.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [Guid("422FD1D0-C9DA-11D3-912D-00105A17B608")]
    public enum KeyUsageConstants {
        
        /// <summary>
        /// In two's complement, -1 has every bit set, so it contains each flag listed below.
        /// </summary>
        usageAll = -1,
        
        usageNone = 0,
        
        usageCrlSign = 1,
        
        usageOfflineCrlSign = 2,
        
        usageCertSign = 4,
        
        usageKeyAgreement = 8,
        
        usageDataEncipherment = 16,
        
        usageKeyEncipherment = 32,
        
        usageNonRepudiation = 64,
        
        usageDigitalSignature = 128,
        
        usageServerAuthentication = 256,
        
        usageClientAuthentication = 512,
        
        usageCodeSigning = 1024,
        
        usageEmailProtection = 2048,
        
        usageIPSecEndSystem = 4096,
        
        usageIPSecTunnel = 8192,
        
        usageIPSecUser = 16384,
        
        usageTimeStampSigning = 32768,
    }
}
