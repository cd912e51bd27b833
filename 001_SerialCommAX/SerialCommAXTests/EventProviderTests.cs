/*
 * Tests the event provider behind the control's Error and CommEvent events. Subscriptions are
 * added and removed through the control, and Error is provoked by writing while no port is open,
 * which fails with ERROR_INVALID_HANDLE. The handlers First and Second count their calls, and
 * RaiseError zeroes both counters before each write, so every assertion counts the calls from one
 * failing write. xUnit builds a new instance for each test, so each test starts with a fresh
 * control and zeroed counters. One test also opens COM3 against the Modem helper to see CommEvent
 * deliver the modem's reply.
 */
using System;
using System.Runtime.InteropServices;
using SerialCommAX.Stubs;
using Xunit;

namespace SerialCommAX.Tests
{
    /// <summary>
    /// __cComm_EventProvider on the control object, through its events as a direct caller uses
    /// them: the control hands each add and remove to the provider.
    /// </summary>
    public class EventProviderTests
    {
        /// <summary>
        /// Win32 code the control reports when an operation needs a port and none is open.
        /// </summary>
        const int ERROR_INVALID_HANDLE = 6;
        /// <summary>
        /// Typed as cComm, so += and -= go through the interface's events, which the control hands
        /// to its provider.
        /// </summary>
        readonly cComm control = new SerialCommControl();
        int firstCalls;
        int secondCalls;

        void First(ref int lErrNumber, ref string sErrMessage)
        {
            firstCalls++;
        }

        void Second(ref int lErrNumber, ref string sErrMessage)
        {
            secondCalls++;
        }

        /// <summary>
        /// A write with no port open fails and raises Error once on every advised sink.
        /// </summary>
        void RaiseError()
        {
            // Both counters are zeroed here, so each assertion counts only the calls made by this
            // one write.
            firstCalls = secondCalls = 0;
            control.CommWrite("AT\r");
        }

        [Fact]
        public void AddedHandlersGetBothEvents()
        {
            int number = 0;
            string message = null;
            string received = "";
            // This handler runs synchronously, so number and message are already set when
            // CommWrite returns below.
            control.Error += (ref int n, ref string m) => { number = n; message = m; };
            // CommEvent can arrive on another thread than the test's, from the port's reader or
            // through a posted callback, so received is read and written under a lock on the
            // control.
            control.CommEvent += (ref string m) => { lock (control) received += m; };
            control.CommWrite("AT\r");
            Assert.Equal(ERROR_INVALID_HANDLE, number);
            Assert.Equal(control.GetSystemMessage(ERROR_INVALID_HANDLE), message);
            // Inside this block COM3 leads to the Modem helper's terminal. The reply may come in
            // several pieces, so the wait checks the accumulated text for OK rather than one
            // event.
            using (new Modem())
            {
                Assert.Equal(0, control.CommOpen("COM3", "baud=9600 parity=N data=8 stop=1"));
                control.CommWrite("AT\r");
                Modem.WaitFor(() => { lock (control) return received.Contains("OK"); });
                // Closed inside the using, so the port is shut before the modem process is killed
                // and its link deleted.
                control.CommClose();
            }
        }

        [Fact]
        public void EachRemovalTakesOneMatchingSubscription()
        {
            // Removing a handler that was never added changes nothing and does not throw. The same
            // holds for the new lambda below, which matches no subscription.
            control.Error -= First;
            // Adding First twice gives two subscriptions, so one failing write calls it twice:
            // counts 2 and 1.
            control.Error += First;
            control.Error += First;
            control.Error += Second;
            control.Error -= (ref int n, ref string m) => { };
            RaiseError();
            Assert.Equal(new[] { 2, 1 }, new[] { firstCalls, secondCalls });
            // One -= removes only one of First's two subscriptions, so the counts go from 2,1 to
            // 1,1.
            control.Error -= First;
            RaiseError();
            Assert.Equal(new[] { 1, 1 }, new[] { firstCalls, secondCalls });
            control.Error -= Second;
            RaiseError();
            Assert.Equal(new[] { 1, 0 }, new[] { firstCalls, secondCalls });
        }

        [Fact]
        public void AfterTheLastRemovalAnAddConnectsAgain()
        {
            __cComm_CommEventEventHandler received = (ref string m) => { };
            control.Error += First;
            control.CommEvent += received;
            // After these two removals neither event has a handler left. The adds that follow must
            // still reach the control, or the write below would call nobody.
            control.Error -= First;
            control.CommEvent -= received;
            control.Error += Second;
            // Second is added and removed again, so only First, added last, is called: counts 1
            // and 0.
            control.Error -= Second;
            control.Error += First;
            RaiseError();
            Assert.Equal(new[] { 1, 0 }, new[] { firstCalls, secondCalls });
        }

        [Fact]
        public void DisposeDetachesEverySink()
        {
            // A second provider is built the way the control builds its own: the type named by
            // __cComm_Event's ComEventInterface attribute, constructed on the control. It is
            // separate from the control's provider.
            ComEventInterfaceAttribute events = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(__cComm_Event), typeof(ComEventInterfaceAttribute));
            __cComm_Event provider = (__cComm_Event)Activator.CreateInstance(events.EventProvider, control);
            provider.Error += First;
            provider.Error += Second;
            ((IDisposable)provider).Dispose();
            // Disposing the provider must unadvise both handlers, so the failing write reaches
            // neither: counts 0 and 0.
            RaiseError();
            Assert.Equal(new[] { 0, 0 }, new[] { firstCalls, secondCalls });
        }
    }
}
