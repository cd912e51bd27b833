using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Text.RegularExpressions;
using System.Threading;

namespace SerialCommAX.Stubs
{
    /// <summary>
    /// Stand-in for the SerialCommAX control, which is a Windows ActiveX control: the ActiveX host
    /// stand-in makes it from its CLSID. TAPI's lines come from TapiLines, ports are CommPorts,
    /// and the events reach every sink advised on its one connection point, for __cComm.
    /// </summary>
    [Guid("FCC08A5E-B329-42BB-ADA0-A41F5DD62619")]
    public class SerialCommControl : cComm, IConnectionPointContainer, IConnectionPoint
    {
        const int LINEERR_BADDEVICEID = unchecked((int)0x80000012);
        const int CONNECT_E_NOCONNECTION = unchecked((int)0x80040200);
        const int ERROR_FILE_NOT_FOUND = 2;
        const int ERROR_ACCESS_DENIED = 5;
        const int ERROR_INVALID_HANDLE = 6;
        const int ERROR_WRITE_FAULT = 29;
        const int ERROR_INVALID_PARAMETER = 87;
        const int ERROR_INVALID_NAME = 123;

        readonly SynchronizationContext context = SynchronizationContext.Current;
        readonly Dictionary<int, __cComm> sinks = new Dictionary<int, __cComm>();
        int lastCookie;
        __cComm_Event provider;
        TapiLines tapi = new TapiLines();
        CommPort port;
        short portNumber;
        int lastCommError;

        public int LineIndex { get; set; }

        public short Port
        {
            set { portNumber = value; }
        }

        /// <summary>
        /// Runs as the trial that the sample asks for ("Trial Mode."): the stand-in knows no key
        /// and makes none.
        /// </summary>
        public int Init(string sKey)
        {
            tapi = TapiLines.Load();
            return 0;
        }

        public int DeInit()
        {
            CommClose();
            tapi = new TapiLines();
            return 0;
        }

        public int NumOfLines()
        {
            return tapi.Lines.Count;
        }

        public string GetCountryCode()
        {
            return tapi.CountryCode;
        }

        public string GetCityCode()
        {
            return tapi.CityCode;
        }

        public string GetTapiStrError(int lErrorNumber)
        {
            return lErrorNumber == LINEERR_BADDEVICEID ? "The line device identifier is invalid or out of range." : "";
        }

        public string GetSystemMessage(int lngErrorCode)
        {
            return new Win32Exception(lngErrorCode).Message;
        }

        public short GetPortNumber(int lDeviceIndex)
        {
            TapiLine line = Line(lDeviceIndex);
            return line == null ? (short)-1 : line.Port;
        }

        /// <summary>
        /// The flags are -1 for true and 0 for false, as 16-bit COM booleans are.
        /// </summary>
        public int LineGetDevDetails(ref LineDevCap DeviceType)
        {
            TapiLine line = Line(LineIndex);
            if (line == null) return TapiError(LINEERR_BADDEVICEID);
            DeviceType.MediaUnknown = Flag((line.MediaModes & LINEMEDIAMODE.LINEMEDIAMODE_UNKNOWN) != 0);
            DeviceType.MediaInteractivevoice = Flag((line.MediaModes & LINEMEDIAMODE.LINEMEDIAMODE_INTERACTIVEVOICE) != 0);
            DeviceType.MediaAutomatedvoice = Flag((line.MediaModes & LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE) != 0);
            DeviceType.MediaDatamodem = Flag((line.MediaModes & LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM) != 0);
            DeviceType.MediaG3fax = Flag((line.MediaModes & LINEMEDIAMODE.LINEMEDIAMODE_G3FAX) != 0);
            DeviceType.TapiCapability = Flag(line.TapiCapable);
            DeviceType.DeviceName = line.Name;
            DeviceType.MaxRate = line.MaxRate;
            DeviceType.Voice = Flag(line.Voice);
            DeviceType.MonitorDigits = Flag(line.MonitorDigits);
            DeviceType.GenerateDigits = Flag(line.GenerateDigits);
            return 0;
        }

