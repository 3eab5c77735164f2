/*
 * Declares the event interface that a COM object calls through IDispatch to report dialing,
 * connection, caller ID, digits, rings and numbered results. Calls arrive by dispatch ID rather
 * than by slot order, and __cTapi_SinkHelper implements this interface to hand each call on to a
 * .NET delegate.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [ComImport, Guid("CDF361E2-443E-4E3D-8BF6-13CD6277D6B1"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __cTapi
    {
        /// <summary>
        /// The COM side invokes these methods by DispId, numbered 1 to 10 across the interface;
        /// renumbering one means calls made with the old id no longer reach it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
        void CallerID([MarshalAs(UnmanagedType.BStr), In] string CallerName, [In, MarshalAs(UnmanagedType.BStr)] string CallerNumber);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        void Connected();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void Dialing();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        void Disconnected();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
        void DoneGenerateDigits();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
        void Idle();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void IncomingCall();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
        void MonitorDigit([MarshalAs(UnmanagedType.BStr), In] string Digit);
        /// <summary>
        /// String and int arguments arrive as plain values and every method is void, so nothing can
        /// be reported back to the COM caller through a return value.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ProcNumber([In] int ProcNumber, [In] int ResultNumber);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void Ring([In] int RingNumber);
    }
}
