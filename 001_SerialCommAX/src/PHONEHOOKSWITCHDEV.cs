/*
 * Hookswitch device codes 1, 2 and 4, one bit each, with a fixed GUID for the COM type library.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    [GuidAttribute("152DD814-F97A-4B22-86E2-992E84720BE6")] 
    public enum PHONEHOOKSWITCHDEV : int {
        PHONEHOOKSWITCHDEV_HANDSET = 1,
        PHONEHOOKSWITCHDEV_SPEAKER = 2,
        PHONEHOOKSWITCHDEV_HEADSET = 4,
    }
}
