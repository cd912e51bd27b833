/*
 * Turns managed subscriptions to the control's Error and CommEvent events into COM
 * connection-point advisories. The first add finds the connection point in the container handed to
 * the constructor; every add then makes its own sink helper, advises it and keeps it, with its
 * cookie, in one list shared by both events. A remove unadvises the first sink holding an equal
 * delegate. Once the list is empty, it releases the point and clears the state, so the next add
 * starts again with Init. Adds, removes and cleanup all lock on the provider instance.
 */
using System;
using System.Threading;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
 
namespace SerialCommAX {
    sealed class __cComm_EventProvider : __cComm_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor; Init asks it for the connection point again whenever the
        /// point has been released.
        /// </summary>
        IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per successful add, in subscription order; it is null exactly when
        /// the connection point is.
        /// </summary>
        ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add and again after the last sink is removed or cleanup runs; the
        /// adds treat null as the signal to call Init.
        /// </summary>
        IConnectionPoint m_ConnectionPoint;
 
        /// <summary>
        /// Called only from the adds, under the lock, when no connection point is held; it starts
        /// the sink list afresh as an empty one.
        /// </summary>
        private void Init()
        {
            var eventInterfaceId = new Guid(new byte[] { 44,82,132,206,189,33,50,64,190,13,17,217,72,204,151,136 });
            m_ConnectionPointContainer.FindConnectionPoint(ref eventInterfaceId,out m_ConnectionPoint);
            m_aEventSinkHelpers =  new ArrayList();
        }
 
        /// <summary>
        /// Each call advises a new sink even if the same delegate is already subscribed, so that
        /// handler then runs once per add.
        /// </summary>
        public void add_Error(__cComm_ErrorEventHandler value)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __cComm_SinkHelper rcw = new __cComm_SinkHelper();
                int cookie = 0;
                // Advise hands the sink to the component and returns the cookie that Unadvise
                // needs later, which is why it is stored on the sink.
                m_ConnectionPoint.Advise(rcw,out cookie);
                rcw.m_dwCookie = cookie;
                rcw.m_ErrorDelegate = value;
                m_aEventSinkHelpers.Add(rcw);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
 
        /// <summary>
        /// Unsubscribes only the first sink whose error delegate equals value; a delegate never
        /// added, or a call before any add, leaves everything as it was.
        /// </summary>
        public void remove_Error(__cComm_ErrorEventHandler value)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; ++index)
                    {
                    __cComm_SinkHelper rcw = (__cComm_SinkHelper) m_aEventSinkHelpers[index];
                    // Sinks made by add_CommEvent hold a null error delegate and are passed over.
                    if (rcw.m_ErrorDelegate != null && rcw.m_ErrorDelegate.Equals(value))
                    {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(rcw.m_dwCookie);
                            // count was read before RemoveAt, so 1 means the list is now empty:
                            // the point is released, both fields reset, and the next add calls
                            // Init.
                            if (count <= 1)
                            {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                        break;
                    }
                }
            }
        }
            finally
            {
                Monitor.Exit(this);
            }
        }
 
        /// <summary>
        /// Same steps as add_Error, but the sink carries a CommEvent delegate; both kinds share one
        /// connection point and one list.
        /// </summary>
        public void add_CommEvent(__cComm_CommEventEventHandler value)
        {
            try
            {
                Monitor.Enter(this);
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __cComm_SinkHelper rcw = new __cComm_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(rcw,out cookie);
                rcw.m_dwCookie = cookie;
                rcw.m_CommEventDelegate = value;
                m_aEventSinkHelpers.Add(rcw);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
 
        /// <summary>
        /// Mirror of remove_Error for CommEvent delegates; the point is released only when no sink
        /// of either kind is left.
        /// </summary>
        public void remove_CommEvent(__cComm_CommEventEventHandler value)
        {
            try
            {
                Monitor.Enter(this);
                if (m_aEventSinkHelpers != null)
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; ++index)
                    {
                    __cComm_SinkHelper rcw = (__cComm_SinkHelper) m_aEventSinkHelpers[index];
                    if (rcw.m_CommEventDelegate != null && rcw.m_CommEventDelegate.Equals(value))
                    {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(rcw.m_dwCookie);
                            if (count <= 1)
                            {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                        break;
                    }
                }
            }
        }
            finally
            {
                Monitor.Exit(this);
            }
        }
 
        /// <summary>
        /// Explicit implementation of the event interface; += and -= through __cComm_Event end in
        /// the add and remove methods above.
        /// </summary>
        event __cComm_ErrorEventHandler __cComm_Event.Error
        {
            add { add_Error(value); }
            remove { remove_Error(value); }
        }

        event __cComm_CommEventEventHandler __cComm_Event.CommEvent
        {
            add { add_CommEvent(value); }
            remove { remove_CommEvent(value); }
        }

        /// <summary>
        /// Only a COM object's wrapper can be released; a connection point that is a managed
        /// object (a server in this process) is left to the garbage collector.
        /// </summary>
        private void ReleaseConnectionPoint()
        {
            if (Marshal.IsComObject(m_ConnectionPoint))
            {
                Marshal.ReleaseComObject(m_ConnectionPoint);
            }
        }

        public __cComm_EventProvider(object obj)
        {
            m_ConnectionPointContainer =  (IConnectionPointContainer)obj;
        }
 
        /// <summary>
        /// Runs the same cleanup as the finalizer, then suppresses finalization so it is not done a
        /// second time.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Under the lock, unadvises every sink's cookie and releases the connection point; a
        /// finalizer must not throw, so a failure is swallowed.
        /// </summary>
        ~__cComm_EventProvider()
        {
            Cleanup();
        }

        private void Cleanup()
        {
            try
            {
                Monitor.Enter(this);
                // With no connection point there is nothing to unadvise, so a second Cleanup, or
                // one after the last remove, does nothing.
                if (m_ConnectionPoint != null)
                {
                    foreach (__cComm_SinkHelper rcw in m_aEventSinkHelpers)
                    {
                        m_ConnectionPoint.Unadvise(rcw.m_dwCookie);
                    }
                    ReleaseConnectionPoint();
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
    }
}
