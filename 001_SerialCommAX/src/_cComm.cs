/*
 * Dual COM interface of the serial control as seen from managed code. Each member is a
 * runtime-implemented stub with no managed body, so calls reach the COM object through its vtable
 * in declaration order, and the order and DispIds must stay as the component defines them. It
 * groups line and device queries, two dialogs, and opening, configuring, reading, writing and
 * closing a port. Most methods return an int, and strings cross as BSTRs.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;using System.Runtime.CompilerServices;
namespace SerialCommAX{
    [ComImport] [GuidAttribute("BBE1E1D0-2C54-463B-8EEC-CD7130F31A6D")] [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)] 
    public interface _cComm {
     /// <summary>
     /// The line that LineGetDevDetails, LineGetDevDetailsTypes and LineGetDevDetailsProps describe.
     /// </summary>
     [DispId(1745027073)] int LineIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1745027073)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1745027073)] set; }
     /// <summary>
     /// Write-only: no getter is declared, so a value set here can't be read back through this
     /// interface.
     /// </summary>
     [DispId(1745027072)] short Port { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1745027072)] set; }
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809352)] [return: MarshalAs(UnmanagedType.BStr)] string GetTapiStrError([In] int lErrorNumber);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809353)] [return: MarshalAs(UnmanagedType.BStr)] string GetCountryCode();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809354)] [return: MarshalAs(UnmanagedType.BStr)] string GetCityCode();
     /// <summary>
     /// [Optional] lets a C# caller leave sKey out, in which case null is passed.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809355)] int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809356)] int DeInit();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809357)] int NumOfLines();
     /// <summary>
     /// Returns a BSTR, not an int like the other line methods.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809363)] [return: MarshalAs(UnmanagedType.BStr)] string LineTranslateDialog();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809364)] int LineConfigDialog([In] int LineIndex);
     /// <summary>
     /// All six flags are in/out refs, so whatever the component writes to them is what the caller
     /// sees after the call.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809365)] int LineGetDevDetailsTypes([Out, In] ref bool MediaUnknown, [Out, In] ref bool MediaInteractivevoice, [Out, In] ref bool MediaAutomatedvoice, [Out, In] ref bool MediaDatamodem, [Out, In] ref bool MediaG3fax, [Out, In] ref bool TapiCapability);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809366)] int LineGetDevDetailsProps([Out, In, MarshalAs(UnmanagedType.BStr)] ref string DeviceName, [Out, In] ref int MaxRate, [Out, In] ref bool Voice, [Out, In] ref bool MonitorDigits, [Out, In] ref bool GenerateDigits);
     /// <summary>
     /// Takes one LineDevCap by ref instead of separate arguments; the struct's fields carry the
     /// names of the ref parameters of the two methods above.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809367)] int LineGetDevDetails([Out, In] ref LineDevCap DeviceType);
     /// <summary>
     /// Returns a short, the same type the Port setter takes.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809372)] short GetPortNumber([In] int lDeviceIndex);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809373)] [return: MarshalAs(UnmanagedType.BStr)] string GetSystemMessage([In] int lngErrorCode);
     /// <summary>
     /// Port and settings are both free-form BSTRs; nothing on the managed side parses or checks
     /// them before the call.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809374)] int CommOpen([In, MarshalAs(UnmanagedType.BStr)] string strPort, [In, MarshalAs(UnmanagedType.BStr)] string strSettings);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809375)] int CommSet([In, MarshalAs(UnmanagedType.BStr)] string strSetting);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809376)] int CommClose();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809377)] int CommFlush();
     /// <summary>
     /// strData is passed by ref, so the text the component reads into it comes back to the
     /// managed caller.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809378)] int CommRead([Out, In, MarshalAs(UnmanagedType.BStr)] ref string strData, [In] int lngSize);
     /// <summary>
     /// strData is in-only, so unlike CommRead nothing comes back through it.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809379)] int CommWrite([In, MarshalAs(UnmanagedType.BStr)] string strData);
     /// <summary>
     /// blnState is [In] and not by ref, as in CommSetLine, so any result can come back only
     /// through the int return.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809380)] int CommGetLine([In] short intLine, [In] bool blnState);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809381)] int CommSetLine([In] short intLine, [In] bool blnState);
     /// <summary>
     /// strMessage is passed by ref, just as in CommRead, so the text written to it comes back.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809382)] int CommGetError([Out, In, MarshalAs(UnmanagedType.BStr)] ref string strMessage);
    }
}
