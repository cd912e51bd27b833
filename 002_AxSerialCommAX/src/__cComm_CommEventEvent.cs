/*
 * Carries the message text of a CommEvent; handlers may overwrite sMessage.
 */
namespace AxSerialCommAX
{
	public class __cComm_CommEventEvent 
	{
		public string sMessage;
		public __cComm_CommEventEvent(string sMessage) 
		{
			this.sMessage = sMessage;
		}
	}
}
