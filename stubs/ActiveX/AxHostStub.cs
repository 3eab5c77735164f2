// Stand-in for System.Windows.Forms.AxHost, which Mono cannot use: it hosts no ActiveX control
// (there is no COM here). It creates the stand-in component of this assembly whose [Guid] is the
// CLSID, and joins it to the wrapper as the real host does: AttachInterfaces, then CreateSink; on
// dispose DetachSink.
namespace ActiveXStubs
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Windows.Forms;

    public class AxHostStub : Control, ISupportInitialize
    {
        private readonly Guid clsid;
        private object ocx;

        protected AxHostStub(string clsid)
        {
            this.clsid = new Guid(clsid);
        }

        /// <summary>The saved state the designer code sets; the stand-ins keep none.</summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public AxHost.State OcxState { get; set; }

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

        private void CreateOcx()
        {
            if (ocx != null || IsDisposed)
            {
                return;
            }
            Type type = typeof(AxHostStub).Assembly.GetTypes().FirstOrDefault(t => t.IsClass && !t.IsAbstract && t.IsDefined(typeof(System.Runtime.InteropServices.GuidAttribute), false) && t.GUID == clsid);
            if (type == null)
            {
                throw new InvalidOperationException("No stand-in component for CLSID {" + clsid + "}");
            }
            ocx = Activator.CreateInstance(type);
            AttachInterfaces();
            CreateSink();
        }

        protected object GetOcx()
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

        protected override void Dispose(bool disposing)
        {
            if (disposing && ocx != null)
            {
                DetachSink();
                (ocx as IDisposable)?.Dispose();
                ocx = null;
            }
            base.Dispose(disposing);
        }

        [AttributeUsage(AttributeTargets.Class, Inherited = false)]
        public sealed class ClsidAttribute : Attribute
        {
            public ClsidAttribute(string clsid)
            {
                Value = clsid;
            }

            public string Value { get; }
        }

        public enum ActiveXInvokeKind
        {
            MethodInvoke,
            PropertyGet,
            PropertySet
        }

        public class InvalidActiveXStateException : Exception
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base("The ActiveX control is not ready for " + kind + " " + name + ".")
            {
            }
        }

        /// <summary>Registers a sink with a component's connection point until Disconnect.</summary>
        public class ConnectionPointCookie
        {
            private ComponentStub source;
            private readonly object sink;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                if (!eventInterface.IsInstanceOfType(sink))
                {
                    throw new InvalidCastException("The sink does not implement " + eventInterface.Name + ".");
                }
                this.source = (ComponentStub)source;
                this.sink = sink;
                this.source.Advise(sink);
            }

            public void Disconnect()
            {
                if (source != null)
                {
                    source.Unadvise(sink);
                    source = null;
                }
            }
        }
    }

    /// <summary>
    /// What the three component stand-ins share: their sinks, events raised on the UI thread after
    /// the call that caused them returns, and the trial licence.
    /// </summary>
    public abstract class ComponentStub : IDisposable
    {
        public const string TrialKey = "Trial Mode.";
        private readonly List<object> sinks = new List<object>();
        private readonly List<Timer> timers = new List<Timer>();

        /// <summary>True once Init has taken the trial key, until DeInit.</summary>
        protected bool Licensed { get; private set; }

        internal void Advise(object sink)
        {
            sinks.Add(sink);
        }

        internal void Unadvise(object sink)
        {
            sinks.Remove(sink);
        }

        /// <summary>The text of an error code from a component's table.</summary>
        protected static string ErrorText(Dictionary<int, string> texts, int code)
        {
            string text;
            return texts.TryGetValue(code, out text) ? text : "Unknown error " + code + ".";
        }

        /// <summary>
        /// An omitted key or the trial key starts the component; any other is refused. A key the
        /// wrappers omit through reflection arrives as Missing.Value, as COM would pass it.
        /// </summary>
        protected bool TakeKey(string key)
        {
            object given = key;
            Licensed = given == null || given is System.Reflection.Missing || key == TrialKey;
            return Licensed;
        }

        protected void EndLicence()
        {
            Licensed = false;
        }

        /// <summary>Calls each sink of type T now; callers run from After, on the UI thread.</summary>
        protected void Fire<T>(Action<T> raise)
        {
            foreach (T sink in sinks.OfType<T>().ToList())
            {
                raise(sink);
            }
        }

        /// <summary>Runs work on this (the UI) thread's message loop after ms milliseconds.</summary>
        protected void After(int ms, Action work)
        {
            Timer timer = new Timer { Interval = Math.Max(1, ms) };
            timer.Tick += (s, e) =>
            {
                timer.Stop();
                timers.Remove(timer);
                timer.Dispose();
                work();
            };
            timers.Add(timer);
            timer.Start();
        }

        /// <summary>Runs tick every ms milliseconds on the UI thread for as long as it returns true.</summary>
        protected void Every(int ms, Func<bool> tick)
        {
            After(ms, () =>
            {
                if (tick()) Every(ms, tick);
            });
        }

        public virtual void Dispose()
        {
            foreach (Timer timer in timers.ToList())
            {
                timer.Dispose();
            }
            timers.Clear();
            sinks.Clear();
        }
    }
}

namespace AxTAPI_Modem
{
    /// <summary>The ActiveX host stand-in as the telephony wrappers see it.</summary>
    public class AxHost : ActiveXStubs.AxHostStub
    {
        protected AxHost(string clsid) : base(clsid)
        {
        }
    }
}

namespace AxWAV_Player_Recorder
{
    /// <summary>The ActiveX host stand-in as the wave player/recorder wrapper sees it.</summary>
    public class AxHost : ActiveXStubs.AxHostStub
    {
        protected AxHost(string clsid) : base(clsid)
        {
        }
    }
}

namespace AxWaveTTS_ActiveX
{
    /// <summary>The ActiveX host stand-in as the text-to-speech wrapper sees it.</summary>
    public class AxHost : ActiveXStubs.AxHostStub
    {
        protected AxHost(string clsid) : base(clsid)
        {
        }
    }
}
