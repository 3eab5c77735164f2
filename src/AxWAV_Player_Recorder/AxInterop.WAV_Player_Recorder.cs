/*
 * Wraps an ActiveX wave play and record component as a Windows Forms control, passing properties
 * and method calls straight to the component's interface and returning its int codes, strings and
 * bools unchanged. AxHost drives setup: AttachInterfaces casts the created object to the typed
 * interface, then CreateSink connects an AxcWaveEventMulticaster to the component's event source,
 * and DetachSink disconnects it. Component events reach the multicaster, which wraps each one in
 * an EventArgs or __cWave_InMeterEvent and calls the wrapper's internal Raise methods. Those
 * methods invoke the handlers attached through the public events.
 */
namespace AxWAV_Player_Recorder
{
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// Windows Forms wrapper of the wave player/recorder control, with the members the programs
    /// call. Every member forwards to the component held in ocx.
    /// </summary>
    [DefaultEvent("DonePlayEvent"), AxHost.ClsidAttribute("{ccd8321c-9f12-4d95-8f2b-afc772f3f87b}"), DesignTimeVisibleAttribute(true)]
    public class AxcWave : AxHost
    {
        /// <summary>
        /// Null until AttachInterfaces succeeds; every member checks it and throws
        /// InvalidActiveXStateException before that.
        /// </summary>
        private WAV_Player_Recorder.cWave___v0 ocx;
        /// <summary>
        /// Created in CreateSink. It stays referenced here for as long as the connection made
        /// through the cookie lasts.
        /// </summary>
        private AxcWaveEventMulticaster eventMulticaster;
        /// <summary>
        /// Set only if CreateSink gets that far. If it stays null, the Disconnect call in
        /// DetachSink throws, and that call's catch block handles it.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Each field holds the combined handler list for one public event. Null means no handler
        /// is attached, and the Raise methods check for that before invoking.
        /// </summary>
        private System.EventHandler onDonePlayEvent;
        private System.EventHandler onDoneRecord;
        private __cWave_InMeterEventHandler onInMeter;

        /// <summary>
        /// The CLSID string matches the ClsidAttribute above, and AxHost uses it to create the
        /// component. The component must therefore be registered on the machine.
        /// </summary>
        public AxcWave() : base("ccd8321c-9f12-4d95-8f2b-afc772f3f87b")
        {
        }

