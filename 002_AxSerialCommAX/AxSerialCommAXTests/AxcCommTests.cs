/*
 * Tests the AxcComm wrapper as a Windows Forms form hosts it. Hosted adds it to the form between
 * BeginInit and EndInit, after which its members can reach the control; before that each of them
 * throws, as the first test checks. Opened also starts the Modem helper, runs Init and opens COM3.
 * SendAndWaitForOK writes an AT command and pumps Application.DoEvents until the collected
 * CommEvent text ends with the modem's OK reply. xUnit makes a new instance, and so a new form and
 * wrapper, for each test, and its Dispose cleans up.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using AxSerialCommAX;
using SerialCommAX;
using SerialCommAX.Tests;
using Xunit;

namespace AxSerialCommAX.Tests
{
    /// <summary>
    /// AxcComm as a form hosts it: added to the form between BeginInit and EndInit.
    /// </summary>
    public class AxcCommTests : IDisposable
    {
        /// <summary>
        /// TAPI error for a line device identifier that is out of range. unchecked is needed
        /// because 0x80000012 is larger than int.MaxValue.
        /// </summary>
        const int LINEERR_BADDEVICEID = unchecked((int)0x80000012);
        /// <summary>
        /// Win32 code the control returns for a port setting it refuses.
        /// </summary>
        const int ERROR_INVALID_PARAMETER = 87;
        readonly Form form = new Form();
        readonly AxcComm comm = new AxcComm();
        Modem modem;
        /// <summary>
        /// All CommEvent text received since SendAndWaitForOK last cleared it, appended piece by
        /// piece.
        /// </summary>
        string received = "";

        AxcComm Hosted()
        {
            ((ISupportInitialize)comm).BeginInit();
            form.Controls.Add(comm);
            ((ISupportInitialize)comm).EndInit();
            comm.CommEvent += (sender, e) => received += e.sMessage;
            return comm;
        }

        AxcComm Opened()
        {
            modem = new Modem();
            // The key passed is the trial text. CommOpen must return 0 here, or the test fails
            // before its own checks.
            Hosted().Init("Trial Mode.");
            Assert.Equal(0, comm.CommOpen("COM3", "baud=9600 parity=N data=8 stop=1"));
            return comm;
        }

        void SendAndWaitForOK()
        {
            // Cleared first, so the EndsWith check below sees only the reply to this command.
            received = "";
            comm.CommWrite("AT\r");
            // DoEvents lets CommEvents posted to this thread run while the test waits. Without it,
            // received could stay unchanged until the five-second limit runs out.
            Modem.WaitFor(() => received.EndsWith("OK\r\n"), Application.DoEvents);
        }

        public void Dispose()
        {
            // Only Opened sets modem, so tests that never opened a port skip both CommClose and
            // the modem. Calling CommClose on a wrapper without a control would throw, as the
            // first test shows.
            if (modem != null)
            {
                // The port is closed before the modem's link is deleted.
                comm.CommClose();
                modem.Dispose();
            }
            // Disposing the form also disposes the wrapper added to its Controls.
            form.Dispose();
        }

        [Fact]
        public void EveryMemberThrowsBeforeTheControlExists()
        {
            // Every public method that AxcComm itself declares is called on a wrapper that was
            // never added to a form. Event accessors are left out, and property accessors are
            // included, since GetMethods returns them too.
            foreach (MethodInfo member in typeof(AxcComm).GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly).Where(m => !m.Name.StartsWith("add_") && !m.Name.StartsWith("remove_")))
            {
                // Each argument gets a default value: null for ref parameters and reference types,
                // and a zeroed value for other value types, e.g. 0 for an int or false for a bool.
                object[] args = member.GetParameters().Select(p => p.ParameterType.IsByRef ? null : p.ParameterType.IsValueType ? Activator.CreateInstance(p.ParameterType) : null).ToArray();
                // Reflection wraps whatever the member throws in a TargetInvocationException. The
                // inner exception must be the wrapper's InvalidActiveXStateException.
                TargetInvocationException e = Assert.Throws<TargetInvocationException>(() => member.Invoke(comm, args));
                Assert.IsType<AxSerialCommAX.AxHost.InvalidActiveXStateException>(e.InnerException);
            }
        }

        [Fact]
        public void InitWithoutAKeyLoadsTheLines()
        {
            Hosted();
            // Before Init the control has no lines. Init without a key still returns 0 and loads
            // them, so the count must then be above 0.
            Assert.Equal(0, comm.NumOfLines());
            Assert.Equal(0, comm.Init());
            Assert.True(comm.NumOfLines() > 0);
        }

        [Fact]
        public void BadSettingFailsRaisesErrorAndCommGetErrorReportsItOnce()
        {
            Opened();
            __cComm_ErrorEvent error = null;
            comm.Error += (sender, e) => error = e;
            // parity=X is not a valid parity letter. error is read right after the call, so Error
            // must be raised before CommSet returns.
            Assert.Equal(ERROR_INVALID_PARAMETER, comm.CommSet("baud=9600 parity=X"));
            Assert.Equal(ERROR_INVALID_PARAMETER, error.lErrNumber);
            Assert.Equal(comm.GetSystemMessage(ERROR_INVALID_PARAMETER), error.sErrMessage);
            string message = "";
            // CommGetError hands back the last port error and clears it, so a second call returns
            // 0.
            Assert.Equal(ERROR_INVALID_PARAMETER, comm.CommGetError(ref message));
            Assert.Equal(0, comm.CommGetError(ref message));
            // After the refused setting, a valid one returns 0 again.
            Assert.Equal(0, comm.CommSet("baud=19200 parity=N data=8 stop=2"));
        }

        [Fact]
        public void CommReadTakesReceivedDataAndCommFlushDropsIt()
        {
            Opened();
            SendAndWaitForOK();
            string data = "";
            // Each read removes what it returns. If received holds n characters, the three reads
            // return 2, then n - 2, then 0.
            Assert.Equal(2, comm.CommRead(ref data, 2));
            Assert.Equal(received.Substring(0, 2), data);
            Assert.Equal(received.Length - 2, comm.CommRead(ref data, 100));
            Assert.Equal(received.Substring(2), data);
            Assert.Equal(0, comm.CommRead(ref data, 100));
            // A second reply is received and then dropped by CommFlush, so nothing is left to
            // read.
            SendAndWaitForOK();
            Assert.Equal(0, comm.CommFlush());
            Assert.Equal(0, comm.CommRead(ref data, 100));
        }

        [Fact]
        public void CommSetLineThenCommGetLine()
        {
            Opened();
            Assert.Equal(0, comm.CommGetLine(1, false));
            Assert.Equal(0, comm.CommSetLine(1, true));
            Assert.Equal(1, comm.CommGetLine(1, false));
            Assert.Equal(0, comm.CommGetLine(2, false));
            Assert.Equal(0, comm.CommSetLine(1, false));
            Assert.Equal(0, comm.CommGetLine(1, false));
            comm.CommClose();
            // After CommClose there is no port, so CommSetLine returns a nonzero error code.
            Assert.NotEqual(0, comm.CommSetLine(1, true));
        }

        [Fact]
        public void BadLineRaisesTheTapiErrorWithItsText()
        {
            Hosted().Init();
            __cComm_ErrorEvent error = null;
            comm.Error += (sender, e) => error = e;
            // Line indexes start at 0, so NumOfLines is one past the last valid index. With 3
            // lines, for example, index 3 is out of range.
            comm.LineIndex = comm.NumOfLines();
            LineDevCap cap = new LineDevCap();
            Assert.Equal(LINEERR_BADDEVICEID, comm.LineGetDevDetails(ref cap));
            Assert.Equal(LINEERR_BADDEVICEID, error.lErrNumber);
            Assert.NotEmpty(comm.GetTapiStrError(LINEERR_BADDEVICEID));
            Assert.Equal(comm.GetTapiStrError(LINEERR_BADDEVICEID), error.sErrMessage);
            // Two different system codes must give two different texts.
            Assert.NotEqual(comm.GetSystemMessage(2), comm.GetSystemMessage(5));
        }

        [Fact]
        public void DetailsInPartsAgreeWithLineGetDevDetails()
        {
            Hosted().Init();
            // Runs once for every line Init found. With no lines, the loop checks nothing.
            for (int i = 0; i < comm.NumOfLines(); i++)
            {
                comm.LineIndex = i;
                LineDevCap cap = new LineDevCap();
                bool unknown = false, interactive = false, automated = false, datamodem = false, g3fax = false, tapi = false, voice = false, monitor = false, generate = false;
                string name = null;
                int rate = 0;
                Assert.Equal(0, comm.LineGetDevDetails(ref cap));
                Assert.Equal(0, comm.LineGetDevDetailsTypes(ref unknown, ref interactive, ref automated, ref datamodem, ref g3fax, ref tapi));
                Assert.Equal(0, comm.LineGetDevDetailsProps(ref name, ref rate, ref voice, ref monitor, ref generate));
                // The struct stores 16-bit flags, -1 for true and 0 for false. The bools are
                // mapped the same way before comparing, so datamodem true must match
                // MediaDatamodem -1.
                Assert.Equal(new short[] { cap.MediaUnknown, cap.MediaInteractivevoice, cap.MediaAutomatedvoice, cap.MediaDatamodem, cap.MediaG3fax, cap.TapiCapability, cap.Voice, cap.MonitorDigits, cap.GenerateDigits },
                    new[] { unknown, interactive, automated, datamodem, g3fax, tapi, voice, monitor, generate }.Select(b => b ? (short)-1 : (short)0));
                Assert.Equal(new object[] { cap.DeviceName, cap.MaxRate }, new object[] { name, rate });
            }
        }

        [Fact]
        public void HandlerChangesGoBackThroughTheRefArguments()
        {
            Hosted();
            comm.Error += (sender, e) => { e.lErrNumber = 1; e.sErrMessage = "handled"; };
            comm.CommEvent += (sender, e) => e.sMessage = "handled";
            // The multicaster is the sink the wrapper advises on the control. Calling it directly
            // stands in for the control raising its events.
            AxcCommEventMulticaster sink = new AxcCommEventMulticaster(comm);
            int number = ERROR_INVALID_PARAMETER;
            string message = "Invalid parameter";
            // The handlers change the event args, and the multicaster copies the changes back into
            // the ref arguments: 87 and "Invalid parameter" come back as 1 and "handled".
            sink.Error(ref number, ref message);
            Assert.Equal(new object[] { 1, "handled" }, new object[] { number, message });
            message = "OK";
            sink.CommEvent(ref message);
            Assert.Equal("handled", message);
        }
    }
}
