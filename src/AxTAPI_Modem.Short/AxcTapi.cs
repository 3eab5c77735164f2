/*
 * Wraps a COM control of type TAPI_Modem._cTapi in a Windows Forms AxHost so it can be placed on a
 * form and called from .NET code. AxHost creates the control from the class id, AttachInterfaces
 * stores the control's interface in ocx, and CreateSink connects an event sink to the control's
 * __cTapi connection point. Each property and method checks that ocx is set and then forwards the
 * call unchanged, returning the control's own result. Events travel the other way through the
 * internal RaiseOn methods, which fire the matching public events. The small classes at the end
 * carry those events' data.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Reflection;

namespace AxTAPI_Modem
{
	/// <summary>
	/// The same class id is passed to the base constructor, which is the value AxHost uses to
	/// create the control, so keep the two strings equal. DefaultEvent makes the designer wire
	/// ProcNumber when the control is double-clicked.
	/// </summary>
	[AxHost.ClsidAttribute("{6eb7780e-2459-4346-b7a8-c510a1c3fede}")]
	[DefaultEvent("ProcNumber")]
	[DesignTimeVisibleAttribute(true)]
	public class AxcTapi : AxHost
	{
		/// <summary>
		/// Interface of the live control. It is null until AttachInterfaces succeeds, and every
		/// forwarding member below throws InvalidActiveXStateException while it is null.
		/// </summary>
		private TAPI_Modem._cTapi ocx;
		/// <summary>
		/// Sink object built in CreateSink with a reference back to this host, so it can reach the
		/// RaiseOn methods.
		/// </summary>
		private AxcTapiEventMulticaster eventMulticaster;
		/// <summary>
		/// Handle for the link between the sink and the control. DetachSink uses it to disconnect,
		/// and it stays null if CreateSink failed before creating it.
		/// </summary>
		private AxHost.ConnectionPointCookie cookie;

		public AxcTapi() : base("6eb7780e-2459-4346-b7a8-c510a1c3fede")
		{
		}
			/// <summary>
			/// Hidden serialization stops the designer from writing this value into form code, so
			/// it is only set at run time, once the control exists. Both accessors forward to the
			/// control under the dispatch id given here and throw if ocx is null.
			/// </summary>
			[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
			[DispId(0x680300D4)]
		public virtual int LineIndex
		{
			get
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LineIndex", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LineIndex;
			}
			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LineIndex", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LineIndex = value;
			}
	
		}
			/// <summary>
			/// Same pattern as LineIndex, forwarding to the control's PhoneIndex under its own
			/// dispatch id.
			/// </summary>
			[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
			[DispId(0x680300D3)]
		public virtual int PhoneIndex
		{
			get
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("PhoneIndex", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.PhoneIndex;
			}
			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("PhoneIndex", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.PhoneIndex = value;
			}
	
		}
		/// <summary>
		/// Public events raised through the RaiseOn methods below. Four of them carry the custom
		/// argument classes defined at the end of the file, and the other six use plain EventArgs.
		/// </summary>
		public event __cTapi_ProcNumberEventHandler ProcNumber;
		public event EventHandler Dialing;
		public event EventHandler IncomingCall;
		public event __cTapi_RingEventHandler Ring;
		public event EventHandler Connected;
		public event __cTapi_CallerIDEventHandler CallerID;
		public event __cTapi_MonitorDigitEventHandler MonitorDigit;
		public event EventHandler DoneGenerateDigits;
		public event EventHandler Disconnected;
		public event EventHandler Idle;
		/// <summary>
		/// The methods from here on share one pattern: when ocx is null, throw
		/// InvalidActiveXStateException naming the method; otherwise return the control's result as
		/// is. No argument or result is checked or translated in this class, and only the
		/// parameterless Init adds steps of its own.
		/// </summary>
		public virtual int lineUnhold()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("lineUnhold", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.lineUnhold();
		}
		/// <summary>
		/// The X form takes the media mode as a raw int, while LineHandoff below takes the
		/// LINEMEDIAMODE enum. Both pass the file name and mode straight to the control. The other
		/// X and non-X pairs in this class split the same way.
		/// </summary>
		public virtual int LineHandoffX(string lpszFileName, int dwMediaMode)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineHandoffX", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineHandoffX(lpszFileName, dwMediaMode);
		}
		public virtual int LineHandoff(string lpszFileName, TAPI_Modem.LINEMEDIAMODE dwMediaMode)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineHandoff", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineHandoff(lpszFileName, dwMediaMode);
		}
		public virtual int PhoneInitialize()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("PhoneInitialize", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.PhoneInitialize();
		}
		public virtual int NumOfPhones()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("NumOfPhones", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.NumOfPhones();
		}
		public virtual int PhoneOpen()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("PhoneOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.PhoneOpen();
		}
		public virtual int PhoneClose()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("PhoneClose", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.PhoneClose();
		}
		public virtual bool IsPhoneOpen()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("IsPhoneOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.IsPhoneOpen();
		}
		public virtual int PhoneShutdown()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("PhoneShutdown", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.PhoneShutdown();
		}
		public virtual int PhoneSetHookSwitchX(int dwHookSwitchDevs, int dwHookSwitchMode)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("PhoneSetHookSwitchX", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.PhoneSetHookSwitchX(dwHookSwitchDevs, dwHookSwitchMode);
		}
		public virtual int PhoneSetHookSwitch(TAPI_Modem.PHONEHOOKSWITCHDEV dwHookSwitchDevs, TAPI_Modem.PHONEHOOKSWITCHMODE dwHookSwitchMode)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("PhoneSetHookSwitch", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.PhoneSetHookSwitch(dwHookSwitchDevs, dwHookSwitchMode);
		}
		public virtual bool CloseOpenedHandle(int lHandle)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("CloseOpenedHandle", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.CloseOpenedHandle(lHandle);
		}
		/// <summary>
		/// Asks the control for the text it holds for errorNumber. The mapping from number to text
		/// lives entirely in the control.
		/// </summary>
		public virtual string GetTapiStrError(int errorNumber)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("GetTapiStrError", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.GetTapiStrError(errorNumber);
		}
		public virtual string GetCountryCode()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("GetCountryCode", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.GetCountryCode();
		}
		public virtual string GetCityCode()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("GetCityCode", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.GetCityCode();
		}
		/// <summary>
		/// Looks up Init on the _cTapi interface type and invokes it on ocx with a one-element
		/// string argument array, then unboxes the returned object to int. Because the call goes
		/// through reflection, an exception thrown by the control reaches the caller wrapped in
		/// TargetInvocationException. The Init(string) overload below raises such exceptions
		/// directly instead.
		/// </summary>
		public virtual int Init()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
			Object[] args = new Object[] {""};
			Type myType = typeof(TAPI_Modem._cTapi);
			MethodInfo initMethod = myType.GetMethod("Init");
			// The cast throws InvalidCastException if the invoked method returns anything other
			// than a boxed int.
			return (int)initMethod.Invoke(ocx, args);
		}
		public virtual int Init(string sKey)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.Init(sKey);
		}
		public virtual int DeInit()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("DeInit", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.DeInit();
		}
		public virtual int NumOfLines()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("NumOfLines", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.NumOfLines();
		}
		public virtual int LineInitialize()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineInitialize", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineInitialize();
		}
		public virtual int LineDrop()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineDrop", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineDrop();
		}
		public virtual int LineAnswer()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineAnswer", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineAnswer();
		}
		public virtual int LineMakeCall(string number)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineMakeCall", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineMakeCall(number);
		}
		public virtual int LineOpenX(int callPrivilege, int mediaMode)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineOpenX", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineOpenX(callPrivilege, mediaMode);
		}
		public virtual int LineOpen(TAPI_Modem.LINECALLPRIVILEGE callPrivilege, TAPI_Modem.LINEMEDIAMODE mediaMode)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineOpen(callPrivilege, mediaMode);
		}
		public virtual int LineGenerateDigits(string digits)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineGenerateDigits", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineGenerateDigits(digits);
		}
		public virtual int LineShutdown()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineShutdown", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineShutdown();
		}
		public virtual int LineClose()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineClose", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineClose();
		}
		public virtual string LineTranslateDialog()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineTranslateDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineTranslateDialog();
		}
		public virtual int LineConfigDialog(int lineIndex)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineConfigDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineConfigDialog(lineIndex);
		}
		public virtual int LineMonitorDigits(bool status)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineMonitorDigits", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineMonitorDigits(status);
		}
		/// <summary>
		/// Every flag is passed by ref, so after the call the caller's variables hold whatever the
		/// control wrote into them. The int return is separate from those outputs.
		/// </summary>
		public virtual int LineGetDevDetailsTypes(ref bool mediaUnknown, ref bool mediaInteractivevoice, ref bool mediaAutomatedvoice, ref bool mediaDatamodem, ref bool mediaG3fax, ref bool tapiCapability)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineGetDevDetailsTypes", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineGetDevDetailsTypes(ref mediaUnknown, ref mediaInteractivevoice, ref mediaAutomatedvoice, ref mediaDatamodem, ref mediaG3fax, ref tapiCapability);
		}
		/// <summary>
		/// Same ref pattern: deviceName, maxRate and the three flags come back filled by the
		/// control, alongside the int result.
		/// </summary>
		public virtual int LineGetDevDetailsProps(ref string deviceName, ref int maxRate, ref bool voice, ref bool monitorDigits, ref bool generateDigits)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineGetDevDetailsProps", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineGetDevDetailsProps(ref deviceName, ref maxRate, ref voice, ref monitorDigits, ref generateDigits);
		}
		/// <summary>
		/// deviceType is passed by ref, so if the control replaces or changes it, the caller's
		/// variable sees the change.
		/// </summary>
		public virtual int LineGetDevDetails(ref TAPI_Modem.LineDevCap deviceType)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineGetDevDetails", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineGetDevDetails(ref deviceType);
		}
		/// <summary>
		/// The X form takes the device class as an int, while lineGetID below takes the DEVICECLASS
		/// enum. Both return the control's int unchanged.
		/// </summary>
		public virtual int lineGetIDX(int lDeviceClass)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("lineGetIDX", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.lineGetIDX(lDeviceClass);
		}
		public virtual int lineGetID(TAPI_Modem.DEVICECLASS lDeviceClass)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("lineGetID", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.lineGetID(lDeviceClass);
		}
		public virtual bool IsLineOpen()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("IsLineOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.IsLineOpen();
		}
		public virtual bool LineIsConnected()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineIsConnected", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineIsConnected();
		}
		public virtual int LineSetTerminalX(int dwSelect, int dwTerminalModes)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineSetTerminalX", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineSetTerminalX(dwSelect, dwTerminalModes);
		}
		public virtual int LineSetTerminal(TAPI_Modem.LINECALLSELECT dwSelect, TAPI_Modem.LINETERMMODE dwTerminalModes)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineSetTerminal", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineSetTerminal(dwSelect, dwTerminalModes);
		}
		public virtual int LineSetCallPrivilegeX(int callPrivilege)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineSetCallPrivilegeX", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineSetCallPrivilegeX(callPrivilege);
		}
		public virtual int LineSetCallPrivilege(TAPI_Modem.LINECALLPRIVILEGE callPrivilege)
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("LineSetCallPrivilege", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.LineSetCallPrivilege(callPrivilege);
		}
		public virtual int lineHold()
		{
			if( ocx == null )
				throw new AxHost.InvalidActiveXStateException("lineHold", AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.lineHold();
		}
	

		/// <summary>
		/// AxHost calls this after AttachInterfaces, so ocx is already set here when attachment
		/// worked. The sink is registered on the control's __cTapi connection point. If either step
		/// throws, the exception is caught and dropped: cookie stays null and no control events
		/// reach the public events.
		/// </summary>
		protected override void CreateSink()
		{
			try 
			{
				eventMulticaster = new AxcTapiEventMulticaster(this);
				// Passing typeof(__cTapi) selects the connection point for that event interface.
				// The sink must implement it, or the constructor throws and the catch below
				// handles it.
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(TAPI_Modem.__cTapi));
			}
			catch( System.Exception )
			{
			}
		}
		/// <summary>
		/// Disconnects the sink from the control when AxHost tears it down. If CreateSink never
		/// produced a cookie, the resulting exception is caught here, so detaching does not throw.
		/// </summary>
		protected override void DetachSink()
		{
			try 
			{
				cookie.Disconnect();
			}
			catch( System.Exception )
			{
			}
		}
		/// <summary>
		/// Casts the object returned by GetOcx to the _cTapi interface and keeps it in ocx. A
		/// failed cast is caught, which leaves ocx null, so later calls report
		/// InvalidActiveXStateException instead of failing here.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try 
			{
				ocx = (TAPI_Modem._cTapi)GetOcx();
			}
			catch( System.Exception )
			{
			}
		}

		/// <summary>
		/// The RaiseOn methods are internal, so only code inside this assembly can fire the public
		/// events. Each one passes sender and the argument object through unchanged and does
		/// nothing when no handler is subscribed.
		/// </summary>
		internal void RaiseOnProcNumber(object sender, __cTapi_ProcNumberEvent e)
		{
			if( ProcNumber != null )
				ProcNumber(sender, e);
		
		}
		internal void RaiseOnDialing(object sender, EventArgs e)
		{
			if( Dialing != null )
				Dialing(sender, e);
		
		}
		internal void RaiseOnIncomingCall(object sender, EventArgs e)
		{
			if( IncomingCall != null )
				IncomingCall(sender, e);
		
		}
		internal void RaiseOnRing(object sender, __cTapi_RingEvent e)
		{
			if( Ring != null )
				Ring(sender, e);
		
		}
		internal void RaiseOnConnected(object sender, EventArgs e)
		{
			if( Connected != null )
				Connected(sender, e);
		
		}
		internal void RaiseOnCallerID(object sender, __cTapi_CallerIDEvent e)
		{
			if( CallerID != null )
				CallerID(sender, e);
		
		}
		internal void RaiseOnMonitorDigit(object sender, __cTapi_MonitorDigitEvent e)
		{
			if( MonitorDigit != null )
				MonitorDigit(sender, e);
		
		}
		internal void RaiseOnDoneGenerateDigits(object sender, EventArgs e)
		{
			if( DoneGenerateDigits != null )
				DoneGenerateDigits(sender, e);
		
		}
		internal void RaiseOnDisconnected(object sender, EventArgs e)
		{
			if( Disconnected != null )
				Disconnected(sender, e);
		}

		internal void RaiseOnIdle(object sender, EventArgs e)
		{
			if( Idle != null )
				Idle(sender, e);		
		}
	}

	/// <summary>
	/// Delegate and data for ProcNumber. The two public fields are set once by the constructor and
	/// can be read or overwritten by handlers.
	/// </summary>
	public delegate void __cTapi_ProcNumberEventHandler(object sender, __cTapi_ProcNumberEvent e);
	public class __cTapi_ProcNumberEvent
	{
		public int procNumber;
		public int resultNumber;
		public __cTapi_ProcNumberEvent(int procNumber, int resultNumber)
		{
			this.procNumber = procNumber;
			this.resultNumber = resultNumber;
		}
	}

	/// <summary>
	/// Delegate and data for Ring. ringNumber holds the int given to the constructor.
	/// </summary>
	public delegate void __cTapi_RingEventHandler(object sender, __cTapi_RingEvent e);
	public class __cTapi_RingEvent
	{
		public int ringNumber;
		public __cTapi_RingEvent(int ringNumber)
		{
			this.ringNumber = ringNumber;
		}
	}

	/// <summary>
	/// Delegate and data for CallerID. Both strings are stored exactly as passed, so handlers
	/// should be ready for null or empty values.
	/// </summary>
	public delegate void __cTapi_CallerIDEventHandler(object sender, __cTapi_CallerIDEvent e);
	public class __cTapi_CallerIDEvent
	{
		public string callerName;
		public string callerNumber;
		public __cTapi_CallerIDEvent(string callerName, string callerNumber)
		{
			this.callerName = callerName;
			this.callerNumber = callerNumber;
		}
	}

	/// <summary>
	/// Delegate and data for MonitorDigit. The digit is kept as a string rather than a char,
	/// exactly as passed to the constructor.
	/// </summary>
	public delegate void __cTapi_MonitorDigitEventHandler(object sender, __cTapi_MonitorDigitEvent e);
	public class __cTapi_MonitorDigitEvent
	{
		public string digit;
		public __cTapi_MonitorDigitEvent(string digit)
		{
			this.digit = digit;
		}
	}
}