        public int LineGetDevDetailsTypes(ref bool MediaUnknown, ref bool MediaInteractivevoice, ref bool MediaAutomatedvoice, ref bool MediaDatamodem, ref bool MediaG3fax, ref bool TapiCapability)
        {
            LineDevCap cap = new LineDevCap();
            int ret = LineGetDevDetails(ref cap);
            if (ret == 0)
            {
                MediaUnknown = cap.MediaUnknown != 0;
                MediaInteractivevoice = cap.MediaInteractivevoice != 0;
                MediaAutomatedvoice = cap.MediaAutomatedvoice != 0;
                MediaDatamodem = cap.MediaDatamodem != 0;
                MediaG3fax = cap.MediaG3fax != 0;
                TapiCapability = cap.TapiCapability != 0;
            }
            return ret;
        }

        public int LineGetDevDetailsProps(ref string DeviceName, ref int MaxRate, ref bool Voice, ref bool MonitorDigits, ref bool GenerateDigits)
        {
            LineDevCap cap = new LineDevCap();
            int ret = LineGetDevDetails(ref cap);
            if (ret == 0)
            {
                DeviceName = cap.DeviceName;
                MaxRate = cap.MaxRate;
                Voice = cap.Voice != 0;
                MonitorDigits = cap.MonitorDigits != 0;
                GenerateDigits = cap.GenerateDigits != 0;
            }
            return ret;
        }

        /// <summary>
        /// TAPI's dialing properties.
        /// </summary>
        public string LineTranslateDialog()
        {
            TapiLines.ShowDialog("Dialing Properties", "Country code: " + tapi.CountryCode + "\nCity code: " + tapi.CityCode);
            return "";
        }

        public int LineConfigDialog(int LineIndex)
        {
            TapiLine line = Line(LineIndex);
            if (line == null) return TapiError(LINEERR_BADDEVICEID);
            TapiLines.ShowDialog(line.Name + " Properties", "Port: " + (line.Port < 0 ? "none" : "COM" + line.Port) + "\nMaximum rate: " + line.MaxRate + "\nMedia modes: " + string.Join(" ", Enum.GetValues(typeof(LINEMEDIAMODE)).Cast<LINEMEDIAMODE>().Where(m => (line.MediaModes & m) != 0)));
            return 0;
        }

        public int CommOpen(string strPort, string strSettings)
        {
            Match name = Regex.Match(strPort ?? "", "^COM([1-9][0-9]*)$", RegexOptions.IgnoreCase);
            if (!name.Success) return CommError(ERROR_INVALID_NAME);
            string args = CommPort.SttyArgs(strSettings ?? "");
            if (args == null) return CommError(ERROR_INVALID_PARAMETER);
            if (port != null) return CommError(ERROR_ACCESS_DENIED);
            CommPort opened;
            try
            {
                opened = new CommPort(CommPort.DevicePath(int.Parse(name.Groups[1].Value)), Received);
            }
            catch (Exception e)
            {
                return CommError(e is UnauthorizedAccessException ? ERROR_ACCESS_DENIED : ERROR_FILE_NOT_FOUND);
            }
            if (!opened.Apply(args))
            {
                opened.Close();
                return CommError(ERROR_INVALID_PARAMETER);
            }
            port = opened;
            port.Start();
            return 0;
        }

        public int CommSet(string strSetting)
        {
            if (port == null) return CommError(ERROR_INVALID_HANDLE);
            string args = CommPort.SttyArgs(strSetting ?? "");
            if (args == null || !port.Apply(args)) return CommError(ERROR_INVALID_PARAMETER);
            return 0;
        }

        public int CommClose()
        {
            if (port != null)
            {
                port.Close();
                port = null;
            }
            return 0;
        }

        public int CommFlush()
        {
            if (port == null) return CommError(ERROR_INVALID_HANDLE);
            port.Flush();
            return 0;
        }

        public int CommRead(ref string strData, int lngSize)
        {
            if (port == null) return CommError(ERROR_INVALID_HANDLE);
            strData = port.Read(lngSize);
            return strData.Length;
        }

