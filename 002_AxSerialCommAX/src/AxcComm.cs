/*
 * Hosts the SerialCommAX.cComm ActiveX control in Windows Forms and forwards each property and
 * method to it through the ocx interface reference. AttachInterfaces sets ocx. CreateSink then
 * uses ocx to connect an AxcCommEventMulticaster to the control's event interface, and the
 * multicaster calls back into RaiseOnError and RaiseOnCommEvent. DetachSink removes that
 * connection. Every forwarding member checks ocx first and throws InvalidActiveXStateException
 * while no control is attached.
 */
using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxSerialCommAX
{
	/// <summary>
	/// This class wraps the OCX control SerialCommAX.cComm and re-exposes its methods
	/// and properties.  Use this class as you would any normal .NET user control, and
	/// reference it in the normal .NET way.
	/// </summary>
	[DefaultEvent("Error")]
	[DesignTimeVisible(true)]
	[AxHost.Clsid("{fcc08a5e-b329-42bb-ada0-a41f5dd62619}")]
	public class AxcComm : AxHost
	{
		/// <summary>
		/// Typed reference to the hosted control, set only in AttachInterfaces; it stays null until
		/// then, or if the cast there fails.
		/// </summary>
		private SerialCommAX._cComm ocx = null;
		/// <summary>
		/// Receives COM events from the control and forwards them to this host; created in
		/// CreateSink.
		/// </summary>
		private AxcCommEventMulticaster eventMulticaster = null;
		/// <summary>
		/// Handle for the event connection made in CreateSink, used by DetachSink to disconnect it;
		/// stays null if CreateSink failed before assigning it.
		/// </summary>
		private ConnectionPointCookie cookie;

	    /// <summary>
	    /// Names the same CLSID as the class attribute; AxHost uses it to create the control.
	    /// </summary>
	    public AxcComm() : base("fcc08a5e-b329-42bb-ada0-a41f5dd62619")
		{}
	
        /// <summary>
        /// Hidden from designer serialization, so a value set in the designer is not written into
        /// generated code; reads and writes go straight to the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027073)] 
        public virtual int LineIndex 
        { 
            get 
            { 
                if (ocx == null) 
                { 
                    throw new AxHost.InvalidActiveXStateException("LineIndex", AxHost.ActiveXInvokeKind.PropertyGet); 
                } 
                return ocx.LineIndex; 
            } 
            set 
            { 
                if (ocx == null) 
                { 
                    throw new AxHost.InvalidActiveXStateException("LineIndex", AxHost.ActiveXInvokeKind.PropertySet); 
                } 
                ocx.LineIndex = value; 
            } 
        } 
 
        /// <summary>
        /// Write-only and hidden from the property grid; because the setter throws while ocx is
        /// null, the value can only be set after the control is attached.
        /// </summary>
        [Browsable(false)] 
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1745027072)] 
        public virtual short Port 
        { 
            set 
            { 
                if (ocx == null) 
                { 
                    throw new AxHost.InvalidActiveXStateException("Port", AxHost.ActiveXInvokeKind.PropertySet); 
                } 
                ocx.Port = value; 
            } 
        } 
 
		/// <summary>
		/// Handlers may change the fields of the event object, and those values are passed back to
		/// the control.
		/// </summary>
		public event __cComm_ErrorEventHandler Error; 
		public event __cComm_CommEventEventHandler CommEvent; 
		public virtual string GetTapiStrError(int lErrorNumber)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetTapiStrError", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetTapiStrError(lErrorNumber);
		}		
 
		public virtual string GetCountryCode()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetCountryCode", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetCountryCode();
		}
		
		public virtual string GetCityCode()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetCityCode", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetCityCode();
		}		
 
		public virtual int Init()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
            // Calls the control's Init through reflection with an empty string as its only
            // argument, and unboxes the result to int. GetMethod with only a name would throw
            // AmbiguousMatchException if the interface declared more than one Init.
            object[] paramsArray = new object[] { string.Empty};
            Type t = typeof(SerialCommAX._cComm);
            System.Reflection.MethodInfo m = t.GetMethod("Init");
            return (int)m.Invoke(ocx, paramsArray);
		}
		
        public virtual int Init(string sKey)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.Init(sKey);
		}	

		public virtual int DeInit()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DeInit", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.DeInit();
		}		
 
		public virtual int NumOfLines()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("NumOfLines", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.NumOfLines();
		}
		
		public virtual string LineTranslateDialog()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LineTranslateDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.LineTranslateDialog();
		}		
 
		public virtual int LineConfigDialog(int lineIndex)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LineConfigDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.LineConfigDialog(lineIndex);
		}
		
		/// <summary>
		/// The ref flags go to the control unchanged and come back holding whatever the control
		/// wrote into them.
		/// </summary>
		public virtual int LineGetDevDetailsTypes(ref bool mediaUnknown, ref bool mediaInteractivevoice, ref bool mediaAutomatedvoice, ref bool mediaDatamodem, ref bool mediaG3fax, ref bool tapiCapability)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LineGetDevDetailsTypes", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.LineGetDevDetailsTypes(ref mediaUnknown, ref mediaInteractivevoice, ref mediaAutomatedvoice, ref mediaDatamodem, ref mediaG3fax, ref tapiCapability);
		}		

		public virtual int LineGetDevDetailsProps(ref string deviceName, ref int maxRate, ref bool voice, ref bool monitorDigits, ref bool generateDigits)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LineGetDevDetailsProps", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.LineGetDevDetailsProps(ref deviceName, ref maxRate, ref voice, ref monitorDigits, ref generateDigits);
		}		
 
		public virtual int LineGetDevDetails(ref SerialCommAX.LineDevCap deviceType)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("LineGetDevDetails", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.LineGetDevDetails(ref deviceType);
		}
		
		public virtual short GetPortNumber(int lDeviceIndex)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetPortNumber", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetPortNumber(lDeviceIndex);
		}		

		public virtual string GetSystemMessage(int lngErrorCode)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetSystemMessage", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetSystemMessage(lngErrorCode);
		}
		
		public virtual int CommOpen(string strPort, string strSettings)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommOpen(strPort, strSettings);
		}		
 
		public virtual int CommSet(string strSetting)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommSet", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommSet(strSetting);
		}
		
		public virtual int CommClose()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommClose", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommClose();
		}		
 
		public virtual int CommFlush()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommFlush", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommFlush();
		}
		
		/// <summary>
		/// strData is a ref argument, so the control's output replaces the caller's string; lngSize
		/// is passed through unchanged.
		/// </summary>
		public virtual int CommRead(ref string strData, int lngSize)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommRead", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommRead(ref strData, lngSize);
		}		
 
		public virtual int CommWrite(string strData)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommWrite", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommWrite(strData);
		}
		
		public virtual int CommGetLine(short intLine, bool blnState)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommGetLine", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommGetLine(intLine, blnState);
		}		
 
		public virtual int CommSetLine(short intLine, bool blnState)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommSetLine", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommSetLine(intLine, blnState);
		}

		public virtual int CommGetError(ref string strMessage)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CommGetError", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommGetError(ref strMessage);
		}		
 
 
		/// <summary>
		/// Connects eventMulticaster to the control's __cComm event source, which needs ocx from
		/// AttachInterfaces. Any exception is swallowed, so Error and CommEvent may never fire and
		/// cookie may stay null.
		/// </summary>
		protected override void CreateSink()
		{
			try 
			{
				eventMulticaster = new AxcCommEventMulticaster(this);
				cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(SerialCommAX.__cComm));
			}
			catch(Exception){}
		}
	
		/// <summary>
		/// Ends the event connection; if CreateSink never produced a cookie, the resulting
		/// exception is swallowed as well.
		/// </summary>
		protected override void DetachSink()
		{
			try 
			{
				cookie.Disconnect();
			}
			catch(Exception){}
		}

		/// <summary>
		/// Casts the hosted control to its interface; a failed cast is swallowed, leaving ocx null
		/// so every forwarding member throws InvalidActiveXStateException.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try 
			{
				ocx = (SerialCommAX._cComm) this.GetOcx();
			}
			catch(Exception){}
		}
					
		
		/// <summary>
		/// Called by the multicaster; with no subscribers it does nothing, and the event object
		/// keeps the values the control supplied.
		/// </summary>
		internal void RaiseOnError(object sender, __cComm_ErrorEvent e)
		{
			if (Error != null) 
			{ 
				Error(sender, e); 
			}		
		}
		
		/// <summary>
		/// Same pattern as RaiseOnError; handlers may replace e.sMessage before it goes back to the
		/// control.
		/// </summary>
		internal void RaiseOnCommEvent(object sender, __cComm_CommEventEvent e)
		{
			if (CommEvent != null) 
			{ 
				CommEvent(sender, e); 
			}		
		}
		

	}
}
