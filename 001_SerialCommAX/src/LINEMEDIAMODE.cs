/*
 * Media-mode codes, each a different single bit from 2 up to 8192, so several can be ORed into one
 * int and separated again by masking; for example INTERACTIVEVOICE with DATAMODEM gives 4 | 16 =
 * 20.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    [GuidAttribute("D9A8A93E-C344-43A5-B10E-19B9B6724D5D")] 
    public enum LINEMEDIAMODE : int {
        LINEMEDIAMODE_UNKNOWN = 2,
        LINEMEDIAMODE_INTERACTIVEVOICE = 4,
        LINEMEDIAMODE_AUTOMATEDVOICE = 8,
        LINEMEDIAMODE_DATAMODEM = 16,
        LINEMEDIAMODE_G3FAX = 32,
        LINEMEDIAMODE_TDD = 64,
        LINEMEDIAMODE_G4FAX = 128,
        LINEMEDIAMODE_DIGITALDATA = 256,
        LINEMEDIAMODE_TELETEX = 512,
        LINEMEDIAMODE_VIDEOTEX = 1024,
        LINEMEDIAMODE_TELEX = 2048,
        LINEMEDIAMODE_MIXED = 4096,
        LINEMEDIAMODE_ADSI = 8192,
    }
}
