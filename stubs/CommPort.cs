using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Threading;

namespace SerialCommAX.Stubs
{
    /// <summary>
    /// Stand-in for a Windows COM port: COM&lt;n&gt; is the device that the environment variable
    /// SERIALCOMMAX_COM&lt;n&gt; names, else /dev/ttyS&lt;n-1&gt;. The device is read and written
    /// through FileStreams, and stty applies the settings (a pseudo-terminal refuses the ioctls
    /// of System.IO.Ports). The control lines are kept here, as a pseudo-terminal has none.
    /// </summary>
    public sealed class CommPort
    {
        static readonly Encoding Latin1 = Encoding.GetEncoding(28591);
        static readonly string[] ParityArgs = { "-parenb", "parenb -parodd -cmspar", "parenb parodd -cmspar", "parenb parodd cmspar", "parenb -parodd cmspar" };

        readonly string path;
        readonly FileStream input;
        readonly FileStream output;
        readonly Thread reader;
        readonly Action<string> received;
        readonly StringBuilder buffer = new StringBuilder();
        readonly HashSet<short> linesOn = new HashSet<short>();
        volatile bool stopping;

        /// <summary>
        /// Opens the device for reading and for writing; the reader that Start starts hands each
        /// piece of received text to the callback and keeps it for Read.
        /// </summary>
        public CommPort(string path, Action<string> received)
        {
            this.path = path;
            this.received = received;
            input = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1);
            output = new FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1);
            reader = new Thread(ReadLoop);
            reader.IsBackground = true;
        }

        public static string DevicePath(int number)
        {
            return Environment.GetEnvironmentVariable("SERIALCOMMAX_COM" + number) ?? "/dev/ttyS" + (number - 1);
        }

        /// <summary>
        /// Turns the Windows mode syntax ("baud=9600 parity=N data=8 stop=1") into stty
        /// arguments; null when a part is not valid.
        /// </summary>
        public static string SttyArgs(string settings)
        {
            List<string> args = new List<string>();
            foreach (string part in settings.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string[] pair = part.Split('=');
                string value = pair.Length == 2 ? pair[1].ToUpperInvariant() : "";
                int number;
                switch (pair[0].ToLowerInvariant())
                {
                    case "baud":
                        if (!int.TryParse(value, out number) || number <= 0) return null;
                        args.Add(value);
                        break;
                    case "parity":
                        int parity = value.Length == 1 ? "NEOMS".IndexOf(value, StringComparison.Ordinal) : -1;
                        if (parity < 0) return null;
                        args.Add(ParityArgs[parity]);
                        break;
                    case "data":
                        if (!int.TryParse(value, out number) || number < 5 || number > 8) return null;
                        args.Add("cs" + number);
                        break;
                    case "stop":
                        if (value != "1" && value != "1.5" && value != "2") return null;
                        args.Add(value == "1" ? "-cstopb" : "cstopb");
                        break;
                    default:
                        return null;
                }
            }
            return string.Join(" ", args);
        }

        /// <summary>
        /// Puts the device in raw mode with reads that return after a tenth of a second, and
        /// applies the settings; false when stty refuses them (a pseudo-terminal takes only 8
        /// data bits without parity).
        /// </summary>
        public bool Apply(string sttyArgs)
        {
            ProcessStartInfo start = new ProcessStartInfo("stty", "-F \"" + path + "\" raw -echo min 0 time 1 " + sttyArgs);
            start.UseShellExecute = false;
            start.RedirectStandardError = true;
            using (Process stty = Process.Start(start))
            {
                stty.StandardError.ReadToEnd();
                stty.WaitForExit();
                return stty.ExitCode == 0;
            }
        }

        public void Start()
        {
            reader.Start();
        }

        public int Write(string data)
        {
            byte[] bytes = Latin1.GetBytes(data);
            output.Write(bytes, 0, bytes.Length);
            output.Flush();
            return data.Length;
        }

        /// <summary>
        /// Takes up to size characters of what was received.
        /// </summary>
        public string Read(int size)
        {
            lock (buffer)
            {
                string data = buffer.ToString(0, Math.Min(Math.Max(size, 0), buffer.Length));
                buffer.Remove(0, data.Length);
                return data;
            }
        }

        public void Flush()
        {
            lock (buffer)
            {
                buffer.Length = 0;
            }
        }

        public void SetLine(short line, bool state)
        {
            if (state) linesOn.Add(line); else linesOn.Remove(line);
        }

        public bool GetLine(short line)
        {
            return linesOn.Contains(line);
        }

        public void Close()
        {
            stopping = true;
            if (reader.IsAlive) reader.Join();
            input.Dispose();
            output.Dispose();
        }

        void ReadLoop()
        {
            byte[] bytes = new byte[256];
            while (!stopping)
            {
                int count;
                try
                {
                    count = input.Read(bytes, 0, bytes.Length);
                }
                catch (IOException)
                {
                    return;
                }
                if (count > 0)
                {
                    string text = Latin1.GetString(bytes, 0, count);
                    lock (buffer)
                    {
                        buffer.Append(text);
                    }
                    received(text);
                }
            }
        }
    }
}
