/*
 * Defines the integer constants passed to and from the secure FTP control, the ISecureFtp
 * interface that carries its commands, and the creatable ListEntriesClass and SecureFtpClass that
 * stand for the control's COM objects. No member here has a managed body: each extern member is
 * bound by the runtime to the COM object. ISecureFtp members are reached by vtable slot in
 * declaration order, and by DispId for late-bound callers. Enum members cross COM as their plain
 * integer values, so those values and the member order of ISecureFtp must stay as declared.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.Win32;

namespace ValriMex
{
	/// <summary>
	/// Every member except usageAll is a distinct power of two, so usages combine with |. For
	/// example, server plus client authentication is 256 | 512 = 768, and usageAll is -1, with
	/// every bit set.
	/// </summary>
	[Guid("422FD1D0-C9DA-11D3-912D-00105A17B608")]
	public enum KeyUsageConstants
	{
		usageAll = -1,
		usageEncipherment = 1,
		usageOfflineCrlSign = 2,
		usageCertSign = 4,
		usageKeyAgreement = 8,
		usageDataEncipherment = 16,
		usageEnciphermentKey = 32,
		usageNonRepudiation = 64,
		usageDigitalSignature = 128,
		usageServerAuthentication = 256,
		usageClientAuthentication = 512,
		usageCodeSigning = 1024,
		usageEmailProtection = 2048,
		usageIPSecEndSystem = 4096,
		usageIPSecTunnel = 8192,
		usageIPSecUser = 16384,
		usageTimeStampSigning = 32768
	}

	/// <summary>
	/// Members of this dual interface map to vtable slots in declaration order, so inserting or
	/// reordering one shifts every later slot. DispIds serve late-bound callers.
	/// </summary>
	[ComImport, Guid("E2D81C4D-CE82-11D3-912D-00105A17B608"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface ISecureFtp
	{
		/// <summary>
		/// DispId -552 is the standard about-box dispatch ID.
		/// </summary>
		[DispId(-552), MethodImpl(MethodImplOptions.InternalCall)]
		void About();
		[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
		void Abort();
		[DispId(21), MethodImpl(MethodImplOptions.InternalCall)]
		void AbortCommand();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(23)]
		void ChangeDirectoryUp();
		/// <summary>
		/// Result is a by-reference VARIANT, so the control can replace the object the caller
		/// passed. Pass a ref object variable and read it after the call.
		/// </summary>
		[DispId(24), MethodImpl(MethodImplOptions.InternalCall)]
		void Command([MarshalAs(UnmanagedType.BStr), In] string FtpCommand, [MarshalAs(UnmanagedType.Struct)] ref object Result);
		/// <summary>
		/// Result is In/Out, so whatever it holds on entry also reaches the control. The other
		/// arguments are optional and can be omitted from C#.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(47)]
		void Trace([MarshalAs(UnmanagedType.Struct), In, Out, Optional] ref object Result, [Optional] bool Send, [Optional] bool Receive, [MarshalAs(UnmanagedType.BStr), Optional] string SendPrompt, [MarshalAs(UnmanagedType.BStr), Optional] string ReceivePrompt);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(26)]
		void Delete([MarshalAs(UnmanagedType.BStr), In] string PathName);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(27)]
		void Help([MarshalAs(UnmanagedType.Struct)] ref object Result, [MarshalAs(UnmanagedType.BStr), Optional, In] string Command);
		[DispId(28), MethodImpl(MethodImplOptions.InternalCall)]
		void List([MarshalAs(UnmanagedType.BStr), In, Optional] string PathName);
		/// <summary>
		/// C# fills omitted Optional arguments with defaults: null for the strings and 0 for
		/// RemotePort.
		/// </summary>
		[DispId(29), MethodImpl(MethodImplOptions.InternalCall)]
		void Login([MarshalAs(UnmanagedType.BStr), In, Optional] string RemoteName, [MarshalAs(UnmanagedType.BStr), In, Optional] string User, [MarshalAs(UnmanagedType.BStr), Optional, In] string Password, [MarshalAs(UnmanagedType.BStr), Optional, In] string Account, [Optional, In] int RemotePort);
		[DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
		void Logout();
		[DispId(31), MethodImpl(MethodImplOptions.InternalCall)]
		void MakeDirectory([MarshalAs(UnmanagedType.BStr), In] string PathName);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(32)]
		void NameList([Optional, In, MarshalAs(UnmanagedType.BStr)] string PathName);
		[DispId(33), MethodImpl(MethodImplOptions.InternalCall)]
		void NoOperation();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(36)]
		void RemoveDirectory([MarshalAs(UnmanagedType.BStr), In] string PathName);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(37)]
		void Rename([MarshalAs(UnmanagedType.BStr), In] string FromFileName, [MarshalAs(UnmanagedType.BStr), In] string ToFileName);
		/// <summary>
		/// Result is In/Out and optional. Omitting Marker from C# passes 0.
		/// </summary>
		[DispId(38), MethodImpl(MethodImplOptions.InternalCall)]
		void Retrieve([In, MarshalAs(UnmanagedType.BStr)] string RemoteFileName, [MarshalAs(UnmanagedType.Struct), In, Optional, Out] ref object Result, [Optional, In] int Marker);
		[DispId(39), MethodImpl(MethodImplOptions.InternalCall)]
		void Site([MarshalAs(UnmanagedType.BStr), In] string Modifier, [MarshalAs(UnmanagedType.Struct)] ref object Result);
		[DispId(40), MethodImpl(MethodImplOptions.InternalCall)]
		void Status([MarshalAs(UnmanagedType.Struct)] ref object Result, [MarshalAs(UnmanagedType.BStr), In, Optional] string PathName);
		/// <summary>
		/// Data goes to the control as a VARIANT by value, unlike Retrieve's ref Result. Omitting
		/// it from C# passes Type.Missing.
		/// </summary>
		[DispId(41), MethodImpl(MethodImplOptions.InternalCall)]
		void Store([MarshalAs(UnmanagedType.BStr), In] string RemoteFileName, [MarshalAs(UnmanagedType.Struct), In, Optional] object Data, [Optional, In] int Marker);
		[DispId(42), MethodImpl(MethodImplOptions.InternalCall)]
		void StructureMount([MarshalAs(UnmanagedType.BStr), In] string PathName);
		/// <summary>
		/// Get and Put follow Retrieve and Store with a Url in place of the remote file name,
		/// keeping the same Result, Source and Marker shapes.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(43)]
		void Get([MarshalAs(UnmanagedType.BStr), In] string Url, [MarshalAs(UnmanagedType.Struct), In, Out, Optional] ref object Result, [Optional, In] int Marker);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(60)]
		void Put([MarshalAs(UnmanagedType.BStr), In] string Url, [Optional, In, MarshalAs(UnmanagedType.Struct)] object Source, [Optional, In] int Marker);
		[DispId(102), MethodImpl(MethodImplOptions.InternalCall)]
		void ClearCertificate();
		/// <summary>
		/// SecureFtpClass implements this property explicitly under the same DispId -800. Its
		/// values are StateConstants, from 0 to 3.
		/// </summary>
		[DispId(-800)]
		StateConstants State { [DispId(-800), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(-800), MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// Get and set both marshal a COM interface pointer. In SecureFtpClass this property is
		/// reachable only through ISecureFtp.
		/// </summary>
		[DispId(103)]
		Certificate Certificate { [DispId(103), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; [DispId(103), MethodImpl(MethodImplOptions.InternalCall)][param: MarshalAs(UnmanagedType.Interface), In] set; }
	}

	/// <summary>
	/// DefaultMember names Item, matching its DispId 0, so late-bound callers can index the
	/// collection directly.
	/// </summary>
	[ComImport, Guid("BCBDDE0B-C5A6-11D2-AD9C-00105A17B608"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), DefaultMember("Item")]
	public class ListEntriesClass : IListEntries, ListEntries, IEnumerable
	{
		/// <summary>
		/// The custom marshaler turns the control's IEnumVARIANT into an IEnumerator, which lets
		/// foreach walk the entries.
		/// </summary>
		[DispId(-4), TypeLibFunc(TypeLibFuncFlags.FRestricted), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		public extern virtual IEnumerator GetEnumerator();
		/// <summary>
		/// Index crosses as a VARIANT, unlike ICertificates.Item, which takes an int.
		/// </summary>
		[DispId(0), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual ListEntry Item([MarshalAs(UnmanagedType.Struct), In] object Index);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public extern virtual void Append([MarshalAs(UnmanagedType.BStr), In] string Listing);
	}

	/// <summary>
	/// These are sequential values, not flags. OR-ing secureSSL3 (1) and secureSSL2 (2) gives 3,
	/// which is securePCT, so set exactly one member.
	/// </summary>
	[Guid("790C3370-66E2-11D3-90F0-00105A17B608")]
	public enum ProtocolConstants
	{
		secureAuto = 0,
		secureSSL3 = 1,
		secureSSL2 = 2,
		securePCT = 3,
		secureTLS = 4,
		secureNone = 5
	}

	/// <summary>
	/// This is an index from 0 to 12 that picks one provider for CreateCert; the values are not
	/// combinable bits.
	/// </summary>
	[Guid("1C42C6BF-EACD-4121-A244-149F12D5FB81")]
	public enum ProviderConstants
	{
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
		providerSchlumberger = 12
	}

	[ComImport, Guid("E2D81C4E-CE82-11D3-912D-00105A17B608"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("ValriMex._ISecureFtpEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed)]
	public partial class SecureFtpClass : ISecureFtp, SecureFtp, _ISecureFtpEvents_Event
	{
		/// <summary>
		/// Each method repeats the ISecureFtp signature with the same DispId and marshaling, so
		/// keep both sides in step when changing one.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(-552)]
		public extern virtual void About();
		[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Abort();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(21)]
		public extern virtual void AbortCommand();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(23)]
		public extern virtual void ChangeDirectoryUp();
		[DispId(24), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Command([MarshalAs(UnmanagedType.BStr), In] string FtpCommand, [MarshalAs(UnmanagedType.Struct)] ref object Result);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(47)]
		public extern virtual void Trace([MarshalAs(UnmanagedType.Struct), In, Out, Optional] ref object Result, [Optional] bool Send, [Optional] bool Receive, [MarshalAs(UnmanagedType.BStr), Optional] string SendPrompt, [Optional, MarshalAs(UnmanagedType.BStr)] string ReceivePrompt);
		[DispId(26), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Delete([MarshalAs(UnmanagedType.BStr), In] string PathName);
		[DispId(27), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Help([MarshalAs(UnmanagedType.Struct)] ref object Result, [MarshalAs(UnmanagedType.BStr), In, Optional] string Command);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(28)]
		public extern virtual void List([Optional, In, MarshalAs(UnmanagedType.BStr)] string PathName);
		[DispId(29), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Login([In, MarshalAs(UnmanagedType.BStr), Optional] string RemoteName, [In, Optional, MarshalAs(UnmanagedType.BStr)] string User, [MarshalAs(UnmanagedType.BStr), In, Optional] string Password, [In, MarshalAs(UnmanagedType.BStr), Optional] string Account, [Optional, In] int RemotePort);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(30)]
		public extern virtual void Logout();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(31)]
		public extern virtual void MakeDirectory([In, MarshalAs(UnmanagedType.BStr)] string PathName);
		[DispId(32), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void NameList([In, Optional, MarshalAs(UnmanagedType.BStr)] string PathName);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(33)]
		public extern virtual void NoOperation();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(36)]
		public extern virtual void RemoveDirectory([MarshalAs(UnmanagedType.BStr), In] string PathName);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(37)]
		public extern virtual void Rename([MarshalAs(UnmanagedType.BStr), In] string FromFileName, [In, MarshalAs(UnmanagedType.BStr)] string ToFileName);
		[DispId(38), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Retrieve([In, MarshalAs(UnmanagedType.BStr)] string RemoteFileName, [In, Optional, Out, MarshalAs(UnmanagedType.Struct)] ref object Result, [In, Optional] int Marker);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(39)]
		public extern virtual void Site([In, MarshalAs(UnmanagedType.BStr)] string Modifier, [MarshalAs(UnmanagedType.Struct)] ref object Result);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(40)]
		public extern virtual void Status([MarshalAs(UnmanagedType.Struct)] ref object Result, [MarshalAs(UnmanagedType.BStr), In, Optional] string PathName);
		[DispId(41), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Store([In, MarshalAs(UnmanagedType.BStr)] string RemoteFileName, [MarshalAs(UnmanagedType.Struct), Optional, In] object Data, [In, Optional] int Marker);
		[DispId(42), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void StructureMount([In, MarshalAs(UnmanagedType.BStr)] string PathName);
		[DispId(43), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Get([In, MarshalAs(UnmanagedType.BStr)] string Url, [In, Out, Optional, MarshalAs(UnmanagedType.Struct)] ref object Result, [In, Optional] int Marker);
		[DispId(60), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Put([In, MarshalAs(UnmanagedType.BStr)] string Url, [MarshalAs(UnmanagedType.Struct), In, Optional] object Source, [In, Optional] int Marker);
		[DispId(102), MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void ClearCertificate();
	}

	/// <summary>
	/// secureNormal is 0, with no bits set. The others are single bits that combine; ignoring both
	/// the date and the untrusted root is 2 | 4 = 6.
	/// </summary>
	[Guid("60AD188D-8C01-4E5D-9C83-5A2AAF788709")]
	public enum SecurityConstants
	{
		secureNormal = 0,
		secureIgnoreCertificate = 1,
		secureIgnoreDate = 2,
		secureIgnoreUntrustedRoot = 4,
		secureIgnoreSignature = 8
	}

	/// <summary>
	/// With no explicit values, members count from 0: tcpClosed 0, tcpConnecting 1, tcpConnected 2,
	/// tcpClosing 3. Inserting a member would renumber those after it.
	/// </summary>
	[Guid("599629D0-0520-11D2-AAA2-0020AFFAEFB4")]
	public enum StateConstants
	{
		tcpClosed,
		tcpConnecting,
		tcpConnected,
		tcpClosing
	}

	[Guid("40B1B663-61BC-11D2-AD84-00105A17B608")]
	public enum StatusConstants
	{
		/// <summary>
		/// A zero-initialized StatusConstants equals ftpOk.
		/// </summary>
		ftpOk = 0,
		ftpInProgress = 1,
		ftpError = 2
	}

	[Guid("40B1B664-61BC-11D2-AD84-00105A17B608")]
	public enum StoreConstants
	{
		storeReplace = 0,
		storeUnique = 1,
		storeAppend = 2
	}

	/// <summary>
	/// This is used as the Location argument of ICertificateStore.Find. Each value is a single
	/// choice, not a flag.
	/// </summary>
	[Guid("67DB7750-C9CE-11D3-912D-00105A17B608")]
	public enum StoreLocationConstants
	{
		locationLocalMachine = 0,
		locationCurrentUser = 1,
		locationRemote = 2
	}

	[Guid("40B1B661-61BC-11D2-AD84-00105A17B608")]
	public enum TransferModeConstants
	{
		ftpStream = 0,
		ftpBlock = 1,
		ftpCompressed = 2
	}

	/// <summary>
	/// These are the values of the SecureFtp Type property. A zero-initialized TypeConstants holds
	/// ftpAscii.
	/// </summary>
	[Guid("40B1B660-61BC-11D2-AD84-00105A17B608")]
	public enum TypeConstants
	{
		ftpAscii = 0,
		ftpImage = 1,
		ftpEbcdic = 2,
		ftpZip = 3
	}
}