        public int CommWrite(string strData)
        {
            if (port == null) return CommError(ERROR_INVALID_HANDLE);
            try
            {
                return port.Write(strData);
            }
            catch (IOException)
            {
                return CommError(ERROR_WRITE_FAULT);
            }
        }

        public int CommGetLine(short intLine, bool blnState)
        {
            if (port == null) return CommError(ERROR_INVALID_HANDLE);
            return port.GetLine(intLine) ? 1 : 0;
        }

        public int CommSetLine(short intLine, bool blnState)
        {
            if (port == null) return CommError(ERROR_INVALID_HANDLE);
            port.SetLine(intLine, blnState);
            return 0;
        }

        public int CommGetError(ref string strMessage)
        {
            int error = lastCommError;
            lastCommError = 0;
            strMessage = GetSystemMessage(error);
            return error;
        }

        /// <summary>
        /// As the runtime does for a COM object, add and remove go to the provider that
        /// __cComm_Event's ComEventInterface names, made on this object.
        /// </summary>
        public event __cComm_ErrorEventHandler Error
        {
            add { Provider.Error += value; }
            remove { Provider.Error -= value; }
        }

        public event __cComm_CommEventEventHandler CommEvent
        {
            add { Provider.CommEvent += value; }
            remove { Provider.CommEvent -= value; }
        }

        __cComm_Event Provider
        {
            get
            {
                if (provider == null)
                {
                    ComEventInterfaceAttribute events = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(__cComm_Event), typeof(ComEventInterfaceAttribute));
                    provider = (__cComm_Event)Activator.CreateInstance(events.EventProvider, this);
                }
                return provider;
            }
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            if (riid != typeof(__cComm).GUID) throw new COMException("No connection point for " + riid, CONNECT_E_NOCONNECTION);
            ppCP = this;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            // In this stub EnumConnectionPoints throws, whereas a COM connection point container
            // returns an enumerator over its connection points.
            throw new NotImplementedException();
        }

        public void GetConnectionInterface(out Guid pIID)
        {
            pIID = typeof(__cComm).GUID;
        }

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
        {
            ppCPC = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            lock (sinks)
            {
                pdwCookie = ++lastCookie;
                sinks.Add(pdwCookie, (__cComm)pUnkSink);
            }
        }

        public void Unadvise(int dwCookie)
        {
            lock (sinks)
            {
                if (!sinks.Remove(dwCookie)) throw new COMException("Not advised: " + dwCookie, CONNECT_E_NOCONNECTION);
            }
        }

        public void EnumConnections(out IEnumConnections ppEnum)
        {
            // In this stub EnumConnections throws, whereas a COM connection point returns an
            // enumerator over the sinks advised on it.
            throw new NotImplementedException();
        }

        TapiLine Line(int index)
        {
            return index >= 0 && index < tapi.Lines.Count ? tapi.Lines[index] : null;
        }

        static short Flag(bool value)
        {
            return value ? (short)-1 : (short)0;
        }

        __cComm[] Sinks()
        {
            lock (sinks)
            {
                return sinks.Values.ToArray();
            }
        }

        int TapiError(int number)
        {
            RaiseError(number, GetTapiStrError(number));
            return number;
        }

        int CommError(int number)
        {
            lastCommError = number;
            RaiseError(number, GetSystemMessage(number));
            return number;
        }

        void RaiseError(int number, string message)
        {
            foreach (__cComm sink in Sinks())
            {
                sink.Error(ref number, ref message);
            }
        }

        /// <summary>
        /// Called on the reader's thread; the event goes out on the thread that made the control.
        /// </summary>
        void Received(string text)
        {
            if (context == null)
            {
                RaiseCommEvent(text);
            }
            else
            {
                context.Post(delegate { RaiseCommEvent(text); }, null);
            }
        }

        void RaiseCommEvent(string text)
        {
            foreach (__cComm sink in Sinks())
            {
                sink.CommEvent(ref text);
            }
        }
    }
}
