/*
 * Wraps the WaveTTS ActiveX control as a Windows Forms control built on AxHost. AttachInterfaces
 * stores the control's COM interface in ocx. CreateSink connects an AxcWaveTTSEventMulticaster to
 * the control's __cWaveTTS connection point, so COM events arrive at the multicaster. The
 * multicaster wraps each event's arguments in an event object and calls the matching internal
 * Raise method here, which invokes the public event. Afterwards it copies the object's fields back
 * into the ref parameters, so a handler can change the values the control gets back. Every
 * property and method throws InvalidActiveXStateException while ocx is null.
 */
namespace AxWaveTTS_ActiveX
{
	using System;
	using System.Runtime.InteropServices;
	using Microsoft.Win32;
	using System.Windows.Forms;
	using System.ComponentModel;
	using System.Runtime.CompilerServices;

	/// <summary>
	/// DefaultEvent makes Error the event the designer opens by default. The class ID here is the
	/// same value the constructor passes to the base class.
	/// </summary>
	[DefaultEvent("Error"), ClsidAttribute("{dd601830-73c2-47dd-811d-7bc62f9a4f7f}"), DesignTimeVisible(true)]
	public class AxcWaveTTS:
		AxHost
	{
		#region Class Data Members

		// reference to Com object
		private WaveTTS_ActiveX._cWaveTTS ocx = null;

		// object implementing __cWaveTTS to receive ActiveX events
		private AxcWaveTTSEventMulticaster eventMulticaster = null;

		// cookie returned from UCOMIConnectionPoint.Advise
		private AxHost.ConnectionPointCookie cookie;

		#region Event Handler Variables
		// Event Handler Variable Declarations
		private __cWaveTTS_FormatsEventHandler onFormatsEvent = null;
		private __cWaveTTS_WordEventHandler onWordEvent = null;
		private EventHandler onStartEvent = null;
		private EventHandler onDoneEvent = null;
		private __cWaveTTS_ErrorEventHandler onErrorEvent = null;
		#endregion

		#endregion

		/// <summary>
		/// Constructor
		/// </summary>
		public AxcWaveTTS() :
			base("dd601830-73c2-47dd-811d-7bc62f9a4f7f") // Class ID for control
		{}

		#region Control Creation Methods

		/// <summary>
		/// Creates the event sink helper and attaches that helper to the ActiveX control.
		/// </summary>
		protected override void CreateSink() 
		{
			try 
			{
				eventMulticaster = new AxcWaveTTSEventMulticaster(this);
				// Connecting the cookie is what makes the control's events reach the multicaster.
				// A failure is swallowed, so the control still works but fires no events, and
				// cookie stays null.
				cookie = new AxHost.ConnectionPointCookie(this.ocx, eventMulticaster, typeof(WaveTTS_ActiveX.__cWaveTTS));
			} 
			catch (Exception) 
			{
			}
		}

		/// <summary>
		/// Detaches the event sink helper from the ActiveX controls and releases it.
		/// </summary>
		protected override void DetachSink() 
		{
			try
			{
				// If CreateSink failed, cookie is null, and the NullReferenceException thrown here
				// is caught like any other error, so teardown still continues.
				this.cookie.Disconnect();
			}
			catch (Exception) 
			{}
		}

		/// <summary>
		/// Creates a managed wrapper around the ActiveX control and attaches that wrapper to the instance of the Managed class
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				// If GetOcx returns something that is not _cWaveTTS, the cast fails silently and
				// ocx stays null. All later calls then throw InvalidActiveXStateException.
				this.ocx = (WaveTTS_ActiveX._cWaveTTS)this.GetOcx();
			}
			catch(Exception) {}
		}
		#endregion

		#region Interface functions

		#region Property Accessors

		/// <summary>
		/// The DispId matches the control's dispatch member. Hidden serialization stops the
		/// designer from writing the value into generated code, where it would run before the
		/// control exists.
		/// </summary>
		[DispId(1745027114), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int Voice_Rate
		{
			get
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Voice_Rate", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.Voice_Rate;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Voice_Rate", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.Voice_Rate = value;
			}
		}

		[DispId(1745027113), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int Voice_Volume
		{
			get
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Voice_Volume", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.Voice_Volume;
			}
			set
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Voice_Volume", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.Voice_Volume = value;
			}
		}

		/// <summary>
		/// This property and the next three are write-only, and Browsable(false) keeps them out of
		/// the property grid, because the grid cannot read a value back.
		/// </summary>
		[DispId(1745027112), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public virtual WaveTTS_ActiveX.TTSFlags Voice_Flags
		{
			set
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Voice_Flags", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.Voice_Flags = value;
			}
		}

		[DispId(1745027111), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public virtual int Voice_Index
		{
			set
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Voice_Index", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.Voice_Index = value;
			}
		}

		[DispId(1745027110), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public virtual WaveTTS_ActiveX.VoiceFormats Voice_Format
		{
			set
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Voice_Format", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.Voice_Format = value;
			}
		}

		[DispId(1745027109), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public virtual int Voice_Output
		{
			set
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("Voice_Output", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.Voice_Output = value;
			}
		}

		/// <summary>
		/// Read-only state flags that are queried live from the control on each get.
		/// </summary>
		[DispId(1745027108), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool IsTTSPause
		{
			get
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("IsTTSPause", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.IsTTSPause ;
			}
		}

		[DispId(1745027107), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool IsTTSSpeaking
		{
			get
			{
				if (this.ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("IsTTSSpeaking", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.IsTTSSpeaking ;
			}
		}

		#endregion

		#region Event Delegates and Event Handlers

		// event firing delegates and handlers from the underlying OCX
		public event __cWaveTTS_FormatsEventHandler Formats
		{
			// Synchronized locks on this instance around add and remove, so concurrent subscribers
			// cannot overwrite each other's delegate combination. The same holds for the other
			// four events.
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{ 
				this.onFormatsEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{ 
				this.onFormatsEvent -= value;
			}
		}
		public event __cWaveTTS_WordEventHandler Word
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{ 
				this.onWordEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{ 
				this.onWordEvent -= value;
			}
		}
		public event EventHandler Start
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{ 
				this.onStartEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{ 
				this.onStartEvent -= value;
			}
		}
		public event EventHandler Done
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{ 
				this.onDoneEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{ 
				this.onDoneEvent -= value;
			}
		}
		public event __cWaveTTS_ErrorEventHandler Error
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{ 
				this.onErrorEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{ 
				this.onErrorEvent -= value;
			}
		}

		#endregion

		#region ActiveX Function Calls
		
		/// <summary>
		/// Overload without bDoEvents, which calls the control through reflection instead of the
		/// typed interface.
		/// </summary>
		public virtual int SpeakToWaveFile(string sText, string sFileName)
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SpeakToWaveFile", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// The interface method needs a third ref argument. Passing Missing.Value through
			// MethodInfo.Invoke leaves that argument out of the COM call, which a direct C# call
			// could not do.
			object[] p = new object[]{sText, sFileName, System.Reflection.Missing.Value};
			System.Type T;
			System.Reflection.MethodInfo m;
			T = typeof(WaveTTS_ActiveX._cWaveTTS);
			m = T.GetMethod("SpeakToWaveFile");
			// Invoke returns the boxed int result, and the cast unboxes it. An exception thrown by
			// the control arrives wrapped in TargetInvocationException.
			return (int)m.Invoke(this.ocx, p);
		}

		/// <summary>
		/// Passes bDoEvents by ref, so any value the control writes back is visible to the caller.
		/// </summary>
		public virtual int SpeakToWaveFile(string sText, string sFileName, ref bool bDoEvents)
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SpeakToWaveFile", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return this.ocx.SpeakToWaveFile(sText, sFileName, ref bDoEvents);
		}

		public virtual int SpeakPause()
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SpeakPause", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// Same reflection pattern as SpeakToWaveFile: the only argument, an optional ref bool,
			// is omitted with Missing.Value.
			object[] p = new object[]{System.Reflection.Missing.Value};
			System.Type T;
			System.Reflection.MethodInfo m;
			T = typeof(WaveTTS_ActiveX._cWaveTTS);
			m = T.GetMethod("SpeakPause");
			return (int)m.Invoke(this.ocx, p);
		}

		public virtual int SpeakPause(ref bool bVal)
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SpeakPause", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// The ref form lets the caller supply the flag and see any value the control returns
			// in it.
			return this.ocx.SpeakPause(ref bVal);
		}

		public virtual int SpeakStop()
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("SpeakStop", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return this.ocx.SpeakStop();
		}

		public virtual int Speak(string sText)
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("Speak", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return this.ocx.Speak(sText);
		}

		/// <summary>
		/// Returns the control's VBA.Collection unchanged. The same applies to GetVoices.
		/// </summary>
		public virtual VBA.Collection GetOutputs()
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetOutputs", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return this.ocx.GetOutputs();
		}

		public virtual int GetFormats()
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetFormats", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return this.ocx.GetFormats();
		}

		public virtual VBA.Collection GetVoices()
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetVoices", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return this.ocx.GetVoices();
		}

		public virtual int DeInit()
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DeInit", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return this.ocx.DeInit();
		}

		public virtual int Init()
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// Calls Init with its single optional argument omitted, through the same reflection
			// pattern as above.
			object[] p = new object[]{System.Reflection.Missing.Value};
			System.Type T;
			System.Reflection.MethodInfo m;
			T = typeof(WaveTTS_ActiveX._cWaveTTS);
			m = T.GetMethod("Init");
			return (int)m.Invoke(this.ocx, p);
		}

		public virtual int Init(string sKey)
		{
			if (this.ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return this.ocx.Init(sKey);
		}

		#endregion

		#endregion

		#region Event Raisers
		/// <summary>
		/// The Raise methods are internal so that only code in this assembly, such as the
		/// multicaster, can fire the events. Each one does nothing when no handler is attached.
		/// </summary>
		internal void RaiseOnFormats(object sender, __cWaveTTS_FormatsEvent e)
		{
			if (this.onFormatsEvent != null)
				this.onFormatsEvent(sender, e);
		}
		internal void RaiseOnWord(object sender, __cWaveTTS_WordEvent e)
		{
			if (this.onWordEvent != null)
				this.onWordEvent(sender, e);
		}
		internal void RaiseOnStart(object sender, EventArgs e)
		{
			if (this.onStartEvent != null)
				this.onStartEvent(sender, e);
		}
		internal void RaiseOnDone(object sender, EventArgs e)
		{
			if (this.onDoneEvent != null)
				this.onDoneEvent(sender, e);
		}
		internal void RaiseOnError(object sender, __cWaveTTS_ErrorEvent e)
		{
			if (this.onErrorEvent != null)
				this.onErrorEvent(sender, e);
		}
		#endregion
	}

	#region EventMulticaster class

	/// <summary>
	/// Delegates the events from the __cWaveTTS_Event to 
	/// AxcWaveTTS - makes the client sink look like the
	/// events are coming from the AxcWaveTTS (more .Net-like).
	/// </summary>
	public class AxcWaveTTSEventMulticaster:
		WaveTTS_ActiveX.__cWaveTTS
	{
		// reference to parent 
		private AxcWaveTTS parent;

		// constructor
		public AxcWaveTTSEventMulticaster(AxcWaveTTS parent)
		{
			this.parent = parent;
		}

		#region Declarations of event handlers	
		/// <summary>
		/// Handlers receive a mutable event object. Copying its fields back afterwards returns any
		/// handler changes through the ref parameters. For example, if a handler sets sFormatValue
		/// to 5, the control sees 5.
		/// </summary>
		public virtual void Formats(ref string sFormatName, ref int sFormatValue)
		{
			__cWaveTTS_FormatsEvent e = new __cWaveTTS_FormatsEvent(sFormatName, sFormatValue);
			parent.RaiseOnFormats(parent, e);
			sFormatName = e.sFormatName;
			sFormatValue = e.sFormatValue;
		}

		public virtual void Word(ref int position, ref int length)
		{
			// The values the control passes go into the object and come back out after handlers
			// run. If no handler changes them, the control gets the same position and length.
			__cWaveTTS_WordEvent e = new __cWaveTTS_WordEvent(position, length);
			parent.RaiseOnWord(parent, e);
			position = e.position;
			length = e.length;
		}

		/// <summary>
		/// Start and Done carry no data, so handlers get an empty EventArgs, with the parent
		/// control as sender.
		/// </summary>
		public virtual void Start()
		{
			EventArgs e = new System.EventArgs();
			parent.RaiseOnStart(parent, e);
		}

		public virtual void Done()
		{
			EventArgs e = new System.EventArgs();
			parent.RaiseOnDone(parent, e);
		}

		public virtual void Error(ref int lErrNum, ref string sErrDescription)
		{
			// Like Formats and Word, handlers may rewrite lErrNum or sErrDescription, and the new
			// values flow back to the control through the ref parameters.
			__cWaveTTS_ErrorEvent e = new __cWaveTTS_ErrorEvent(lErrNum, sErrDescription);
			parent.RaiseOnError(parent, e);
			lErrNum = e.lErrNum;
			sErrDescription = e.sErrDescription;
		}
		#endregion

	}	// end of class AxcWaveTTSEventMulticaster : WaveTTS_ActiveX.__cWaveTTS
	#endregion

	#region EventArg classes
	// The following classes are used to provide custom event data that some of
	// the events above require.  If an event below is not listed, either the
	// event does not provide extended data or the data type the event provides
	// is already a managed type.
	public class __cWaveTTS_FormatsEvent
	{
		// Properties for event
		public string sFormatName;
		/// <summary>
		/// The fields are public and writable because the multicaster reads them back after the
		/// handlers run.
		/// </summary>
		public int sFormatValue;

		// Constructor
		public __cWaveTTS_FormatsEvent(string sFormatName, int sFormatValue) 
		{
			this.sFormatName = sFormatName;
			this.sFormatValue = sFormatValue;
		}
	}
	public class __cWaveTTS_WordEvent
	{
		// Properties for event
		public int position;
		/// <summary>
		/// Both values come straight from the control's Word event, unchanged unless a handler
		/// edits them.
		/// </summary>
		public int length;

		// Constructor
		public __cWaveTTS_WordEvent(int position, int length) 
		{
			this.position = position;
			this.length = length;
		}
	}
	public class __cWaveTTS_ErrorEvent
	{
		// Properties for event
		public int lErrNum;
		/// <summary>
		/// The multicaster copies this field back into the control's ref argument, so a handler's
		/// edit reaches the control.
		/// </summary>
		public string sErrDescription;

		// Constructor
		public __cWaveTTS_ErrorEvent(int lErrNum, string sErrDescription) 
		{
			this.lErrNum = lErrNum;
			this.sErrDescription = sErrDescription;
		}
	}
	#endregion
}
