/*
 * Handler signature for AxcComm.CommEvent; sender is the AxcComm host.
 */
namespace AxSerialCommAX
{
	public delegate void __cComm_CommEventEventHandler(object sender, __cComm_CommEventEvent e);
}
