/*
 * Int codes 1, 2 and 4, one bit each, so every combination has a distinct sum; tagged with a GUID
 * for COM.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    [GuidAttribute("61C36C40-CBBC-4D9C-86C3-94E4C35D3756")] 
    public enum LINECALLPRIVILEGE : int {
        LINECALLPRIVILEGE_NONE = 1,
        LINECALLPRIVILEGE_MONITOR = 2,
        LINECALLPRIVILEGE_OWNER = 4,
    }
}
