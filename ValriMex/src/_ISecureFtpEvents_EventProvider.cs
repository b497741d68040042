/*
 * Lets .NET code attach ordinary delegates to a COM component's outgoing _ISecureFtpEvents calls
 * through the component's connection point. The provider looks up the connection point on the
 * first add_ call. Each add_ call creates a new _ISecureFtpEvents_SinkHelper that holds that one
 * delegate, advises it, and keeps it with its cookie in a shared list. The component calls every
 * advised sink, and each sink forwards only the event whose delegate it holds. A remove_ call
 * finds the first sink with an equal delegate and unadvises it; when the last sink goes, it
 * releases the connection point so the next add_ starts over.
 */
namespace ValriMex
{
    using System;
    using System.Security;
    using System.Runtime.InteropServices;
    using System.Collections;

    #pragma warning disable IDE1006

    #region Events related classes

    /// <summary>Event provider </summary>
    /// <remarks>
    /// <block subset="none">
    /// The _ISecureFtpEvents_EventProvider class connects event handlers to the
    /// component's connection point. Each handler added is wrapped in a sink helper
    /// object that is advised on the connection point; removing the handler unadvises it.
    /// </block>
    /// </remarks>
    internal sealed partial class _ISecureFtpEvents_EventProvider : _ISecureFtpEvents_Event, IDisposable
    {
        #region Constructor

        /// <summary>
        /// _ISecureFtpEvents_EventProvider constructor
        /// </summary>
        /// <param name="cpc">ConnectionPointContainer</param>
        public _ISecureFtpEvents_EventProvider(object cpc)
        {
            // The cast throws InvalidCastException when the object passed in does not implement
            // IConnectionPointContainer; the connection point itself is not looked up until Init
            // runs on the first add.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)cpc;
        }

        #endregion

        #region Attributes

        /// <summary>
        /// Kept for the provider's lifetime, because Init asks it for the connection point again
        /// each time the previous one has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per added handler, in the order added; it is null before the first add
        /// and again after the last remove, in step with m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means no sink is advised; every add_ method tests this field to decide whether Init
        /// must run first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        #endregion

        #region Methods for _ISecureFtpEvents

        /// <summary>
        /// Runs only while m_ConnectionPoint is null. After a full remove the old list is also
        /// null, so replacing it here drops no advised helper.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID passed to FindConnectionPoint; it must be the ID of the event interface
            // the component fires, or the lookup fails.
            System.Guid guid = new System.Guid(0xE2D81C4F, 0xCE82, 0x11D3, 0x91, 0x2D, 0x00, 0x10, 0x5A, 0x17, 0xB6, 0x08);
            m_ConnectionPointContainer.FindConnectionPoint(ref guid, out pCP);
            m_ConnectionPoint = pCP;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call advises a separate sink, even for a delegate already added, so the component
        /// reaches that handler once per add and needs an equal number of remove_Error calls to
        /// drop them all. The other add_ methods repeat these steps and differ only in the delegate
        /// field they set.
        /// </summary>
        public void add_Error(_ISecureFtpEvents_ErrorEventHandler eventSink)
        {
            // Locking the provider makes the Init check and the list update atomic with respect to
            // adds and removes of every event, since all of them share the same two fields.
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();

                _ISecureFtpEvents_SinkHelper eventSinkHelper = new _ISecureFtpEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the sink to the component and returns the cookie that Unadvise
                // later needs to disconnect exactly this sink and no other.
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // The delegate is set only after Advise, so an Error fired in between reaches a
                // sink whose delegate is still null, and the sink's null check drops it.
                eventSinkHelper.m_ErrorDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        /// <summary>
        /// Unadvises the first sink whose Error delegate equals the argument, then stops. A handler
        /// that was never added, or a call before any add, changes nothing. Delegate equality
        /// compares target and method, so a delegate newly built from the same method and target
        /// still matches.
        /// </summary>
        public void remove_Error(_ISecureFtpEvents_ErrorEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    // count is the size before removal, so count == 1 below means the list has
                    // just become empty.
                    int count = m_aEventSinkHelpers.Count;

                    for (int i = 0; i < count; ++i)
                    {
                        _ISecureFtpEvents_SinkHelper eventSinkHelper = (_ISecureFtpEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Sinks created by the other add_ methods have a null Error delegate and
                        // are skipped here.
                        if ((eventSinkHelper.m_ErrorDelegate != null) && eventSinkHelper.m_ErrorDelegate.Equals(eventSink))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            // With no sink left, the connection point is released and both fields
                            // return to null, so the next add_ call runs Init again.
                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Leaving right after RemoveAt also keeps the loop from indexing past
                            // the shortened list, since count is not updated.
                            break;
                        }
                    }
                }
            }
        }

        public void add_Progress(_ISecureFtpEvents_ProgressEventHandler eventSink)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();

