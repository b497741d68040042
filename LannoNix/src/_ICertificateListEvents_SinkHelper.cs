/*
 * Bridges COM events to .NET delegates. The sink implements _ICertificateListEvents, and each of
 * its event methods calls the matching delegate field only when that field is set. The file also
 * declares the KeyDown delegate type, whose KeyCode and Shift arguments the sink passes through
 * untouched.
 */
namespace LannoNix {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComVisible(false)]
    public delegate void _ICertificateListEvents_KeyDownEventHandler(short KeyCode, short Shift);
    
    /// <summary>
    /// No class interface is generated, so COM sees only the event interface.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _ICertificateListEvents_SinkHelper : _ICertificateListEvents {
        
        /// <summary>
        /// The constructor sets this to zero.
        /// </summary>
        public int m_dwCookie;
        
        public _ICertificateListEvents_ClickEventHandler m_ClickDelegate;
        
        public _ICertificateListEvents_DblClickEventHandler m_DblClickDelegate;
        
        public _ICertificateListEvents_RightClickEventHandler m_RightClickDelegate;
        
        public _ICertificateListEvents_KeyDownEventHandler m_KeyDownDelegate;
        
        public void Click() {
            // With no delegate attached, the event is dropped instead of throwing a
            // NullReferenceException; DblClick, RightClick and KeyDown follow the same pattern.
            if ((m_ClickDelegate != null)) {
                this.m_ClickDelegate();
            }
        }
        
        public void DblClick() {
            if ((m_DblClickDelegate != null)) {
                this.m_DblClickDelegate();
            }
        }
        
        public void RightClick() {
            if ((m_RightClickDelegate != null)) {
                this.m_RightClickDelegate();
            }
        }
        
        public void KeyDown(short KeyCode, short Shift) {
            // Only KeyDown carries data, and it forwards KeyCode and Shift in the same order it
            // receives them.
            if ((m_KeyDownDelegate != null)) {
                this.m_KeyDownDelegate(KeyCode, Shift);
            }
        }
        
        /// <summary>
        /// Constructor for the SinkHelper class
        /// </summary>
        internal _ICertificateListEvents_SinkHelper() {
            // The sink starts with no delegates attached, so every event is ignored until a
            // delegate field is set.
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_RightClickDelegate = null;
            this.m_KeyDownDelegate = null;
        }
    }
}
