using System;using System.Collections.Generic;using System.Linq;using System.Text;using System.Runtime.InteropServices;
namespace SerialCommAX{
    /// <summary>
    /// Coclass interface of the control: the methods and properties of _cComm and the events of
    /// __cComm_Event; it carries _cComm's interface id, and new cComm() makes a cCommClass.
    /// </summary>
    [ComImport] [GuidAttribute("BBE1E1D0-2C54-463B-8EEC-CD7130F31A6D")] [CoClass(typeof(cCommClass))]
    public interface cComm : _cComm, __cComm_Event {
    }
}