                _ISecureFtpEvents_SinkHelper eventSinkHelper = new _ISecureFtpEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Only this delegate field is set, so this sink forwards Progress calls and
                // ignores the other four events.
                eventSinkHelper.m_ProgressDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        public void remove_Progress(_ISecureFtpEvents_ProgressEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;

                    for (int i = 0; i < count; ++i)
                    {
                        _ISecureFtpEvents_SinkHelper eventSinkHelper = (_ISecureFtpEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Only sinks created by add_Progress have m_ProgressDelegate set, so these
                        // are the only ones that can match.
                        if ((eventSinkHelper.m_ProgressDelegate != null) && eventSinkHelper.m_ProgressDelegate.Equals(eventSink))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                // Setting the list to null together with the connection point
                                // keeps the invariant that Init recreates both.
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        public void add_State(_ISecureFtpEvents_StateEventHandler eventSink)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();

                _ISecureFtpEvents_SinkHelper eventSinkHelper = new _ISecureFtpEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Only this delegate field is set, so this sink forwards State calls and ignores
                // the other events.
                eventSinkHelper.m_StateDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        public void remove_State(_ISecureFtpEvents_StateEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;

                    for (int i = 0; i < count; ++i)
                    {
                        _ISecureFtpEvents_SinkHelper eventSinkHelper = (_ISecureFtpEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Only sinks created by add_State can match, because only they carry a
                        // State delegate.
                        if ((eventSinkHelper.m_StateDelegate != null) && eventSinkHelper.m_StateDelegate.Equals(eventSink))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        public void add_Certificate(_ISecureFtpEvents_CertificateEventHandler eventSink)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();

                _ISecureFtpEvents_SinkHelper eventSinkHelper = new _ISecureFtpEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Only this delegate field is set, so this sink forwards Certificate calls and
                // ignores the other events.
                eventSinkHelper.m_CertificateDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        public void remove_Certificate(_ISecureFtpEvents_CertificateEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;

                    for (int i = 0; i < count; ++i)
                    {
                        _ISecureFtpEvents_SinkHelper eventSinkHelper = (_ISecureFtpEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Only sinks created by add_Certificate can match, because only they carry
                        // a Certificate delegate.
                        if ((eventSinkHelper.m_CertificateDelegate != null) && eventSinkHelper.m_CertificateDelegate.Equals(eventSink))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        public void add_Authenticate(_ISecureFtpEvents_AuthenticateEventHandler eventSink)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    Init();

                _ISecureFtpEvents_SinkHelper eventSinkHelper = new _ISecureFtpEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Only this delegate field is set, so this sink forwards Authenticate calls and
                // ignores the other events.
                eventSinkHelper.m_AuthenticateDelegate = eventSink;
                m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        public void remove_Authenticate(_ISecureFtpEvents_AuthenticateEventHandler eventSink)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;

                    for (int i = 0; i < count; ++i)
                    {
                        _ISecureFtpEvents_SinkHelper eventSinkHelper = (_ISecureFtpEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Only sinks created by add_Authenticate can match, because only they
                        // carry an Authenticate delegate.
                        if ((eventSinkHelper.m_AuthenticateDelegate != null) && eventSinkHelper.m_AuthenticateDelegate.Equals(eventSink))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if (count == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        #endregion

        #region IDisposable methods support
        /// <summary>
        /// Calls Finalize directly, then GC.SuppressFinalize so the garbage collector does not also
        /// queue this object for finalization once it has been disposed.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            System.GC.SuppressFinalize(this);
        }
        #endregion
    }

    /// <summary>SinkHelper class </summary>
    /// <remarks>
    /// <block subset="none">
    /// The _ISecureFtpEvents_SinkHelper class receives the component's events and
    /// forwards each of them to the delegate that was registered for it.
    /// </block>
    /// </remarks>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _ISecureFtpEvents_SinkHelper : _ISecureFtpEvents
    {
        #region Constructor
        /// <summary>
        /// Internal, so only this assembly creates sinks. Each sink starts with cookie 0 and every
        /// delegate null, and the add_ method that made it sets exactly one delegate.
        /// </summary>
        internal _ISecureFtpEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ErrorDelegate = null;
            m_ProgressDelegate = null;
            m_StateDelegate = null;
            m_CertificateDelegate = null;
            m_AuthenticateDelegate = null;
        }
        #endregion

        /// <summary>
        /// Filled from Advise right after creation and read back by the matching remove_ method to
        /// call Unadvise.
        /// </summary>
        public int m_dwCookie;
        public _ISecureFtpEvents_ErrorEventHandler m_ErrorDelegate;
        public _ISecureFtpEvents_ProgressEventHandler m_ProgressDelegate;
        public _ISecureFtpEvents_StateEventHandler m_StateDelegate;
        public _ISecureFtpEvents_CertificateEventHandler m_CertificateDelegate;
        public _ISecureFtpEvents_AuthenticateEventHandler m_AuthenticateDelegate;

        /// <summary>
        /// The component calls this on every advised sink; a sink created for another event has a
        /// null Error delegate and does nothing.
        /// </summary>
        public void Error(ErrorConstants ErrorCode, string ErrorMessage)
        {
            if (m_ErrorDelegate != null)
                m_ErrorDelegate(ErrorCode, ErrorMessage);
        }

        /// <summary>
        /// The five arguments are passed on unchanged, in the same order, to the Progress handler.
        /// </summary>
        public void Progress(CommandConstants Command, StatusConstants Status, string Message, int LowNumber, int HighNumber)
        {
            if (m_ProgressDelegate != null)
                m_ProgressDelegate(Command, Status, Message, LowNumber, HighNumber);
        }

        public void State()
        {
            if (m_StateDelegate != null)
                m_StateDelegate();
        }

        public void Certificate()
        {
            if (m_CertificateDelegate != null)
                m_CertificateDelegate();
        }

        /// <summary>
        /// Abort is passed by ref, so a value the handler assigns goes back to the component
        /// through this call.
        /// </summary>
        public void Authenticate(Certificate Cert, bool Continue, bool HaveName, bool Endorsed, ref bool Abort)
        {
            if (m_AuthenticateDelegate != null)
                m_AuthenticateDelegate(Cert, Continue, HaveName, Endorsed, ref Abort);
        }
    }
    #endregion

}
