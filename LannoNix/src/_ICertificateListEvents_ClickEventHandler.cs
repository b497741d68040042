/*
 * Parameterless callback that the sink helper calls when the list raises Click.
 */
namespace LannoNix {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComVisible(false)]
    public delegate void _ICertificateListEvents_ClickEventHandler();
}
