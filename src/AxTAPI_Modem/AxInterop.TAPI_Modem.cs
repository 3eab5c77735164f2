/*
 * Hosts a COM control inside a Windows Forms AxHost so that .NET code can call the control and
 * receive its events. Calls flow one way: each public property or method checks that the interface
 * pointer stored by AttachInterfaces exists, then forwards its arguments unchanged and returns the
 * control's result. If the pointer is missing, the member throws InvalidActiveXStateException
 * instead. Events flow the other way: CreateSink registers an AxcTapiEventMulticaster on the
 * control's connection point, and the control calls the multicaster. The multicaster wraps the
 * arguments in small argument objects and calls this host's internal Raise methods, which invoke
 * the handlers added through the public events. AttachInterfaces must run before CreateSink,
 * because the sink is attached to the interface pointer that AttachInterfaces stores.
 */
namespace AxTAPI_Modem
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System;
    using System.Windows.Forms;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing.Design;
    
    
    /// <summary>
    ///A custom control generated from ocx file using VS .Net
    /// </summary>
    [DefaultEvent("ProcNumber"), AxHost.ClsidAttribute("{6eb7780e-2459-4346-b7a8-c510a1c3fede}"), DesignTimeVisibleAttribute(true)]
    public class AxcTapi : AxHost
    {
        
        /// <summary>
        /// Interface pointer to the hosted control. It stays null until AttachInterfaces casts
        /// GetOcx() successfully, and every forwarding member tests it before use.
        /// </summary>
        private TAPI_Modem._cTapi ocx;
        /// <summary>
        /// Receives the control's outgoing calls. It is created in CreateSink and keeps a
        /// back-reference to this host so it can reach the Raise methods below.
        /// </summary>
        private AxcTapiEventMulticaster eventMulticaster;
        /// <summary>
        /// Registration token for the multicaster on the control's connection point. DetachSink
        /// disconnects through it, and it remains null if CreateSink failed before assigning it.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Handler lists behind the public events, one field per event. Each field is null while no
        /// handler is attached, which is why every Raise method tests it before invoking.
        /// </summary>
        private System.EventHandler onIdle;
        private System.EventHandler onDisconnected;
        private System.EventHandler onDoneGenerateDigits;
        private __cTapi_MonitorDigitEventHandler onMonitorDigit;
        private __cTapi_CallerIDEventHandler onCallerID;
        private System.EventHandler onConnected;
        private __cTapi_RingEventHandler onRing;
        private System.EventHandler onIncomingCall;
        private System.EventHandler onDialing;
        private __cTapi_ProcNumberEventHandler onProcNumber;
        
        /// <summary>
        /// The class id string tells AxHost which COM class to instantiate. It matches the
        /// ClsidAttribute on the class, and all real work is deferred to AttachInterfaces and
        /// CreateSink.
        /// </summary>
        public AxcTapi() : base("6eb7780e-2459-4346-b7a8-c510a1c3fede")
        {
        }
        
        // +++++++++++++++++++++++++++++++++++++++++++++++++++++++
        // Forwarding properties
        //
        /// <summary>
        ///Property LineIndex
        ///DispID: 1745027284
        ///Type: I4
        ///ReadWrite
        ///GetOrSet: 2
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DispIdAttribute(1745027284)]
        public virtual int LineIndex
        {
            // Reads through to the control on every access; no value is cached in this class.
            get
            {
                // Before AttachInterfaces has stored the interface, or if its cast failed, there
                // is nothing to forward to. The access then fails with AxHost's standard
                // exception, which names the property and the kind of access.
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("LineIndex", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The control's int is returned as is; no range interpretation happens on this
                // side.
                return this.ocx.LineIndex;
            }
            // Because the property is marked Hidden for designer serialization, the Forms designer
            // writes no assignment for it. It is set only by code at run time.
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("LineIndex", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // No range check happens here; the value reaches the control exactly as given.
                this.ocx.LineIndex = value;
            }
        }
        
        /// <summary>
        ///Property PhoneIndex
        ///DispID: 1745027283
        ///Type: I4
        ///ReadWrite
        ///GetOrSet: 2
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DispIdAttribute(1745027283)]
        public virtual int PhoneIndex
        {
            // Same read-through pattern as LineIndex, aimed at the control's PhoneIndex.
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PhoneIndex", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PhoneIndex;
            }
            // The setter has the same rule as LineIndex: it throws if the control is not attached
            // and otherwise forwards the value without checking it.
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("PhoneIndex", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PhoneIndex = value;
            }
        }
        // +++++++++++++++++++++++++++++++++++++++++++++++++++++++
        // Event hookups



        /// <summary>
        ///Event Idle
        ///DispID: 1
        /// </summary>
        public event System.EventHandler Idle
        {
            // Synchronized on an instance accessor locks on this host object. Concurrent adds and
            // removes on any of these events are therefore serialized, and one combine cannot
            // overwrite another.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Delegate.Combine returns a new invocation list. Combining into a null field
                // yields just the new handler, and combining a null handler leaves the list
                // unchanged. Adding the same handler twice puts it in the list twice, so it then
                // runs twice per event.
                this.onIdle = ((System.EventHandler)(System.Delegate.Combine(this.onIdle, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                // Delegate.Remove takes out the last occurrence of the handler. Removing a handler
                // that is not in the list leaves the list unchanged, and removing the only handler
                // sets the field back to null.
                this.onIdle = ((System.EventHandler)(System.Delegate.Remove(this.onIdle, value)));
            }
        }



        /// <summary>
        ///Event Disconnected
        ///DispID: 2
        /// </summary>
        public event System.EventHandler Disconnected
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Same combine-under-lock pattern as Idle; this list is invoked by
                // RaiseOnDisconnected.
                this.onDisconnected = ((System.EventHandler)(System.Delegate.Combine(this.onDisconnected, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDisconnected = ((System.EventHandler)(System.Delegate.Remove(this.onDisconnected, value)));
            }
        }



        /// <summary>
        ///Event DoneGenerateDigits
        ///DispID: 3
        /// </summary>
        public event System.EventHandler DoneGenerateDigits
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Same pattern; handlers added here run when the multicaster's DoneGenerateDigits
                // callback reaches RaiseOnDoneGenerateDigits.
                this.onDoneGenerateDigits = ((System.EventHandler)(System.Delegate.Combine(this.onDoneGenerateDigits, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDoneGenerateDigits = ((System.EventHandler)(System.Delegate.Remove(this.onDoneGenerateDigits, value)));
            }
        }



        /// <summary>
        ///Event MonitorDigit
        ///DispID: 7
        /// </summary>
        public event __cTapi_MonitorDigitEventHandler MonitorDigit
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // The handler type receives a __cTapi_MonitorDigitEvent, so subscribers read the
                // reported string from its digit field.
                this.onMonitorDigit = ((__cTapi_MonitorDigitEventHandler)(System.Delegate.Combine(this.onMonitorDigit, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onMonitorDigit = ((__cTapi_MonitorDigitEventHandler)(System.Delegate.Remove(this.onMonitorDigit, value)));
            }
        }



        /// <summary>
        ///Event CallerID
        ///DispID: 9
        /// </summary>
        public event __cTapi_CallerIDEventHandler CallerID
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Subscribers receive a __cTapi_CallerIDEvent holding the name and number strings
                // exactly as the control passed them.
                this.onCallerID = ((__cTapi_CallerIDEventHandler)(System.Delegate.Combine(this.onCallerID, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onCallerID = ((__cTapi_CallerIDEventHandler)(System.Delegate.Remove(this.onCallerID, value)));
            }
        }



        /// <summary>
        ///Event Connected
        ///DispID: 10
        /// </summary>
        public event System.EventHandler Connected
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Same combine-under-lock pattern; this list is invoked by RaiseOnConnected.
                this.onConnected = ((System.EventHandler)(System.Delegate.Combine(this.onConnected, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onConnected = ((System.EventHandler)(System.Delegate.Remove(this.onConnected, value)));
            }
        }



        /// <summary>
        ///Event Ring
        ///DispID: 11
        /// </summary>
        public event __cTapi_RingEventHandler Ring
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Subscribers receive a __cTapi_RingEvent carrying the control's int in
                // ringNumber.
                this.onRing = ((__cTapi_RingEventHandler)(System.Delegate.Combine(this.onRing, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onRing = ((__cTapi_RingEventHandler)(System.Delegate.Remove(this.onRing, value)));
            }
        }



        /// <summary>
        ///Event IncomingCall
        ///DispID: 12
        /// </summary>
        public event System.EventHandler IncomingCall
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Same pattern; this list is invoked by RaiseOnIncomingCall.
                this.onIncomingCall = ((System.EventHandler)(System.Delegate.Combine(this.onIncomingCall, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onIncomingCall = ((System.EventHandler)(System.Delegate.Remove(this.onIncomingCall, value)));
            }
        }



        /// <summary>
        ///Event Dialing
        ///DispID: 13
        /// </summary>
        public event System.EventHandler Dialing
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Same pattern; this list is invoked by RaiseOnDialing.
                this.onDialing = ((System.EventHandler)(System.Delegate.Combine(this.onDialing, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDialing = ((System.EventHandler)(System.Delegate.Remove(this.onDialing, value)));
            }
        }



        /// <summary>
        ///Event ProcNumber
        ///DispID: 14
        /// </summary>
        public event __cTapi_ProcNumberEventHandler ProcNumber
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // ProcNumber is named in the class's DefaultEvent attribute, so a designer
                // double-click on the control wires a handler into this list.
                this.onProcNumber = ((__cTapi_ProcNumberEventHandler)(System.Delegate.Combine(this.onProcNumber, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onProcNumber = ((__cTapi_ProcNumberEventHandler)(System.Delegate.Remove(this.onProcNumber, value)));
            }
        }
        // +++++++++++++++++++++++++++++++++++++++++++++++++++++++
        // Forwarding methods
        // 
        /// <summary>
        ///Method CloseOpenedHandle
        ///DispID: 1745027281
        ///Return type: Boolean
        ///</summary>
        ///<param name="lHandle">I4</param>
        public virtual bool CloseOpenedHandle(int lHandle)
        {
            // Every forwarding method has this shape. It fails fast with
            // InvalidActiveXStateException, naming the method, when the control is not attached.
            // Otherwise it passes the arguments straight through and returns the control's result
            // unchanged.
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("CloseOpenedHandle", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.CloseOpenedHandle(lHandle);
        }
        /// <summary>
        ///Method PhoneSetHookSwitch
        ///DispID: 1745027280
        ///Return type: Ix4
        ///</summary>
        ///<param name="dwHookSwitchDevs">VT_PTR: VT_USERDEFINED HRESULT </param>
        ///<param name="dwHookSwitchMode">VT_PTR: VT_USERDEFINED HRESULT </param>
        public virtual int PhoneSetHookSwitch(TAPI_Modem.PHONEHOOKSWITCHDEV dwHookSwitchDevs, TAPI_Modem.PHONEHOOKSWITCHMODE dwHookSwitchMode)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PhoneSetHookSwitch", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Takes the enum types from the control's type library. PhoneSetHookSwitchX below
            // accepts the two values as plain ints instead.
            return this.ocx.PhoneSetHookSwitch(dwHookSwitchDevs, dwHookSwitchMode);
        }
        /// <summary>
        ///Method PhoneSetHookSwitchX
        ///DispID: 1745027279
        ///Return type: Ix4
        ///</summary>
        ///<param name="dwHookSwitchDevs">I4</param>
        ///<param name="dwHookSwitchMode">I4</param>
        public virtual int PhoneSetHookSwitchX(int dwHookSwitchDevs, int dwHookSwitchMode)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PhoneSetHookSwitchX", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Integer form: the ints reach the control as given, with no check that they match
            // defined enum members.
            return this.ocx.PhoneSetHookSwitchX(dwHookSwitchDevs, dwHookSwitchMode);
        }
        /// <summary>
        ///Method PhoneShutdown
        ///DispID: 1745027277
        ///Return type: Ix4
        ///</summary>
        public virtual int PhoneShutdown()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PhoneShutdown", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The control's int result is returned untouched; its meaning is left to the caller.
            return this.ocx.PhoneShutdown();
        }
        /// <summary>
        ///Method IsPhoneOpen
        ///DispID: 1745027276
        ///Return type: Boolean
        ///</summary>
        public virtual bool IsPhoneOpen()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("IsPhoneOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The bool comes straight from the control's COM boolean result.
            return this.ocx.IsPhoneOpen();
        }
        /// <summary>
        ///Method PhoneClose
        ///DispID: 1745027274
        ///Return type: Ix4
        ///</summary>
        public virtual int PhoneClose()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PhoneClose", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PhoneClose();
        }
        /// <summary>
        ///Method PhoneOpen
        ///DispID: 1745027273
        ///Return type: Ix4
        ///</summary>
        public virtual int PhoneOpen()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PhoneOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Forwarded with no arguments; whether a phone is open afterwards can be queried
            // through IsPhoneOpen, which asks the control again.
            return this.ocx.PhoneOpen();
        }
        /// <summary>
        ///Method NumOfPhones
        ///DispID: 1745027272
        ///Return type: Ix4
        ///</summary>
        public virtual int NumOfPhones()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("NumOfPhones", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.NumOfPhones();
        }
        /// <summary>
        ///Method PhoneInitialize
        ///DispID: 1745027271
        ///Return type: Ix4
        ///</summary>
        public virtual int PhoneInitialize()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("PhoneInitialize", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // No state is kept in this class between this call and later phone calls; any such
            // state lives in the control.
            return this.ocx.PhoneInitialize();
        }
        /// <summary>
        ///Method LineHandoff
        ///DispID: 1745027270
        ///Return type: Ix4
        ///</summary>
        ///<param name="lpszFileName">BSTR </param>
        ///<param name="dwMediaMode">VT_PTR: VT_USERDEFINED HRESULT </param>
        public virtual int LineHandoff(string lpszFileName, TAPI_Modem.LINEMEDIAMODE dwMediaMode)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineHandoff", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The file name is marshaled as a BSTR. LineHandoffX is the variant that takes the
            // media mode as an int instead of the enum.
            return this.ocx.LineHandoff(lpszFileName, dwMediaMode);
        }
        /// <summary>
        ///Method LineHandoffX
        ///DispID: 1745027269
        ///Return type: Ix4
        ///</summary>
        ///<param name="lpszFileName">BSTR </param>
        ///<param name="dwMediaMode">I4</param>
        public virtual int LineHandoffX(string lpszFileName, int dwMediaMode)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineHandoffX", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Integer form of LineHandoff; dwMediaMode is passed as given, with no enum check.
            return this.ocx.LineHandoffX(lpszFileName, dwMediaMode);
        }
        /// <summary>
        ///Method lineUnhold
        ///DispID: 1745027267
        ///Return type: Ix4
        ///</summary>
        public virtual int lineUnhold()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("lineUnhold", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Forwarded with no arguments; the int result is returned as the control produced it.
            return this.ocx.lineUnhold();
        }
        /// <summary>
        ///Method lineHold
        ///DispID: 1745027266
        ///Return type: Ix4
        ///</summary>
        public virtual int lineHold()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("lineHold", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.lineHold();
        }
        /// <summary>
        ///Method LineSetCallPrivilege
        ///DispID: 1745027265
        ///Return type: Ix4
        ///</summary>
        ///<param name="callPrivilege">VT_PTR: VT_USERDEFINED HRESULT </param>
        public virtual int LineSetCallPrivilege(TAPI_Modem.LINECALLPRIVILEGE callPrivilege)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineSetCallPrivilege", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Enum form; LineSetCallPrivilegeX below takes the same argument as an int.
            return this.ocx.LineSetCallPrivilege(callPrivilege);
        }
        /// <summary>
        ///Method LineSetCallPrivilegeX
        ///DispID: 1745027264
        ///Return type: Ix4
        ///</summary>
        ///<param name="callPrivilege">I4</param>
        public virtual int LineSetCallPrivilegeX(int callPrivilege)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineSetCallPrivilegeX", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Integer form; callPrivilege is forwarded without validation against the enum.
            return this.ocx.LineSetCallPrivilegeX(callPrivilege);
        }
        /// <summary>
        ///Method LineSetTerminal
        ///DispID: 1745027262
        ///Return type: Ix4
        ///</summary>
        ///<param name="dwSelect">VT_PTR: VT_USERDEFINED HRESULT </param>
        ///<param name="dwTerminalModes">VT_PTR: VT_USERDEFINED HRESULT </param>
        public virtual int LineSetTerminal(TAPI_Modem.LINECALLSELECT dwSelect, TAPI_Modem.LINETERMMODE dwTerminalModes)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineSetTerminal", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Enum form; both selectors go to the control in the order given.
            return this.ocx.LineSetTerminal(dwSelect, dwTerminalModes);
        }
        /// <summary>
        ///Method LineSetTerminalX
        ///DispID: 1745027261
        ///Return type: Ix4
        ///</summary>
        ///<param name="dwSelect">I4</param>
        ///<param name="dwTerminalModes">I4</param>
        public virtual int LineSetTerminalX(int dwSelect, int dwTerminalModes)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineSetTerminalX", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Integer form of LineSetTerminal; the two ints are forwarded in the same order.
            return this.ocx.LineSetTerminalX(dwSelect, dwTerminalModes);
        }
        /// <summary>
        ///Method LineIsConnected
        ///DispID: 1745027258
        ///Return type: Boolean
        ///</summary>
        public virtual bool LineIsConnected()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineIsConnected", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The bool comes straight from the control; nothing in this class tracks connection
            // state.
            return this.ocx.LineIsConnected();
        }
        /// <summary>
        ///Method IsLineOpen
        ///DispID: 1745027257
        ///Return type: Boolean
        ///</summary>
        public virtual bool IsLineOpen()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("IsLineOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.IsLineOpen();
        }
        /// <summary>
        ///Method lineGetID
        ///DispID: 1745027255
        ///Return type: Ix4
        ///</summary>
        ///<param name="lDeviceClass">VT_PTR: VT_USERDEFINED HRESULT </param>
        public virtual int lineGetID(TAPI_Modem.DEVICECLASS lDeviceClass)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("lineGetID", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Enum form; lineGetIDX takes the device class as an int.
            return this.ocx.lineGetID(lDeviceClass);
        }
        /// <summary>
        ///Method lineGetIDX
        ///DispID: 1745027254
        ///Return type: Ix4
        ///</summary>
        ///<param name="lDeviceClass">I4</param>
        public virtual int lineGetIDX(int lDeviceClass)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("lineGetIDX", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Integer form; lDeviceClass is forwarded without validation.
            return this.ocx.lineGetIDX(lDeviceClass);
        }
        /// <summary>
        ///Method LineGetDevDetails
        ///DispID: 1745027253
        ///Return type: Ix4
        ///</summary>
        ///<param name="deviceType">VT_PTR: VT_USERDEFINED HRESULT </param>
        public virtual int LineGetDevDetails(ref TAPI_Modem.LineDevCap deviceType)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineGetDevDetails", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // deviceType is passed by reference, so whatever the control writes into the structure
            // is visible in the caller's variable after the call.
            return this.ocx.LineGetDevDetails(ref deviceType);
        }
        /// <summary>
        ///Method LineGetDevDetailsProps
        ///DispID: 1745027250
        ///Return type: Ix4
        ///</summary>
        ///<param name="deviceName">VT_PTR: VT_BYREF BSTR </param>
        ///<param name="maxRate">VT_PTR: VT_BYREF I4</param>
        ///<param name="voice">VT_PTR: VT_BYREF BOOLEAN </param>
        ///<param name="monitorDigits">VT_PTR: VT_BYREF BOOLEAN </param>
        ///<param name="generateDigits">VT_PTR: VT_BYREF BOOLEAN </param>
        public virtual int LineGetDevDetailsProps(ref string deviceName, ref int maxRate, ref bool voice, ref bool monitorDigits, ref bool generateDigits)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineGetDevDetailsProps", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // All five arguments are by reference. The caller supplies variables and reads the
            // control's values from them afterwards; for example, a string declared as null holds
            // the control's name once the call returns.
            return this.ocx.LineGetDevDetailsProps(ref deviceName, ref maxRate, ref voice, ref monitorDigits, ref generateDigits);
        }
        /// <summary>
        ///Method LineGetDevDetailsTypes
        ///DispID: 1745027247
        ///Return type: Ix4
        ///</summary>
        ///<param name="mediaUnknown">VT_PTR: VT_BYREF BOOLEAN </param>
        ///<param name="mediaInteractivevoice">VT_PTR: VT_BYREF BOOLEAN </param>
        ///<param name="mediaAutomatedvoice">VT_PTR: VT_BYREF BOOLEAN </param>
        ///<param name="mediaDatamodem">VT_PTR: VT_BYREF BOOLEAN </param>
        ///<param name="mediaG3fax">VT_PTR: VT_BYREF BOOLEAN </param>
        ///<param name="tapiCapability">VT_PTR: VT_BYREF BOOLEAN </param>
        public virtual int LineGetDevDetailsTypes(ref bool mediaUnknown, ref bool mediaInteractivevoice, ref bool mediaAutomatedvoice, ref bool mediaDatamodem, ref bool mediaG3fax, ref bool tapiCapability)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineGetDevDetailsTypes", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // All six flags are by-reference booleans filled in the same way. Their values before
            // the call are whatever the caller put there, so only the values after the call come
            // from the control.
            return this.ocx.LineGetDevDetailsTypes(ref mediaUnknown, ref mediaInteractivevoice, ref mediaAutomatedvoice, ref mediaDatamodem, ref mediaG3fax, ref tapiCapability);
        }
        /// <summary>
        ///Method LineMonitorDigits
        ///DispID: 1745027245
        ///Return type: Ix4
        ///</summary>
        ///<param name="status">VT_BOOL BOOLEAN </param>
        public virtual int LineMonitorDigits(bool status)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineMonitorDigits", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The flag is marshaled as a COM boolean and forwarded unchanged.
            return this.ocx.LineMonitorDigits(status);
        }
        /// <summary>
        ///Method LineConfigDialog
        ///DispID: 1745027244
        ///Return type: Ix4
        ///</summary>
        ///<param name="lineIndex">I4</param>
        public virtual int LineConfigDialog(int lineIndex)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineConfigDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The lineIndex argument is passed explicitly here, separately from the LineIndex
            // property.
            return this.ocx.LineConfigDialog(lineIndex);
        }
        /// <summary>
        ///Method LineTranslateDialog
        ///DispID: 1745027242
        ///Return type: String
        ///</summary>
        public virtual string LineTranslateDialog()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineTranslateDialog", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Returns the control's string directly; a null BSTR from the control arrives as a
            // null string.
            return this.ocx.LineTranslateDialog();
        }
        /// <summary>
        ///Method LineClose
        ///DispID: 1745027239
        ///Return type: Ix4
        ///</summary>
        public virtual int LineClose()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineClose", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineClose();
        }
        /// <summary>
        ///Method LineShutdown
        ///DispID: 1745027238
        ///Return type: Ix4
        ///</summary>
        public virtual int LineShutdown()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineShutdown", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineShutdown();
        }
        /// <summary>
        ///Method LineGenerateDigits
        ///DispID: 1745027237
        ///Return type: Ix4
        ///</summary>
        ///<param name="digits">BSTR </param>
        public virtual int LineGenerateDigits(string digits)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineGenerateDigits", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The digits string is forwarded unchanged as a BSTR.
            return this.ocx.LineGenerateDigits(digits);
        }
        /// <summary>
        ///Method LineOpen
        ///DispID: 1745027236
        ///Return type: Ix4
        ///</summary>
        ///<param name="callPrivilege">VT_PTR: VT_USERDEFINED HRESULT </param>
        ///<param name="mediaMode">VT_PTR: VT_USERDEFINED HRESULT </param>
        public virtual int LineOpen(TAPI_Modem.LINECALLPRIVILEGE callPrivilege, TAPI_Modem.LINEMEDIAMODE mediaMode)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Enum form; LineOpenX takes both arguments as ints.
            return this.ocx.LineOpen(callPrivilege, mediaMode);
        }
        /// <summary>
        ///Method LineOpenX
        ///DispID: 1745027235
        ///Return type: Ix4
        ///</summary>
        ///<param name="callPrivilege">I4</param>
        ///<param name="mediaMode">I4</param>
        public virtual int LineOpenX(int callPrivilege, int mediaMode)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineOpenX", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Integer form; both ints are forwarded in the same order without enum checks.
            return this.ocx.LineOpenX(callPrivilege, mediaMode);
        }
        /// <summary>
        ///Method LineMakeCall
        ///DispID: 1745027234
        ///Return type: Ix4
        ///</summary>
        ///<param name="number">BSTR </param>
        public virtual int LineMakeCall(string number)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineMakeCall", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The number string is forwarded exactly as given, with no formatting or validation
            // here.
            return this.ocx.LineMakeCall(number);
        }
        /// <summary>
        ///Method LineAnswer
        ///DispID: 1745027232
        ///Return type: Ix4
        ///</summary>
        public virtual int LineAnswer()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineAnswer", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.LineAnswer();
        }
        /// <summary>
        ///Method LineDrop
        ///DispID: 1745027231
        ///Return type: Ix4
        ///</summary>
        public virtual int LineDrop()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineDrop", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Forwarded with no arguments; the int result is returned unchanged.
            return this.ocx.LineDrop();
        }
        /// <summary>
        ///Method LineInitialize
        ///DispID: 1745027230
        ///Return type: Ix4
        ///</summary>
        public virtual int LineInitialize()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("LineInitialize", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Forwarded with no arguments; this class keeps no record of whether the call
            // succeeded.
            return this.ocx.LineInitialize();
        }
        /// <summary>
        ///Method NumOfLines
        ///DispID: 1745027229
        ///Return type: Ix4
        ///</summary>
        public virtual int NumOfLines()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("NumOfLines", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The count is whatever the control reports; nothing is cached here.
            return this.ocx.NumOfLines();
        }
        /// <summary>
        ///Method DeInit
        ///DispID: 1745027227
        ///Return type: Ix4
        ///</summary>
        public virtual int DeInit()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("DeInit", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DeInit();
        }
        /// <summary>
        ///Method Init
        ///DispID: 1745027226
        ///Return type: Ix4
        ///</summary>
        public virtual int Init()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Late bound, optional arguments
            object[] paramsArray = new object[1];
            // For un-passed optional parameters, pass Type.Missing
            paramsArray[0] = Type.Missing;
            // Init's parameter is optional, so this overload reaches it by reflection.
            // Type.Missing fills the one slot and lets COM apply the default. GetMethod looks up
            // Init on the interface type, and MethodInfo.Invoke runs it on ocx. The boxed result
            // is unboxed by the int cast. An exception thrown inside the control arrives wrapped
            // in TargetInvocationException rather than as itself.
            System.Type t;
            t = typeof(TAPI_Modem._cTapi);
            System.Reflection.MethodInfo mi;
            mi = t.GetMethod("Init");
            return ((int)(mi.Invoke(this.ocx, paramsArray)));
        }
        /// <summary>
        ///Method Init
        ///DispID: 1745027226
        ///Return type: Ix4
        ///</summary>
        ///<param name="sKey">BSTR </param>
        public virtual int Init(string sKey)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Init", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // With the key supplied, the call is made directly through the interface instead of by
            // reflection.
            return this.ocx.Init(sKey);
        }
        /// <summary>
        ///Method GetCityCode
        ///DispID: 1745027225
        ///Return type: String
        ///</summary>
        public virtual string GetCityCode()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetCityCode", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The string is returned as the control gives it.
            return this.ocx.GetCityCode();
        }
        /// <summary>
        ///Method GetCountryCode
        ///DispID: 1745027224
        ///Return type: String
        ///</summary>
        public virtual string GetCountryCode()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetCountryCode", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetCountryCode();
        }
        /// <summary>
        ///Method GetTapiStrError
        ///DispID: 1745027223
        ///Return type: String
        ///</summary>
        ///<param name="errorNumber">I4</param>
        public virtual string GetTapiStrError(int errorNumber)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("GetTapiStrError", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // errorNumber is passed through unchanged, and the control produces the text that
            // comes back.
            return this.ocx.GetTapiStrError(errorNumber);
        }
        /// <summary>
        /// Called when the control is to create the event sink.
        /// Override this method to create an event sink with a different __cTapi implementation.
        /// </summary>
        protected override void CreateSink()
        {
            // This relies on ocx having been set by AttachInterfaces. The cookie ties the
            // multicaster to the control's connection point for the __cTapi event interface. From
            // then on, the control's callbacks arrive at the multicaster's methods.
            try
            {
                this.eventMulticaster = new AxcTapiEventMulticaster(this);
                // Wire the event multicaster to the connection point;
                // advise the connection point that the event multicaster implements __cTapi methods
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(TAPI_Modem.__cTapi));
            }
            catch (System.Exception e)
            {
                // A failure is reported only through Debug.Fail, which is active in debug builds.
                // The host itself keeps working, but no events reach the public handlers, and
                // cookie may remain null.
                Debug.Fail(("CreateSink() threw an exception: " + e.Message));
            }
        }
        /// <summary>
        /// Called when the control is to detach from the event sink.
        /// </summary>
        protected override void DetachSink()
        {
            // Disconnect unregisters the multicaster so the control stops calling it. If
            // CreateSink had failed, cookie is null, so the call throws and the catch reports it
            // through Debug.Fail instead of letting it propagate.
            try
            {
                // Detach the event multicaster from the connection point
                this.cookie.Disconnect();
            }
            catch (System.Exception e)
            {
                Debug.Fail(("DetachSink() threw an exception: " + e.Message));
            }
        }
        /// <summary>
        /// Called just after the ActiveX control is created.  Use this to 
        /// attach properties, events, etc., to the underlying ActiveX control.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // GetOcx returns the underlying COM object, and the cast queries it for the _cTapi
                // interface. If that throws, ocx stays null and every forwarding member throws
                // InvalidActiveXStateException.
                this.ocx = ((TAPI_Modem._cTapi)(this.GetOcx()));
            }
            catch (System.Exception e)
            {
                Debug.Fail(("AttachInterfaces() threw an exception: " + e.Message));
            }
        }
        /// <summary>
        /// Called by the multicaster when the control fires Idle; with no subscribers it does
        /// nothing. Handlers run in the order they were added. An exception in one handler stops
        /// the rest and propagates back through the multicaster.
        /// </summary>
        internal void RaiseOnIdle(object sender, System.EventArgs e)
        {
            if ((this.onIdle != null))
            {
                this.onIdle(sender, e);
            }
        }
        /// <summary>
        /// Same pattern, reached from the multicaster's Disconnected callback.
        /// </summary>
        internal void RaiseOnDisconnected(object sender, System.EventArgs e)
        {
            if ((this.onDisconnected != null))
            {
                this.onDisconnected(sender, e);
            }
        }
        /// <summary>
        /// Same pattern, reached from the multicaster's DoneGenerateDigits callback.
        /// </summary>
        internal void RaiseOnDoneGenerateDigits(object sender, System.EventArgs e)
        {
            if ((this.onDoneGenerateDigits != null))
            {
                this.onDoneGenerateDigits(sender, e);
            }
        }
        /// <summary>
        /// The argument object built by the multicaster is passed through unchanged. Every handler
        /// therefore sees the same instance, and a change one handler makes to its digit field is
        /// visible to the next.
        /// </summary>
        internal void RaiseOnMonitorDigit(object sender, __cTapi_MonitorDigitEvent e)
        {
            if ((this.onMonitorDigit != null))
            {
                this.onMonitorDigit(sender, e);
            }
        }
        /// <summary>
        /// Same pattern; all CallerID handlers share the single argument object the multicaster
        /// created.
        /// </summary>
        internal void RaiseOnCallerID(object sender, __cTapi_CallerIDEvent e)
        {
            if ((this.onCallerID != null))
            {
                this.onCallerID(sender, e);
            }
        }
        /// <summary>
        /// Same pattern, reached from the multicaster's Connected callback.
        /// </summary>
        internal void RaiseOnConnected(object sender, System.EventArgs e)
        {
            if ((this.onConnected != null))
            {
                this.onConnected(sender, e);
            }
        }
        /// <summary>
        /// Same pattern; the ring count arrives already wrapped in a __cTapi_RingEvent.
        /// </summary>
        internal void RaiseOnRing(object sender, __cTapi_RingEvent e)
        {
            if ((this.onRing != null))
            {
                this.onRing(sender, e);
            }
        }
        /// <summary>
        /// Same pattern, reached from the multicaster's IncomingCall callback.
        /// </summary>
        internal void RaiseOnIncomingCall(object sender, System.EventArgs e)
        {
            if ((this.onIncomingCall != null))
            {
                this.onIncomingCall(sender, e);
            }
        }
        /// <summary>
        /// Same pattern, reached from the multicaster's Dialing callback.
        /// </summary>
        internal void RaiseOnDialing(object sender, System.EventArgs e)
        {
            if ((this.onDialing != null))
            {
                this.onDialing(sender, e);
            }
        }
        /// <summary>
        /// Same pattern for the ProcNumber event, which also serves as the class's default event.
        /// </summary>
        internal void RaiseOnProcNumber(object sender, __cTapi_ProcNumberEvent e)
        {
            if ((this.onProcNumber != null))
            {
                this.onProcNumber(sender, e);
            }
        }
    }
    
    
    /// <summary>
    /// Argument object for MonitorDigit. It carries its value in a public field and does not derive
    /// from EventArgs.
    /// </summary>
    public class __cTapi_MonitorDigitEvent
    {
        public string digit;
        
        public __cTapi_MonitorDigitEvent(string digit)
        {
            this.digit = digit;
        }
    }
    
    
    /// <summary>
    /// Both strings are stored as the control passed them, so either can be null or empty if the
    /// control sent that.
    /// </summary>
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
    /// Carries the control's int unchanged; no counting happens in this class.
    /// </summary>
    public class __cTapi_RingEvent
    {
        public int ringNumber;
        
        public __cTapi_RingEvent(int ringNumber)
        {
            this.ringNumber = ringNumber;
        }
    }
    
    
    /// <summary>
    /// Pairs the two ints from a single ProcNumber callback so that handlers receive both together.
    /// </summary>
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
    /// Implements the control's outgoing interface so the connection point can call it. Each method
    /// turns one control callback into a call on the parent host's matching Raise method. It passes
    /// the parent, not itself, as sender, so handlers see the AxcTapi control.
    /// </summary>
    public class AxcTapiEventMulticaster : TAPI_Modem.__cTapi
    {
        
        private AxcTapi parent;
        
        public AxcTapiEventMulticaster(AxcTapi parent)
        {
            // The parent reference is the only state; it is set once here and used by every
            // callback below.
            this.parent = parent;
        }
        
        public virtual void Idle()
        {
            // Events without data still get a fresh EventArgs instance on each callback.
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnIdle(parent, e);
        }
        
        public virtual void Disconnected()
        {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnDisconnected(parent, e);
        }
        
        public virtual void DoneGenerateDigits()
        {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnDoneGenerateDigits(parent, e);
        }
        
        public virtual void MonitorDigit(string digit)
        {
            // The digit string is wrapped before raising; for example, a callback with "5" reaches
            // handlers as e.digit == "5".
            __cTapi_MonitorDigitEvent e = new __cTapi_MonitorDigitEvent(digit);
            this.parent.RaiseOnMonitorDigit(parent, e);
        }
        
        public virtual void CallerID(string callerName, string callerNumber)
        {
            // Name and number stay in the order the control sent them; for example, the arguments
            // ("A", "123") arrive as e.callerName == "A" and e.callerNumber == "123".
            __cTapi_CallerIDEvent e = new __cTapi_CallerIDEvent(callerName, callerNumber);
            this.parent.RaiseOnCallerID(parent, e);
        }
        
        public virtual void Connected()
        {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnConnected(parent, e);
        }
        
        public virtual void Ring(int ringNumber)
        {
            // ringNumber flows through unchanged; for example, a callback with 3 reaches Ring
            // handlers as e.ringNumber == 3.
            __cTapi_RingEvent e = new __cTapi_RingEvent(ringNumber);
            this.parent.RaiseOnRing(parent, e);
        }
        
        public virtual void IncomingCall()
        {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnIncomingCall(parent, e);
        }
        
        public virtual void Dialing()
        {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnDialing(parent, e);
        }
        
        public virtual void ProcNumber(int procNumber, int resultNumber)
        {
            // Both ints are copied into the argument object in the order the control sent them;
            // for example, procNumber 2 and resultNumber 0 arrive as e.procNumber == 2 and
            // e.resultNumber == 0.
            __cTapi_ProcNumberEvent e = new __cTapi_ProcNumberEvent(procNumber, resultNumber);
            this.parent.RaiseOnProcNumber(parent, e);
        }
    }
    
    /// <summary>
    /// Handler signatures for the four events that carry data. Each follows the
    /// sender-plus-argument pattern but takes the plain argument classes above instead of an
    /// EventArgs subclass.
    /// </summary>
    public delegate void __cTapi_MonitorDigitEventHandler(object sender, __cTapi_MonitorDigitEvent e);
    
    public delegate void __cTapi_CallerIDEventHandler(object sender, __cTapi_CallerIDEvent e);
    
    public delegate void __cTapi_RingEventHandler(object sender, __cTapi_RingEvent e);
    
    public delegate void __cTapi_ProcNumberEventHandler(object sender, __cTapi_ProcNumberEvent e);
}
