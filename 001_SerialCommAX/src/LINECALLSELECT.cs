/*
 * Selector codes 1, 2 and 4 as single bits, with a fixed GUID so COM clients see the same enum.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    [GuidAttribute("443420FF-8DF6-4283-A950-4587F1737EE4")] 
    public enum LINECALLSELECT : int {
        LINECALLSELECT_LINE = 1,
        LINECALLSELECT_ADDRESS = 2,
        LINECALLSELECT_CALL = 4,
    }
}
