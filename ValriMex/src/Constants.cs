/*
 * Declares the int enumerations used across the API: authentication modes, FTP command
 * identifiers, error codes, file structures, listing formats and proxy types. Each enum has a
 * fixed Guid, which it keeps when exported to COM. Callers exchange the underlying numbers, so
 * existing values must not be renumbered.
 */
namespace ValriMex
{
    using System;
    using System.Runtime.InteropServices;

    #pragma warning disable IDE1006

    #region Constants

    /// <summary>Security modes used for authentication</summary>
    [Guid("790C4482-66E2-11D3-90F0-10105A17B608")]
    public enum AuthenticationTypeConstants : int
    {
        /// <summary>
        /// The first values work as bits: SecureData 1, ImplicitControl 2, ExplicitControl 4,
        /// HashLogin 8, ExplicitAutoControl 16. The enum is not marked Flags, yet the later members
        /// are combinations of these.
        /// </summary>
        atNone = 0,
        atSecureData = 1,
        atImplicitControl = 2,
        atExplicitControl = 4,
        atHashLogin = 8,
        atExplicitAutoControl = 16,
        /// <summary>
        /// ImplicitNormal 3 is 1 | 2, ExplicitNormal 5 is 1 | 4, and FirewallReady 9 is 1 | 8. So
        /// (mode &amp; atSecureData) != 0 holds for all three.
        /// </summary>
        atImplicitNormal = 3,
        atExplicitNormal = 5,
        atFirewallReady = 9,
    }

    /// <summary>FTP commands</summary>
    [Guid("40B1B665-61BC-11D2-AD84-00105A17B608")]
    public enum CommandConstants : int
    {
        /// <summary>
        /// Numbered consecutively from 0 to 35 in declaration order. Appending a command keeps the
        /// existing numbers valid, while inserting one in the middle would shift every later value.
        /// </summary>
        ftpUserCommand = 0,
        ftpUser = 1,
        ftpPassword = 2,
        ftpAccount = 3,
        ftpChangeDirectory = 4,
        ftpChangeDirectoryUp = 5,
        ftpStructureMount = 6,
        ftpQuit = 7,
        ftpReinitialize = 8,
        ftpPort = 9,
        ftpPassive = 10,
        ftpType = 11,
        ftpFileStructure = 12,
        ftpTransferMode = 13,
        ftpRetrieve = 14,
        ftpStore = 15,
        ftpStoreUnique = 16,
        ftpAppend = 17,
        ftpAllocate = 18,
        ftpRestart = 19,
        ftpRenameFrom = 20,
        ftpRenameTo = 21,
        ftpAbort = 22,
        ftpDelete = 23,
        ftpRemoveDirectory = 24,
        ftpMakeDirectory = 25,
        ftpPrintDirectory = 26,
        ftpList = 27,
        ftpNameList = 28,
        ftpSite = 29,
        ftpSystem = 30,
        ftpStatus = 31,
        ftpHelp = 32,
        ftpNoOperation = 33,
        ftpSize = 34,
        ftpOpen = 35,
    }

    /// <summary>Error codes</summary>
    [Guid("A5F739A1-0DD6-11D2-AAAC-0020AFFAEFB4")]
    public enum ErrorConstants : int
    {
        /// <summary>
        /// Codes fall into separate bands: 10013–10093, 11001–11004, 11100–11103, 12001–12101, and
        /// 14001 alone. Not every number inside a band is defined, and casting an arbitrary int
        /// gives an unnamed value.
        /// </summary>
        ptOk = 0,
        ptNoAccess = 10013,
        ptOptionNotSupported = 10042,
        ptAddressInUse = 10048,
        ptAddressNotAvailable = 10049,
        ptNetworkDown = 10050,
        ptNetworkUnreachable = 10051,
        ptNetworkReset = 10052,
        ptConnectionAborted = 10053,
        ptConnectionReset = 10054,
        ptNoBufferSpace = 10055,
        ptNotConnected = 10057,
        ptTimeout = 10060,
        ptConnectionRefused = 10061,
        ptHostUnreachable = 10065,
        ptNotInitialized = 10093,
        ptHostNotFound = 11001,
        ptTryAgain = 11002,
        ptNoRecovery = 11003,
        ptNoData = 11004,
        ptError = 11100,
        ptProtocol = 11101,
        ptFile = 11102,
        ptAbort = 11103,
        ptInvalidParam1 = 12001,
        ptInvalidParam2 = 12002,
        ptInvalidParam3 = 12003,
        ptInvalidParam4 = 12004,
        ptHttpInvalidUrl = 12005,
        ptInvalidProperty = 12009,
        ptBlocked = 12011,
        ptAuthentication = 12012,
        ptCompile = 12013,
        ptConnected = 12014,
        ptFormatError = 12015,
        ptServerError = 12016,
        ptNotFound = 12017,
        ptNotImplemented = 12018,
        ptOperationRefused = 12019,
        ptNoCertificate = 12020,
        ptInvalidMailAddress = 12021,
        ptNoSecurity = 12022,
        /// <summary>
        /// The 12000s have gaps, such as 12023 and 12040–12090, and the Socks4 members sit on both
        /// sides of the Socks5 block.
        /// </summary>
        ptSocks4NoAcceptableMethods = 12024,
        ptSocks5ServerFailure = 12031,
        ptSocks5NoRuleSet = 12032,
        ptSocks5NetworkUnreachable = 12033,
        ptSocks5HostUnreachable = 12034,
        ptSocks5ConnectionRefused = 12035,
        ptSocks5TTLExpired = 12036,
        ptSocks5CommandNotSupported = 12037,
        ptSocks5AddressTypeNotSupported = 12038,
        ptSocks5AuthFailed = 12039,
        ptSocks4RequestRejected = 12091,
        ptSocks4NoIdentd = 12092,
        ptSocks4DifferentUserID = 12093,
        ptHeader = 12101,
        zipError = 14001,
    }

    /// <summary>File structures</summary>
    [Guid("40B1B662-61BC-11D2-AD84-00105A17B608")]
    public enum FileStructureConstants : int
    {
        ftpFile = 0,
        ftpRecord = 1,
        ftpPage = 2,
    }

    /// <summary>Directory listing formats</summary>
    [Guid("751E7D42-C4F5-11D2-AD9C-00105A17B608")]
    public enum FtpFormatConstants : int
    {
        formatUnix = 0,
        formatDos = 1,
        formatOther = 2,
    }

    /// <summary>Proxy types</summary>
    [Guid("07BD29B0-B51B-4348-958F-681C61DAC45F")]
    public enum FtpProxyTypeConstants : int
    {
        /// <summary>
        /// ftpProxySiteHost (3) equals ftpProxySocks4 | ftpProxySocks5, so these values name single
        /// choices and cannot be combined as bits.
        /// </summary>
        ftpProxyNone = 0,
        ftpProxySocks4 = 1,
        ftpProxySocks5 = 2,
        ftpProxySiteHost = 3,
        ftpProxyUserLogin = 4,
        ftpProxyUserNoLogin = 5,
        ftpProxyOpen = 6,
        ftpProxyPipe = 7,
    }

    #endregion

}
