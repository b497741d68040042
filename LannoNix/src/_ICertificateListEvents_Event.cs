namespace LannoNix {
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// This interface defines the set of methods that ActiveX clients will be able to register event handler methods against
    /// </summary>
    public interface _ICertificateListEvents_Event {
        
        void add_Click(_ICertificateListEvents_ClickEventHandler eventHandler);
        
        void remove_Click(_ICertificateListEvents_ClickEventHandler eventHandler);
        
        void add_DblClick(_ICertificateListEvents_DblClickEventHandler eventHandler);
        
        void remove_DblClick(_ICertificateListEvents_DblClickEventHandler eventHandler);
        
        void add_RightClick(_ICertificateListEvents_RightClickEventHandler eventHandler);
        
        void remove_RightClick(_ICertificateListEvents_RightClickEventHandler eventHandler);
        
        void add_KeyDown(_ICertificateListEvents_KeyDownEventHandler eventHandler);
        
        void remove_KeyDown(_ICertificateListEvents_KeyDownEventHandler eventHandler);
    }
}
