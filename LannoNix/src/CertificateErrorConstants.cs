/*
 * Numeric result codes for certificate operations, with zero meaning success. The other values are
 * fixed numbers that callers compare against, so they must not be renumbered.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [Guid("A11E86A7-7757-4BCA-A764-45ACB1B30072")]
    public enum CertificateErrorConstants {
        
        certOk = 0,
        
        /// <summary>
        /// This value sits apart from the contiguous 14002–14009 run below, so a range test on that
        /// run does not match it.
        /// </summary>
        certError = 11100,
        
        certInvalidProvider = 14002,
        
        certInvalidCertName = 14003,
        
        certInvalidStoreLocation = 14004,
        
        certNotFound = 14005,
        
        certNoDelete = 14006,
        
        certInvalidCA = 14007,
        
        certFileInvalid = 14008,
        
        certFileInvalidPassword = 14009,
    }
}
