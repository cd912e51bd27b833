/*
 * Managed face of the control's COM class: it is ComImport and has only virtual extern members, so
 * creating it activates the COM object, and the runtime carries out every property, method and
 * event against that object without managed bodies. It implements _cComm, cComm and __cComm_Event.
 * ClassInterfaceType.None means no extra class interface is generated, so callers work through
 * those interfaces or this class.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;using System.Runtime.CompilerServices;
namespace SerialCommAX{
    /// <summary>
    /// ComSourceInterfaces takes a null-separated list of interface names ending in a double null;
    /// __cComm is the only one named, so it is the event source.
    /// </summary>
    [GuidAttribute("FCC08A5E-B329-42BB-ADA0-A41F5DD62619")] [ClassInterfaceAttribute(ClassInterfaceType.None)] [ComSourceInterfacesAttribute("SerialCommAX.__cComm\0\0")] [ComImportAttribute()] [TypeLibTypeAttribute(TypeLibTypeFlags.FControl)]
    public class cCommClass : _cComm, cComm, __cComm_Event
    {
     /// <summary>
     /// Keep the DispId and types identical to the _cComm declaration; this extern property has no
     /// body of its own.
     /// </summary>
     [DispId(1745027073)] public virtual extern int LineIndex { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1745027073)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1745027073)] set; }
     /// <summary>
     /// Setter only, as in _cComm, so Port can't be read back through this class.
     /// </summary>
     [DispId(1745027072)] public virtual extern short Port { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1745027072)] set; }
     /// <summary>
     /// Subscribing here reaches __cComm_EventProvider, so each handler added gets its own sink and
     /// Advise, and removing it unadvises that sink.
     /// </summary>
     public virtual extern event __cComm_ErrorEventHandler Error;
     public virtual extern event __cComm_CommEventEventHandler CommEvent;
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809352)] [return: MarshalAs(UnmanagedType.BStr)] public virtual extern string GetTapiStrError([In] int lErrorNumber);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809353)] [return: MarshalAs(UnmanagedType.BStr)] public virtual extern string GetCountryCode();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809354)] [return: MarshalAs(UnmanagedType.BStr)] public virtual extern string GetCityCode();
     /// <summary>
     /// sKey is Optional, so a C# caller can omit it and null is passed.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809355)] public virtual extern int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809356)] public virtual extern int DeInit();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809357)] public virtual extern int NumOfLines();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809363)] [return: MarshalAs(UnmanagedType.BStr)] public virtual extern string LineTranslateDialog();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809364)] public virtual extern int LineConfigDialog([In] int LineIndex);
     /// <summary>
     /// The six bools are ref in and out, so the values the component writes to them are what the
     /// caller holds afterwards.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809365)] public virtual extern int LineGetDevDetailsTypes([Out, In] ref bool MediaUnknown, [Out, In] ref bool MediaInteractivevoice, [Out, In] ref bool MediaAutomatedvoice, [Out, In] ref bool MediaDatamodem, [Out, In] ref bool MediaG3fax, [Out, In] ref bool TapiCapability);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809366)] public virtual extern int LineGetDevDetailsProps([Out, In, MarshalAs(UnmanagedType.BStr)] ref string DeviceName, [Out, In] ref int MaxRate, [Out, In] ref bool Voice, [Out, In] ref bool MonitorDigits, [Out, In] ref bool GenerateDigits);
     /// <summary>
     /// One ref LineDevCap stands in for the eleven ref arguments of the two methods above, whose
     /// names its fields match.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809367)] public virtual extern int LineGetDevDetails([Out, In] ref LineDevCap DeviceType);
     /// <summary>
     /// Returns a short, the same type the Port setter takes.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809372)] public virtual extern short GetPortNumber([In] int lDeviceIndex);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809373)] [return: MarshalAs(UnmanagedType.BStr)] public virtual extern string GetSystemMessage([In] int lngErrorCode);
     /// <summary>
     /// Both strings go through unchanged as BSTRs; no managed code checks their format first.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809374)] public virtual extern int CommOpen([In, MarshalAs(UnmanagedType.BStr)] string strPort, [In, MarshalAs(UnmanagedType.BStr)] string strSettings);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809375)] public virtual extern int CommSet([In, MarshalAs(UnmanagedType.BStr)] string strSetting);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809376)] public virtual extern int CommClose();
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809377)] public virtual extern int CommFlush();
     /// <summary>
     /// strData is passed by ref here as well, so data read into it is returned to the caller.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809378)] public virtual extern int CommRead([Out, In, MarshalAs(UnmanagedType.BStr)] ref string strData, [In] int lngSize);
     /// <summary>
     /// strData is in-only, so unlike CommRead nothing is handed back through it.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809379)] public virtual extern int CommWrite([In, MarshalAs(UnmanagedType.BStr)] string strData);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809380)] public virtual extern int CommGetLine([In] short intLine, [In] bool blnState);
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809381)] public virtual extern int CommSetLine([In] short intLine, [In] bool blnState);
     /// <summary>
     /// The error text comes back by ref in strMessage, while the Error event delivers a number and
     /// a message to handlers.
     /// </summary>
     [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1610809382)] public virtual extern int CommGetError([Out, In, MarshalAs(UnmanagedType.BStr)] ref string strMessage);
    }
}
