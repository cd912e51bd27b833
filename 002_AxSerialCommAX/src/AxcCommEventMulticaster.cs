/*
 * Implements the control's event interface and turns each COM callback into the matching AxcComm
 * event, with the AxcComm host as sender.
 */
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace AxSerialCommAX
{
	[ClassInterface(ClassInterfaceType.None)]
	public class AxcCommEventMulticaster : SerialCommAX.__cComm 
	{
		AxcComm parent;
		
		public AxcCommEventMulticaster(AxcComm parent) 
		{
			this.parent = parent;
		}
		
		/// <summary>
		/// The ref arguments are copied back from e after the handlers run, so a handler's edits
		/// reach the control.
		/// </summary>
		public  virtual void Error (ref int lErrNumber, ref string sErrMessage)
		{
			__cComm_ErrorEvent e = new __cComm_ErrorEvent(lErrNumber, sErrMessage);
			parent.RaiseOnError(parent, e);
			lErrNumber = e.lErrNumber;
			sErrMessage = e.sErrMessage;
		}

		public  virtual void CommEvent (ref string sMessage)
		{
			__cComm_CommEventEvent e = new __cComm_CommEventEvent(sMessage);
			parent.RaiseOnCommEvent(parent, e);
			sMessage = e.sMessage;
		}
	}
}
