/*
 * Connects the COM certificate list control to .NET events and takes down those connections.
 * CertificateList joins ICertificateList and _ICertificateListEvents_Event, and its CoClass
 * attribute lets code write new CertificateList() to get a CertificateListClass. The class
 * declares add_ and remove_ methods for Click, DblClick, RightClick and KeyDown handlers. The
 * event provider holds a connection point and a collection of sink helpers, each carrying an
 * advise cookie; Finalize unadvises them all under a lock.
 */
namespace LannoNix {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport(), Guid("B61A2035-E34D-446D-B113-D6D832E0E222")]
    [CoClass(typeof(CertificateListClass))]
    public interface CertificateList : ICertificateList, _ICertificateListEvents_Event {
    }
    
    public partial class CertificateListClass {
        
        public virtual extern void add_Click(_ICertificateListEvents_ClickEventHandler eventHandler);
        
        public virtual extern void remove_Click(_ICertificateListEvents_ClickEventHandler eventHandler);
        
        public virtual extern void add_DblClick(_ICertificateListEvents_DblClickEventHandler eventHandler);
        
        public virtual extern void remove_DblClick(_ICertificateListEvents_DblClickEventHandler eventHandler);
        
        public virtual extern void add_RightClick(_ICertificateListEvents_RightClickEventHandler eventHandler);
        
        public virtual extern void remove_RightClick(_ICertificateListEvents_RightClickEventHandler eventHandler);
        
        public virtual extern void add_KeyDown(_ICertificateListEvents_KeyDownEventHandler eventHandler);
        
        public virtual extern void remove_KeyDown(_ICertificateListEvents_KeyDownEventHandler eventHandler);
    }
    
    internal sealed partial class _ICertificateListEvents_EventProvider {
        
        /// <summary>
        /// unadvises every sink still connected to the connectable object
        /// </summary>
        public void Finalize() {
            // Monitor.Enter sits before the try, so Exit in the finally runs only once the lock is
            // actually held.
            System.Threading.Monitor.Enter(this);
            try {
                // A null connection point means nothing was connected or teardown already ran, so
                // a second call does nothing.
                if ((this.m_ConnectionPoint != null)) {
                    foreach (_ICertificateListEvents_SinkHelper eventSinkHelper in this.m_aEventSinkHelpers) {
                        // Each sink's cookie identifies its own advise, so every sink must be
                        // unadvised separately.
                        this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    // Clearing both fields marks the provider as torn down for the null check
                    // above.
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
