/*
 * Dispatch-only COM interface that the control calls on its event sinks: Error passes an error
 * number and a message, CommEvent passes a message, and every argument is passed by ref.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;using System.Runtime.CompilerServices;
namespace SerialCommAX{
    [ComImport] [GuidAttribute("CE84522C-21BD-4032-BE0D-11D948CC9788")] [InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)] [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface __cComm {
     /// <summary>
     /// The DispIds 1 and 2 are how IDispatch calls pick these two methods, so they must not
     /// change.
     /// </summary>
     [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(1)] void Error([Out, In] ref int lErrNumber, [MarshalAsAttribute(UnmanagedType.BStr), Out, In] ref string sErrMessage);
     [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [DispId(2)] void CommEvent([MarshalAsAttribute(UnmanagedType.BStr), Out, In] ref string sMessage);
    }
}
