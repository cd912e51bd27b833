/*
 * Error number and message from the control; handlers may change both before they return to it.
 */
namespace AxSerialCommAX
{
	public class __cComm_ErrorEvent 
	{
		public int lErrNumber;
		public string sErrMessage;
		public __cComm_ErrorEvent(int lErrNumber, string sErrMessage) 
		{
			this.lErrNumber = lErrNumber;
			this.sErrMessage = sErrMessage;
		}
	}
}
