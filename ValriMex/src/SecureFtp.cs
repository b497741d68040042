/*
 * Declares the managed types that reach the secure FTP control and its certificate and listing
 * objects: empty marker interfaces, coclass interfaces that new can instantiate, the extra
 * properties and events of SecureFtpClass, and the event plumbing. Handlers added through
 * _ISecureFtpEvents_Event go to the provider named in its ComEventInterface attribute, and that
 * provider's explicit event accessors forward to its add_/remove_ methods. The provider's Finalize
 * unadvises every sink and releases the connection point, which leaves both its connection point
 * and its sink list null.
 */
namespace ValriMex
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    #pragma warning disable IDE1006

    #region Coclass interfaces

    /// <summary>Definition of Certificate interface</summary>
    /// <remarks>A certificate used for SSL/TLS authentication.</remarks>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [Guid("93D50100-C927-11D3-912C-00105A17B608")]
    public interface Certificate
    {
    }

    /// <summary>Definition of ListEntry interface</summary>
    /// <remarks>One entry of a directory listing.</remarks>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [Guid("BCBDDE08-C5A6-11D2-AD9C-00105A17B608")]
    public interface ListEntry
    {
    }

    /// <summary>CertificateStore coclass interface</summary>
    [ComImport()]
    [Guid("93D50103-C927-11D3-912C-00105A17B608")]
    [CoClass(typeof(CertificateStoreClass))]
    public interface CertificateStore : ICertificateStore
    {
    }

    /// <summary>ListEntries coclass interface</summary>
    [ComImport()]
    [Guid("BCBDDE0A-C5A6-11D2-AD9C-00105A17B608")]
    [CoClass(typeof(ListEntriesClass))]
    public interface ListEntries : IListEntries
    {
    }

    /// <summary>SecureFtp coclass interface</summary>
    /// <remarks>The members of ISecureFtp, further properties of the control and the events of _ISecureFtpEvents.</remarks>
    [ComImport()]
    [Guid("E2D81C4D-CE82-11D3-912D-00105A17B608")]
    [CoClass(typeof(SecureFtpClass))]
    public interface SecureFtp : ISecureFtp, _ISecureFtpEvents_Event
    {
        /// <summary>Security mode of the connection, bits of AuthenticationTypeConstants</summary>
        [DispId(100)]
        AuthenticationTypeConstants Authentication { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(100)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(100)] set; }
        /// <summary>Security protocol of the connection</summary>
        [DispId(101)]
        ProtocolConstants Protocol { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(101)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(101)] set; }
        /// <summary>Passive mode for data connections</summary>
        [DispId(11)]
        bool Passive { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)] set; }
        /// <summary>Current directory on the server; setting it changes the directory</summary>
        [DispId(5)]
        string Directory { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>Milliseconds a blocking call waits</summary>
        [DispId(16)]
        int TimeOut { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)] set; }
        /// <summary>Transfer type</summary>
        [DispId(18)]
        TypeConstants Type { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] set; }
    }


    /// <summary>The members that ISecureFtp, SecureFtp and _ISecureFtpEvents_Event add to SecureFtpClass</summary>
    public partial class SecureFtpClass
    {
        /// <summary>
        /// This is implemented explicitly because the class also declares a public event named
        /// State, and one class can't have a property and an event with the same name. Read it
        /// through an ISecureFtp reference, e.g. ((ISecureFtp)ftp).State.
        /// </summary>
        extern StateConstants ISecureFtp.State { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-800)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(-800)] set; }
        /// <summary>
        /// DispIds 100 and 101 match those in the SecureFtp interface, which late-bound callers use
        /// to reach these two properties.
        /// </summary>
        public virtual extern AuthenticationTypeConstants Authentication { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(100)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(100)] set; }
        public virtual extern ProtocolConstants Protocol { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(101)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(101)] set; }
        public virtual extern bool Passive { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)] set; }
        public virtual extern string Directory { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
        /// <summary>
        /// With milliseconds as the unit, a value of 30000 gives blocking calls a 30-second wait.
        /// </summary>
        public virtual extern int TimeOut { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)] set; }
        public virtual extern TypeConstants Type { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] set; }
        /// <summary>
        /// This is explicit for the same reason as State: the public Certificate event below takes
        /// the name, so get or set it through an ISecureFtp reference.
        /// </summary>
        extern Certificate ISecureFtp.Certificate { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(103)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(103)] set; }
        /// <summary>
        /// These extern events have no managed add or remove bodies. The runtime supplies them
        /// through the COM event interface this class implements.
        /// </summary>
        public virtual extern event _ISecureFtpEvents_ErrorEventHandler Error;
        public virtual extern event _ISecureFtpEvents_ProgressEventHandler Progress;
        public virtual extern event _ISecureFtpEvents_StateEventHandler State;
        public virtual extern event _ISecureFtpEvents_CertificateEventHandler Certificate;
        public virtual extern event _ISecureFtpEvents_AuthenticateEventHandler Authenticate;
    }

    #endregion

    #region Events related classes

    /// <summary>Events of the SecureFtp control</summary>
    [ComEventInterface(typeof(_ISecureFtpEvents), typeof(_ISecureFtpEvents_EventProvider))]
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _ISecureFtpEvents_Event
    {
        /// <summary>
        /// Handlers added to these events are serviced by the provider class named in
        /// ComEventInterface, not by the object they are added on.
        /// </summary>
        event _ISecureFtpEvents_ErrorEventHandler Error;
        event _ISecureFtpEvents_ProgressEventHandler Progress;
        event _ISecureFtpEvents_StateEventHandler State;
        event _ISecureFtpEvents_CertificateEventHandler Certificate;
        event _ISecureFtpEvents_AuthenticateEventHandler Authenticate;
    }

    internal sealed partial class _ISecureFtpEvents_EventProvider
    {
        /// <summary>
        /// Each explicit accessor forwards to the provider's add_ or remove_ method for that event.
        /// Subscribing through the interface and calling those methods directly therefore take one
        /// path.
        /// </summary>
        event _ISecureFtpEvents_ErrorEventHandler _ISecureFtpEvents_Event.Error { add { add_Error(value); } remove { remove_Error(value); } }
        event _ISecureFtpEvents_ProgressEventHandler _ISecureFtpEvents_Event.Progress { add { add_Progress(value); } remove { remove_Progress(value); } }
        event _ISecureFtpEvents_StateEventHandler _ISecureFtpEvents_Event.State { add { add_State(value); } remove { remove_State(value); } }
        event _ISecureFtpEvents_CertificateEventHandler _ISecureFtpEvents_Event.Certificate { add { add_Certificate(value); } remove { remove_Certificate(value); } }
        event _ISecureFtpEvents_AuthenticateEventHandler _ISecureFtpEvents_Event.Authenticate { add { add_Authenticate(value); } remove { remove_Authenticate(value); } }

        /// <summary>Unadvises every sink still on the connection point</summary>
        public void Finalize()
        {
            // The lock keeps teardown from interleaving with any other code that locks on this
            // provider instance.
            lock (this)
            {
                // Null means teardown already ran or nothing was connected, so repeated calls do
                // nothing.
                if (m_ConnectionPoint != null)
                {
                    // Every sink's cookie identifies its own advise, so each is unadvised before
                    // the connection point is released.
                    foreach (_ISecureFtpEvents_SinkHelper eventSinkHelper in m_aEventSinkHelpers)
                        m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                    // This drops the runtime wrapper's reference at once instead of waiting for
                    // garbage collection.
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // Dropping the list together with the connection point keeps the null check
                    // above meaningful for both.
                    m_aEventSinkHelpers = null;
                }
            }
        }
    }

    #endregion
}
