/*
 * Declares the event contract that a COM object calls through IDispatch to report errors,
 * progress, state, certificate and authentication events, plus one delegate per event with the
 * same parameters so managed handlers can be attached. Calls are matched to methods by their
 * DispId values, not by method order or name.
 */
namespace ValriMex
{

	/// <summary>
	/// ComImport with InterfaceIsIDispatch means each event arrives as an IDispatch::Invoke call,
	/// and the Guid is the identity a sink must present for this interface.
	/// </summary>
	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
	[System.Runtime.InteropServices.Guid("E2D81C4F-CE82-11D3-912D-00105A17B608")]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
	public interface _ISecureFtpEvents
	{
		/// <summary>
		/// PreserveSig keeps the void signature as declared, so no HRESULT is translated into an
		/// exception for this call.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(6)]
		[System.Runtime.InteropServices.PreserveSig]
		void Error(
						ValriMex.ErrorConstants Number,
						[System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Description);

		/// <summary>
		/// Every Progress parameter is marked In, so changes a handler makes to them are not passed
		/// back to the caller.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(7)]
		[System.Runtime.InteropServices.PreserveSig]
		void Progress(
					[System.Runtime.InteropServices.In] ValriMex.CommandConstants FtpCmd,
										[System.Runtime.InteropServices.In] ValriMex.StatusConstants Status,
											[System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Reply,
																	[System.Runtime.InteropServices.In] int Count,
																			[System.Runtime.InteropServices.In] int Size);

		/// <summary>
		/// State and Certificate carry no arguments, so only their DispId tells them apart.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(8)]
		[System.Runtime.InteropServices.PreserveSig]
		void State();

		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(100)]
		[System.Runtime.InteropServices.PreserveSig]
		void Certificate();

		/// <summary>
		/// Valid is the only by-reference parameter in the contract, so it is the one value a
		/// handler can send back to the caller. The certificate arrives as an interface pointer,
		/// and the three flags are inputs only.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(101)]
		[System.Runtime.InteropServices.PreserveSig]
		void Authenticate(
						[System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Certificate RemoteCertificate,
								bool TrustedRoot,
									bool ValidDate,
										bool ValidSignature,
											ref bool Valid);

	}

	/// <summary>
	/// The delegates are hidden from COM. Each one repeats its interface method's parameters and
	/// marshalling attributes so an event can be forwarded to a handler unchanged.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(false)]
	public delegate void _ISecureFtpEvents_ErrorEventHandler(
		ValriMex.ErrorConstants Number,
		[System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Description);

	[System.Runtime.InteropServices.ComVisible(false)]
	public delegate void _ISecureFtpEvents_ProgressEventHandler(
			[System.Runtime.InteropServices.In] ValriMex.CommandConstants FtpCmd,
							[System.Runtime.InteropServices.In] ValriMex.StatusConstants Status,
								[System.Runtime.InteropServices.In][System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Reply,
													[System.Runtime.InteropServices.In] int Count,
														[System.Runtime.InteropServices.In] int Size);

	[System.Runtime.InteropServices.ComVisible(false)]
	public delegate void _ISecureFtpEvents_StateEventHandler();

	[System.Runtime.InteropServices.ComVisible(false)]
	public delegate void _ISecureFtpEvents_CertificateEventHandler();

	/// <summary>
	/// Valid stays ref here, as on the interface, so the handler's answer still reaches the caller.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(false)]
	public delegate void _ISecureFtpEvents_AuthenticateEventHandler(
		[System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Certificate RemoteCertificate,
								bool TrustedRoot,
									bool ValidDate,
										bool ValidSignature,
											ref bool Valid);

}
