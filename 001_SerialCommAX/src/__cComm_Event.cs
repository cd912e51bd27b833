using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    /// <summary>
    /// Delegate signatures match __cComm exactly so the sink can pass the ref arguments straight
    /// through.
    /// </summary>
    [ComVisible(false)] 
    public delegate void __cComm_CommEventEventHandler([MarshalAsAttribute(UnmanagedType.BStr), Out, In] ref string sMessage);
    [ComVisible(false)] 
    public delegate void __cComm_ErrorEventHandler([Out, In] ref int lErrNumber, [MarshalAsAttribute(UnmanagedType.BStr), Out, In] ref string sErrMessage);
    /// <summary>
    /// Events of the control; for a COM object the runtime hands add and remove to the provider
    /// that ComEventInterface names.
    /// </summary>
    [ComEventInterface(typeof(__cComm), typeof(__cComm_EventProvider))] [ComVisible(false)] [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    public interface __cComm_Event {
        event __cComm_ErrorEventHandler Error;
        event __cComm_CommEventEventHandler CommEvent;
    }
}
