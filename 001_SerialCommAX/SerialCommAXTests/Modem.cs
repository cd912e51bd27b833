using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Xunit;

namespace SerialCommAX.Tests
{
    /// <summary>
    /// Starts the modem stand-in on a pseudo-terminal and points COM3 at it; Dispose stops it.
    /// </summary>
    sealed class Modem : IDisposable
    {
        readonly string link = Path.Combine(Path.GetTempPath(), "serialcommax-test-" + Guid.NewGuid().ToString("N"));
        readonly Process process;

        public Modem()
        {
            string script = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "modem.py");
            process = Process.Start(new ProcessStartInfo("python3", "\"" + script + "\" " + link) { UseShellExecute = false });
            WaitFor(() => File.Exists(link));
            Environment.SetEnvironmentVariable("SERIALCOMMAX_COM3", link);
        }

        /// <summary>
        /// Runs pump (Application.DoEvents where events come through a form) until the condition
        /// holds, for five seconds at most.
        /// </summary>
        public static void WaitFor(Func<bool> condition, Action pump = null)
        {
            DateTime end = DateTime.Now.AddSeconds(5);
            while (!condition() && DateTime.Now < end)
            {
                if (pump != null) pump();
                Thread.Sleep(20);
            }
            Assert.True(condition());
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("SERIALCOMMAX_COM3", null);
            process.Kill();
            process.WaitForExit();
            File.Delete(link);
        }
    }
}
