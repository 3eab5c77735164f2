/*
 * Implements __cTapi as a receiver for COM events, forwarding each incoming call to the delegate
 * stored in the matching m_...Delegate field. Every delegate field starts null, and a method whose
 * delegate is still null returns without doing anything, so events with no handler are dropped.
 * The fields are public and the constructor is internal, so code in the same assembly creates the
 * helper and assigns the delegates it needs before events are expected.
 */
namespace TAPI_Modem
{
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// ClassInterfaceType.None keeps COM from seeing a generated class interface, so the object is
    /// exposed only through __cTapi.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __cTapi_SinkHelper : __cTapi
    {
        /// <summary>
        /// m_dwCookie starts at 0, and no method of this class reads or changes it after the
        /// constructor.
        /// </summary>
        public int m_dwCookie;
        public __cTapi_CallerIDEventHandler m_CallerIDDelegate;
        public __cTapi_ConnectedEventHandler m_ConnectedDelegate;
        public __cTapi_DialingEventHandler m_DialingDelegate;
        public __cTapi_DisconnectedEventHandler m_DisconnectedDelegate;
        public __cTapi_DoneGenerateDigitsEventHandler m_DoneGenerateDigitsDelegate;
        public __cTapi_IdleEventHandler m_IdleDelegate;
        public __cTapi_IncomingCallEventHandler m_IncomingCallDelegate;
        public __cTapi_MonitorDigitEventHandler m_MonitorDigitDelegate;
        public __cTapi_ProcNumberEventHandler m_ProcNumberDelegate;
        public __cTapi_RingEventHandler m_RingDelegate;

        /// <summary>
        /// Setting each field to 0 or null matches the defaults a new object already has, so every
        /// event is ignored until a delegate is assigned.
        /// </summary>
        internal __cTapi_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_CallerIDDelegate = null;
            this.m_ConnectedDelegate = null;
            this.m_DialingDelegate = null;
            this.m_DisconnectedDelegate = null;
            this.m_DoneGenerateDigitsDelegate = null;
            this.m_IdleDelegate = null;
            this.m_IncomingCallDelegate = null;
            this.m_MonitorDigitDelegate = null;
            this.m_ProcNumberDelegate = null;
            this.m_RingDelegate = null;
        }

        /// <summary>
        /// If m_CallerIDDelegate combines several handlers, each runs in order with both strings;
        /// an exception from one skips the rest and propagates out of this call back toward the COM
        /// caller.
        /// </summary>
        public void CallerID([MarshalAs(UnmanagedType.BStr), In] string CallerName, [MarshalAs(UnmanagedType.BStr), In] string CallerNumber)
        {
            if (this.m_CallerIDDelegate != null)
            {
                this.m_CallerIDDelegate(CallerName, CallerNumber);
            }
        }

        public void Connected()
        {
            if (this.m_ConnectedDelegate != null)
            {
                this.m_ConnectedDelegate();
            }
        }

        public void Dialing()
        {
            if (this.m_DialingDelegate != null)
            {
                this.m_DialingDelegate();
            }
        }

        public void Disconnected()
        {
            if (this.m_DisconnectedDelegate != null)
            {
                this.m_DisconnectedDelegate();
            }
        }

        public void DoneGenerateDigits()
        {
            if (this.m_DoneGenerateDigitsDelegate != null)
            {
                this.m_DoneGenerateDigitsDelegate();
            }
        }

        public void Idle()
        {
            if (this.m_IdleDelegate != null)
            {
                this.m_IdleDelegate();
            }
        }

        public void IncomingCall()
        {
            if (this.m_IncomingCallDelegate != null)
            {
                this.m_IncomingCallDelegate();
            }
        }

        /// <summary>
        /// The digit is passed on unchanged as a string, so a handler must cope with whatever text
        /// the COM side sends, including null.
        /// </summary>
        public void MonitorDigit([MarshalAs(UnmanagedType.BStr), In] string Digit)
        {
            if (this.m_MonitorDigitDelegate != null)
            {
                this.m_MonitorDigitDelegate(Digit);
            }
        }

        /// <summary>
        /// Both ints are passed through in the same order, so handlers receive ProcNumber first and
        /// ResultNumber second.
        /// </summary>
        public void ProcNumber([In] int ProcNumber, [In] int ResultNumber)
        {
            if (this.m_ProcNumberDelegate != null)
            {
                this.m_ProcNumberDelegate(ProcNumber, ResultNumber);
            }
        }

        public void Ring([In] int RingNumber)
        {
            if (this.m_RingDelegate != null)
            {
                this.m_RingDelegate(RingNumber);
            }
        }
    }

    /// <summary>
    /// ComVisible(false) keeps these delegate types out of what COM sees; each matches the
    /// parameters of the __cTapi method of the same name.
    /// </summary>
    [ComVisible(false)]
    public delegate void __cTapi_CallerIDEventHandler([MarshalAs(UnmanagedType.BStr), In] string CallerName, [MarshalAs(UnmanagedType.BStr), In] string CallerNumber);

    [ComVisible(false)]
    public delegate void __cTapi_ConnectedEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_DialingEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_DisconnectedEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_DoneGenerateDigitsEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_IdleEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_IncomingCallEventHandler();

    [ComVisible(false)]
    public delegate void __cTapi_MonitorDigitEventHandler([MarshalAs(UnmanagedType.BStr), In] string Digit);

    [ComVisible(false)]
    public delegate void __cTapi_ProcNumberEventHandler([In] int ProcNumber, [In] int ResultNumber);

    [ComVisible(false)]
    public delegate void __cTapi_RingEventHandler([In] int RingNumber);
}