        /// <summary>
        /// Hidden stops the designer from writing this value into generated form code, so it has to
        /// be set at run time after the control is created.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DispIdAttribute(1745027257)]
        public virtual bool CutSilence
        {
            get
            {
                // The exception's invoke kind, PropertyGet or PropertySet, records which accessor
                // was called before the component was attached.
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CutSilence", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CutSilence;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CutSilence", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CutSilence = value;
            }
        }

        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DispIdAttribute(1745027256)]
        public virtual int CutSilenceVal
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CutSilenceVal", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CutSilenceVal;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("CutSilenceVal", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CutSilenceVal = value;
            }
        }

        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DispIdAttribute(1745027255)]
        public virtual bool MeterIn
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("MeterIn", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MeterIn;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("MeterIn", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MeterIn = value;
            }
        }

        /// <summary>
        /// Synchronized locks the instance during add and remove, so concurrent subscriptions do
        /// not overwrite each other. Combine with a null field returns the new handler, and
        /// removing the last handler sets the field back to null.
        /// </summary>
        public event System.EventHandler DonePlayEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onDonePlayEvent = ((System.EventHandler)(System.Delegate.Combine(this.onDonePlayEvent, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDonePlayEvent = ((System.EventHandler)(System.Delegate.Remove(this.onDonePlayEvent, value)));
            }
        }

        public event System.EventHandler DoneRecord
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onDoneRecord = ((System.EventHandler)(System.Delegate.Combine(this.onDoneRecord, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDoneRecord = ((System.EventHandler)(System.Delegate.Remove(this.onDoneRecord, value)));
            }
        }

        /// <summary>
        /// Uses its own delegate type so that handlers receive the meter value instead of plain
        /// EventArgs.
        /// </summary>
        public event __cWave_InMeterEventHandler InMeter
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onInMeter = ((__cWave_InMeterEventHandler)(System.Delegate.Combine(this.onInMeter, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onInMeter = ((__cWave_InMeterEventHandler)(System.Delegate.Remove(this.onInMeter, value)));
            }
        }

        /// <summary>DispID: 1610809542</summary>
        public virtual int Init(string sKey)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The key string and the returned int pass through unchanged. This wrapper gives no
            // meaning to the result.
            return this.ocx.Init(sKey);
        }

        /// <summary>DispID: 1610809543</summary>
        public virtual int DeInit()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("DeInit", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DeInit();
        }

        /// <summary>DispID: 1610809533</summary>
        public virtual string WaveOutErrText(int lErrNum)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("WaveOutErrText", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The text comes straight from the component, and no mapping of the number happens
            // here.
            return this.ocx.WaveOutErrText(lErrNum);
        }

        /// <summary>DispID: 1610809552</summary>
        public virtual int PlayStart(string file, ref int deviceIndex, ref int bufferSize)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PlayStart", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // deviceIndex and bufferSize are passed by ref, so the component can write back into
            // the caller's variables. Callers should read them after the call rather than assume
            // their input values survived.
            return this.ocx.PlayStart(file, ref deviceIndex, ref bufferSize);
        }

        /// <summary>DispID: 1610809550</summary>
        public virtual int PlayStop()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PlayStop", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PlayStop();
        }

        /// <summary>DispID: 1610809534</summary>
        public virtual int PlayPause()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PlayPause", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PlayPause();
        }

        /// <summary>DispID: 1610809535</summary>
        public virtual int PlayUnPause()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PlayUnPause", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PlayUnPause();
        }

        /// <summary>DispID: 1610809567</summary>
        public virtual bool IsPlaying()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("IsPlaying", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsPlaying();
        }

        /// <summary>DispID: 1610809558</summary>
        public virtual int GetPositionSlider()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetPositionSlider", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetPositionSlider();
        }

        /// <summary>DispID: 1610809564</summary>
        public virtual int GetPositionSeconds()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetPositionSeconds", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetPositionSeconds();
        }

        /// <summary>DispID: 1610809566</summary>
        public virtual string GetSecondsAsTimeString(ref int seconds)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetSecondsAsTimeString", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // seconds is passed by ref, so its value after the call is whatever the component
            // leaves in it.
            return this.ocx.GetSecondsAsTimeString(ref seconds);
        }

        /// <summary>DispID: 1610809584</summary>
        public virtual int GetDetailsWaveFile(string waveFile, ref WAV_Player_Recorder.WaveFileDetails waveFileDetailsType)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetDetailsWaveFile", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The details struct is passed by ref for the component to fill. Its managed layout
            // has to match what the component writes.
            return this.ocx.GetDetailsWaveFile(waveFile, ref waveFileDetailsType);
        }

        /// <summary>DispID: 1610809570</summary>
        public virtual int RecordStart(int deviceIndex, string sFileName, ref WAV_Player_Recorder.WaveFormat inputFormat, ref int bufferSize)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("RecordStart", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // inputFormat and bufferSize are ref, so the format and buffer size actually used can
            // come back in the caller's variables.
            return this.ocx.RecordStart(deviceIndex, sFileName, ref inputFormat, ref bufferSize);
        }

        /// <summary>DispID: 1610809571</summary>
        public virtual int RecordStop()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("RecordStop", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.RecordStop();
        }

        /// <summary>DispID: 1610809536</summary>
        public virtual int RecordPause()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("RecordPause", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.RecordPause();
        }

        /// <summary>DispID: 1610809537</summary>
        public virtual int RecordUnPause()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("RecordUnPause", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.RecordUnPause();
        }

        /// <summary>DispID: 1610809539</summary>
        public virtual bool IsPausedIn()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("IsPausedIn", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsPausedIn();
        }

        /// <summary>DispID: 1610809556</summary>
        public virtual int PreScreenOpen(ref WAV_Player_Recorder.WaveFormat waveFormatPreScreen, int toDeviceIndex)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PreScreenOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The format struct is passed by ref, so the component can change it during the call.
            return this.ocx.PreScreenOpen(ref waveFormatPreScreen, toDeviceIndex);
        }

        /// <summary>DispID: 1610809555</summary>
        public virtual int PreScreenClose()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PreScreenClose", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PreScreenClose();
        }

        protected override void CreateSink()
        {
            // Any failure is reported only through Debug.Fail, which does nothing unless DEBUG is
            // defined. The control then runs with no connection, and none of its events fire.
            try
            {
                this.eventMulticaster = new AxcWaveEventMulticaster(this);
                // Looks up the component's connection point for the __cWave source interface and
                // registers the multicaster with it, which is why the multicaster must implement
                // __cWave.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(WAV_Player_Recorder.__cWave));
            }
            catch (System.Exception e)
            {
                Debug.Fail(("CreateSink() threw an exception: " + e.Message));
            }
        }

        protected override void DetachSink()
        {
            try
            {
                // Unregisters the multicaster so the component stops calling into it when the
                // control is torn down.
                this.cookie.Disconnect();
            }
            catch (System.Exception e)
            {
                Debug.Fail(("DetachSink() threw an exception: " + e.Message));
            }
        }

        protected override void AttachInterfaces()
        {
            try
            {
                // If the object does not implement cWave___v0, the cast throws and ocx stays null.
                // Every member then throws InvalidActiveXStateException.
                this.ocx = ((WAV_Player_Recorder.cWave___v0)(this.GetOcx()));
            }
            catch (System.Exception e)
            {
                Debug.Fail(("AttachInterfaces() threw an exception: " + e.Message));
            }
        }

        /// <summary>
        /// Called by the multicaster with the wrapper as sender. An exception thrown by a handler
        /// propagates back out through the multicaster method that made the call.
        /// </summary>
        internal void RaiseOnDonePlayEvent(object sender, System.EventArgs e)
        {
            if ((this.onDonePlayEvent != null))
            {
                this.onDonePlayEvent(sender, e);
            }
        }

        /// <summary>
        /// Same pattern as RaiseOnDonePlayEvent, for the DoneRecord event.
        /// </summary>
        internal void RaiseOnDoneRecord(object sender, System.EventArgs e)
        {
            if ((this.onDoneRecord != null))
            {
                this.onDoneRecord(sender, e);
            }
        }

        /// <summary>
        /// Passes the multicaster's __cWave_InMeterEvent object on to the handlers as it is.
        /// </summary>
        internal void RaiseOnInMeter(object sender, __cWave_InMeterEvent e)
        {
            if ((this.onInMeter != null))
            {
                this.onInMeter(sender, e);
            }
        }
    }

    /// <summary>
    /// Carries the input level of the InMeter event, 0 to 100.
    /// </summary>
    public class __cWave_InMeterEvent
    {
        /// <summary>
        /// A public mutable field, stored exactly as given. Nothing here clamps the value, and any
        /// handler can change it before later handlers see it.
        /// </summary>
        public int meter;

        public __cWave_InMeterEvent(int meter)
        {
            this.meter = meter;
        }
    }

    /// <summary>
    /// Implements the control's source interface and raises each event on the wrapper, with the
    /// wrapper as sender.
    /// </summary>
    public class AxcWaveEventMulticaster : WAV_Player_Recorder.__cWave
    {
        /// <summary>
        /// Set once by the constructor. Every event is forwarded to this wrapper instance.
        /// </summary>
        private AxcWave parent;

        public AxcWaveEventMulticaster(AxcWave parent)
        {
            this.parent = parent;
        }

        public virtual void DonePlay()
        {
            // The component's DonePlay callback maps to the wrapper event named DonePlayEvent, not
            // DonePlay. A new, empty EventArgs is made on each call.
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnDonePlayEvent(parent, e);
        }

        public virtual void DoneRecord()
        {
            System.EventArgs e = new System.EventArgs();
            // The wrapper's DoneRecord event shares this callback's name, with no suffix.
            this.parent.RaiseOnDoneRecord(parent, e);
        }

        public virtual void InMeter(int meter)
        {
            // Wraps the raw int in a new event object for each call, so handlers never share an
            // instance between callbacks.
            __cWave_InMeterEvent e = new __cWave_InMeterEvent(meter);
            this.parent.RaiseOnInMeter(parent, e);
        }
    }

    /// <summary>
    /// The handler signature for InMeter, with the meter value delivered inside the event object.
    /// </summary>
    public delegate void __cWave_InMeterEventHandler(object sender, __cWave_InMeterEvent e);
}
