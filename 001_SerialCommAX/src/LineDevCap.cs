/*
 * Sequential, 4-byte-packed struct that LineGetDevDetails takes by ref; its eleven fields share
 * their names with the ref parameters of LineGetDevDetailsTypes and LineGetDevDetailsProps, and
 * DeviceName travels as a BSTR.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    [StructLayoutAttribute(LayoutKind.Sequential, Pack=4)]
    [GuidAttribute("E994A4FE-3F7C-41CF-BF94-E0A77097913B")]
    public struct LineDevCap
    {
        public Int16 MediaUnknown;
        public Int16 MediaInteractivevoice;
        public Int16 MediaAutomatedvoice;
        public Int16 MediaDatamodem;
        public Int16 MediaG3fax;
        public Int16 TapiCapability;
        [MarshalAs(UnmanagedType.BStr)]
        public String DeviceName;
        public Int32 MaxRate;
        public Int16 Voice;
        public Int16 MonitorDigits;
        public Int16 GenerateDigits;
    }
}
