/*
 * Int-backed codes that carry a fixed GUID for the COM type library, so their values must not
 * change.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    [GuidAttribute("C024005D-5052-4492-9326-6EC4941AB45C")] 
    public enum DEVICECLASS : int {
        WAVEIN = 1,
        WAVEOUT = 2,
        WAVEINOUT = 4,
        COMMDATA = 22,
    }
}
