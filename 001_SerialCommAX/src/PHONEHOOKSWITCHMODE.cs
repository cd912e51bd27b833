/*
 * Hookswitch mode codes as the single bits 1 to 16; UNKNOWN is a value of its own, 16, not zero,
 * so an unset int matches no member.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    [GuidAttribute("3D17C483-78BD-425B-AA68-98A9079AFD62")] 
    public enum PHONEHOOKSWITCHMODE : int {
        PHONEHOOKSWITCHMODE_ONHOOK = 1,
        PHONEHOOKSWITCHMODE_MIC = 2,
        PHONEHOOKSWITCHMODE_SPEAKER = 4,
        PHONEHOOKSWITCHMODE_MICSPEAKER = 8,
        PHONEHOOKSWITCHMODE_UNKNOWN = 16,
    }
}
