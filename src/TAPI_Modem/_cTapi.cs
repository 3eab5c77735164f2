/*
 * Declares the managed binding to a COM telephony control: the dual interface _cTapi describes its
 * methods and two properties, and cTapiClass is the importable class that carries them. Every
 * member here is extern or an interface slot with no managed body, so each call is routed by the
 * runtime to the COM object, either through the vtable or through IDispatch by DispId. Strings
 * cross as BSTRs and the many ref parameters are filled in by the component. The declarations
 * enforce no call order or state of their own; any such rules live in the COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TAPI_Modem
{
    /// <summary>
    /// For a ComImport dual interface, member order here fixes the vtable slots, so reordering or
    /// inserting members breaks early-bound calls even if the names and DispIds still match.
    /// </summary>
    [ComImport]
    [Guid("1233A467-84A5-4567-9768-6B3EFBF27577")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _cTapi
    {
        /// <summary>
        /// DispIds must match the component's type library; a mismatch makes late-bound callers
        /// reach a different member or fail. The class below repeats each value.
        /// </summary>
        [DispId(1610809568)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetTapiStrError([In] int ErrorNumber);

        [DispId(1610809569)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCountryCode();

        [DispId(1610809570)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCityCode();

        /// <summary>
        /// sKey is marked optional for COM callers and crosses as a BSTR.
        /// </summary>
        [DispId(1610809571)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int Init([Optional, In, MarshalAs(UnmanagedType.BStr)] string sKey);

        [DispId(1610809572)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int DeInit();

        [DispId(1610809573)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int NumOfLines();

        [DispId(1610809574)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineInitialize();

        [DispId(1610809575)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineDrop();

        [DispId(1610809576)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineAnswer();

        [DispId(1610809577)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineMakeCall([In, MarshalAs(UnmanagedType.BStr)] string Number);

        /// <summary>
        /// Raw-int twin of LineOpen. Each has its own DispId, so the component exposes them as two
        /// entries. Callers without the enum types can pass the same values as plain ints.
        /// </summary>
        [DispId(1610809578)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineOpenX([In] int CallPrivilege, [In] int MediaMode);

        /// <summary>
        /// Takes the enum-typed forms of the two arguments that LineOpenX accepts as ints.
        /// </summary>
        [DispId(1610809579)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineOpen([In] LINECALLPRIVILEGE CallPrivilege, [In] LINEMEDIAMODE MediaMode);

        [DispId(1610809580)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineGenerateDigits([In, MarshalAs(UnmanagedType.BStr)] string Digits);

        [DispId(1610809581)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineShutdown();

        [DispId(1610809582)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineClose();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809583)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string LineTranslateDialog();

        [DispId(1610809584)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineConfigDialog([In] int LineIndex);

        [DispId(1610809585)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineMonitorDigits([In] bool Status);

        /// <summary>
        /// All six flags are in/out. The values the caller passes go to the component, and on
        /// return each holds what the component wrote. In COM interop they marshal as VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809586)]
        int LineGetDevDetailsTypes([In, Out] ref bool MediaUnknown, [In, Out] ref bool MediaInteractivevoice,
            [In, Out] ref bool MediaAutomatedvoice, [In, Out] ref bool MediaDatamodem, [In, Out] ref bool MediaG3fax,
            [In, Out] ref bool TapiCapability);

        /// <summary>
        /// DeviceName is an in/out BSTR. The marshaler sends the current string and replaces the
        /// caller's variable with the string the component returns.
        /// </summary>
        [DispId(1610809587)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineGetDevDetailsProps([In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceName, [In, Out] ref int MaxRate,
            [In, Out] ref bool Voice, [In, Out] ref bool MonitorDigits, [In, Out] ref bool GenerateDigits);

        /// <summary>
        /// DeviceType is passed by reference, so the component can overwrite the caller's
        /// LineDevCap value in place.
        /// </summary>
        [DispId(1610809588)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineGetDevDetails([In, Out] ref LineDevCap DeviceType);

        /// <summary>
        /// Raw-int counterpart of lineGetID, which takes the DEVICECLASS enum.
        /// </summary>
        [DispId(1610809589)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int lineGetIDX([In] int lDeviceClass);

        [DispId(1610809590)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int lineGetID([In] DEVICECLASS lDeviceClass);

        /// <summary>
        /// These two return bool as VARIANT_BOOL results, unlike most members, which return an int.
        /// </summary>
        [DispId(1610809591)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool IsLineOpen();

        [DispId(1610809592)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LineIsConnected();

        /// <summary>
        /// Raw-int counterpart of LineSetTerminal.
        /// </summary>
        [DispId(1610809593)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineSetTerminalX([In] int dwSelect, [In] int dwTerminalModes);

        [DispId(1610809594)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineSetTerminal([In] LINECALLSELECT dwSelect, [In] LINETERMMODE dwTerminalModes);

        [DispId(1610809595)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineSetCallPrivilegeX([In] int CallPrivilege);

        [DispId(1610809596)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LineSetCallPrivilege([In] LINECALLPRIVILEGE CallPrivilege);

        [DispId(1610809597)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int lineHold();

        [DispId(1610809598)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int lineUnhold();

        /// <summary>
        /// Raw-int counterpart of LineHandoff. lpszFileName is sent as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809599)]
        int LineHandoffX([In, MarshalAs(UnmanagedType.BStr)] string lpszFileName, [In] int dwMediaMode);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809600)]
        int LineHandoff([In, MarshalAs(UnmanagedType.BStr)] string lpszFileName, [In] LINEMEDIAMODE dwMediaMode);

        [DispId(1610809601)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int PhoneInitialize();

        [DispId(1610809602)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int NumOfPhones();

        [DispId(1610809603)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int PhoneOpen();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809604)]
        int PhoneClose();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809605)]
        bool IsPhoneOpen();

        [DispId(1610809606)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int PhoneShutdown();

        /// <summary>
        /// Raw-int counterpart of PhoneSetHookSwitch.
        /// </summary>
        [DispId(1610809607)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int PhoneSetHookSwitchX([In] int dwHookSwitchDevs, [In] int dwHookSwitchMode);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809608)]
        int PhoneSetHookSwitch([In] PHONEHOOKSWITCHDEV dwHookSwitchDevs, [In] PHONEHOOKSWITCHMODE dwHookSwitchMode);

        /// <summary>
        /// lHandle is a plain int value supplied by the caller.
        /// </summary>
        [DispId(1610809610)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool CloseOpenedHandle([In] int lHandle);

        /// <summary>
        /// The line and phone that the line and phone calls address.
        /// </summary>
        [DispId(1745027284)]
        int LineIndex { [DispId(1745027284)] get; [DispId(1745027284)] [param: In] set; }

        /// <summary>
        /// Holds an index that the phone calls use. Each accessor carries the property's DispId, so
        /// late-bound get and put reach the same member.
        /// </summary>
        [DispId(1745027283)]
        int PhoneIndex { [DispId(1745027283)] get; [DispId(1745027283)] [param: In] set; }
    }

    /// <summary>
    /// Because of ComImport, creating this class makes the runtime create the COM object whose
    /// CLSID is this Guid. ClassInterfaceType.None means no extra class interface is generated, so
    /// callers reach the object through _cTapi or cTapi. ComSourceInterfaces names the outgoing
    /// event interface in a null-terminated list, and __cTapi_Event is how managed handlers attach
    /// to it.
    /// </summary>
    [Guid("6EB7780E-2459-4346-B7A8-C510A1C3FEDE")]
    [ComSourceInterfaces("TAPI_Modem.__cTapi\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ComImport]
    public class cTapiClass : _cTapi, cTapi, __cTapi_Event
    {
        /// <summary>
        /// Each method is virtual extern with InternalCall, so it has no managed body and the
        /// runtime forwards the call to the COM object. The DispId and marshaling attributes must
        /// mirror the matching _cTapi member, or the two paths will disagree.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809568)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetTapiStrError([In] int ErrorNumber);

        [DispId(1610809569)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetCountryCode();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(1610809570)]
        public virtual extern string GetCityCode();

        /// <summary>
        /// Optional, In and BStr repeat the interface declaration exactly. Changing them here alone
        /// would give this class a different signature from the _cTapi member it implements.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809571)]
        public virtual extern int Init([Optional, In, MarshalAs(UnmanagedType.BStr)] string sKey);

        [DispId(1610809572)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int DeInit();

        [DispId(1610809573)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int NumOfLines();

        [DispId(1610809574)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineInitialize();

        [DispId(1610809575)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineDrop();

        [DispId(1610809576)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineAnswer();

        [DispId(1610809577)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineMakeCall([In, MarshalAs(UnmanagedType.BStr)] string Number);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809578)]
        public virtual extern int LineOpenX([In] int CallPrivilege, [In] int MediaMode);

        [DispId(1610809579)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineOpen([In] LINECALLPRIVILEGE CallPrivilege, [In] LINEMEDIAMODE MediaMode);

        [DispId(1610809580)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineGenerateDigits([In, MarshalAs(UnmanagedType.BStr)] string Digits);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809581)]
        public virtual extern int LineShutdown();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809582)]
        public virtual extern int LineClose();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809583)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string LineTranslateDialog();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809584)]
        public virtual extern int LineConfigDialog([In] int LineIndex);

        [DispId(1610809585)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineMonitorDigits([In] bool Status);

        /// <summary>
        /// In/out flags as on the interface. The component overwrites the caller's variables on
        /// return.
        /// </summary>
        [DispId(1610809586)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineGetDevDetailsTypes([In, Out] ref bool MediaUnknown,
            [In, Out] ref bool MediaInteractivevoice, [In, Out] ref bool MediaAutomatedvoice,
            [In, Out] ref bool MediaDatamodem, [In, Out] ref bool MediaG3fax, [In, Out] ref bool TapiCapability);

        /// <summary>
        /// DeviceName is replaced by the string the component returns, and the numeric and flag
        /// values are overwritten in place.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809587)]
        public virtual extern int LineGetDevDetailsProps([In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceName,
            [In, Out] ref int MaxRate, [In, Out] ref bool Voice, [In, Out] ref bool MonitorDigits,
            [In, Out] ref bool GenerateDigits);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809588)]
        public virtual extern int LineGetDevDetails([In, Out] ref LineDevCap DeviceType);

        [DispId(1610809589)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int lineGetIDX([In] int lDeviceClass);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809590)]
        public virtual extern int lineGetID([In] DEVICECLASS lDeviceClass);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809591)]
        public virtual extern bool IsLineOpen();

        [DispId(1610809592)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LineIsConnected();

        [DispId(1610809593)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineSetTerminalX([In] int dwSelect, [In] int dwTerminalModes);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809594)]
        public virtual extern int LineSetTerminal([In] LINECALLSELECT dwSelect, [In] LINETERMMODE dwTerminalModes);

        [DispId(1610809595)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineSetCallPrivilegeX([In] int CallPrivilege);

        [DispId(1610809596)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineSetCallPrivilege([In] LINECALLPRIVILEGE CallPrivilege);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809597)]
        public virtual extern int lineHold();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809598)]
        public virtual extern int lineUnhold();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809599)]
        public virtual extern int LineHandoffX([In, MarshalAs(UnmanagedType.BStr)] string lpszFileName,
            [In] int dwMediaMode);

        [DispId(1610809600)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int LineHandoff([In, MarshalAs(UnmanagedType.BStr)] string lpszFileName,
            [In] LINEMEDIAMODE dwMediaMode);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809601)]
        public virtual extern int PhoneInitialize();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809602)]
        public virtual extern int NumOfPhones();

        [DispId(1610809603)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int PhoneOpen();

        [DispId(1610809604)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int PhoneClose();

        [DispId(1610809605)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool IsPhoneOpen();

        [DispId(1610809606)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int PhoneShutdown();

        [DispId(1610809607)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int PhoneSetHookSwitchX([In] int dwHookSwitchDevs, [In] int dwHookSwitchMode);

        [DispId(1610809608)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int PhoneSetHookSwitch([In] PHONEHOOKSWITCHDEV dwHookSwitchDevs,
            [In] PHONEHOOKSWITCHMODE dwHookSwitchMode);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809610)]
        public virtual extern bool CloseOpenedHandle([In] int lHandle);

        /// <summary>
        /// Both the getter and the setter are extern InternalCall accessors bound to this DispId.
        /// Reading or writing the property calls into the COM object and is not stored in a managed
        /// field.
        /// </summary>
        [DispId(1745027284)]
        public virtual extern int LineIndex
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027284)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027284)]
            [param: In]
            set;
        }

        /// <summary>
        /// Works the same way as LineIndex, using its own DispId.
        /// </summary>
        [DispId(1745027283)]
        public virtual extern int PhoneIndex
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027283)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027283)]
            [param: In]
            set;
        }
    }
}
