/*
 * Handler signature for AxcComm.Error; sender is the AxcComm host.
 */
namespace AxSerialCommAX
{
	public delegate void __cComm_ErrorEventHandler(object sender, __cComm_ErrorEvent e);
}
