using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;

namespace AxSerialCommAX
{
    /// <summary>
    /// Stand-in for System.Windows.Forms.AxHost, which hosts no ActiveX control under Mono on Linux
    /// (its CreateHandle throws). AxcComm, in this namespace, binds to this class. EndInit or the
    /// handle's creation makes the control once, from the class of this assembly whose Guid is the
    /// CLSID, then calls AttachInterfaces and CreateSink; disposing calls DetachSink.
    /// </summary>
    public class AxHost : Control, ISupportInitialize
    {
        private readonly Guid clsid;
        private object ocx;

        protected AxHost(string clsid)
        {
            this.clsid = new Guid(clsid);
        }

        public System.Windows.Forms.AxHost.State OcxState { get; set; }

        public object GetOcx()
        {
            return ocx;
        }

        protected virtual void AttachInterfaces()
        {
        }

        protected virtual void CreateSink()
        {
        }

        protected virtual void DetachSink()
        {
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            CreateOcx();
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            CreateOcx();
            base.OnHandleCreated(e);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && ocx != null)
            {
                DetachSink();
            }
            base.Dispose(disposing);
        }

        private void CreateOcx()
        {
            if (ocx == null)
            {
                ocx = Activator.CreateInstance(typeof(AxHost).Assembly.GetTypes().First(t => t.IsClass && t.GUID == clsid));
                AttachInterfaces();
                CreateSink();
            }
        }

        public enum ActiveXInvokeKind
        {
            MethodInvoke,
            PropertyGet,
            PropertySet
        }

        /// <summary>
        /// Derives from the Windows Forms exception, so a host that catches that one catches this.
        /// </summary>
        public class InvalidActiveXStateException : System.Windows.Forms.AxHost.InvalidActiveXStateException
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base(name, (System.Windows.Forms.AxHost.ActiveXInvokeKind)kind)
            {
            }
        }

        /// <summary>
        /// Marks the wrapper's CLSID; the control is made from the one given to the constructor.
        /// </summary>
        [AttributeUsage(AttributeTargets.Class)]
        public sealed class ClsidAttribute : Attribute
        {
            public ClsidAttribute(string clsid)
            {
            }
        }

        /// <summary>
        /// Advises the sink on the source's connection point for the event interface.
        /// </summary>
        public class ConnectionPointCookie
        {
            private readonly IConnectionPoint connectionPoint;
            private readonly int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                Guid iid = eventInterface.GUID;
                ((IConnectionPointContainer)source).FindConnectionPoint(ref iid, out connectionPoint);
                connectionPoint.Advise(sink, out cookie);
            }

            public void Disconnect()
            {
                connectionPoint.Unadvise(cookie);
            }
        }
    }
}
