/*
 * Terminal-mode codes as the single bits 1 through 128, so any set of them fits in one byte's
 * range; BUTTONS, DISPLAY and RINGER together are 1 + 4 + 8 = 13.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    [GuidAttribute("2F6A7492-C27C-4579-9C2A-B11135DC68E8")] 
    public enum LINETERMMODE : int {
        LINETERMMODE_BUTTONS = 1,
        LINETERMMODE_LAMPS = 2,
        LINETERMMODE_DISPLAY = 4,
        LINETERMMODE_RINGER = 8,
        LINETERMMODE_HOOKSWITCH = 16,
        LINETERMMODE_MEDIATOLINE = 32,
        LINETERMMODE_MEDIAFROMLINE = 64,
        LINETERMMODE_MEDIABIDIRECT = 128,
    }
}
