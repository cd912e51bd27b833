/*
 * Managed sink that the provider advises on the component's connection point: it implements
 * __cComm and forwards each call, ref arguments included, to the one delegate it holds, and does
 * nothing when that delegate is null.
 */
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
 
namespace SerialCommAX {
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __cComm_SinkHelper : __cComm
    {
        public void Error(ref int lErrNumber, ref string sErrMessage)
        {
            if (m_ErrorDelegate != null)
                m_ErrorDelegate(ref lErrNumber, ref sErrMessage);
        }
        public void CommEvent(ref string sMessage)
        {
            if (m_CommEventDelegate != null)
                m_CommEventDelegate(ref sMessage);
        }
        internal __cComm_SinkHelper()
        {
            m_dwCookie = 0;
            m_ErrorDelegate = null;
            m_CommEventDelegate = null;
        }
        public __cComm_ErrorEventHandler m_ErrorDelegate;
        public __cComm_CommEventEventHandler m_CommEventDelegate;
        /// <summary>
        /// Cookie returned by Advise, which the provider passes to Unadvise.
        /// </summary>
        public int m_dwCookie;
    }
}
