/*
 * Declares the managed side of a COM audio component that plays, records, pauses and seeks wave
 * files and reports on wave devices and wave files. _cWave is the dual interface, and cWaveClass
 * is the imported class that the runtime creates from its GUID. Every cWaveClass method is extern
 * and marked InternalCall, so the runtime routes each call to the COM object, either through the
 * vtable or by DispId. Five operations come in two forms: one passes WaveFormat,
 * WaveDeviceDetails, WaveFileDetails or InOut values, and an X form passes plain ints, shorts and
 * strings instead. Strings cross the boundary as BSTRs.
 */
namespace WAV_Player_Recorder
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with this GUID binds the interface to the COM interface with the same IID, so
    /// member order must match the native vtable. FDual and FDispatchable allow late-bound calls
    /// through IDispatch, which use the DispIds below.
    /// </summary>
    [
        ComImport,
        Guid("1aee85f2-833f-456f-9e8c-93a1a25a1bef"),
        TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)
    ]
    public interface _cWave
    {
        /// <summary>
        /// The int argument is passed by value, and the returned BSTR is marshalled to a managed
        /// string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809533)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string WaveOutErrText([In] int lErrNum);
        /// <summary>
        /// The four pause methods take no arguments and pass the COM side's int result straight
        /// back to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809534)]
        int PlayPause();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809535)]
        int PlayUnPause();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809536)]
        int RecordPause();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809537)]
        int RecordUnPause();
        /// <summary>
        /// By default, a bool return on a COM interface is marshalled as VARIANT_BOOL, so zero
        /// becomes false and any other value becomes true.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809538)]
        bool IsPausedOut();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809539)]
        bool IsPausedIn();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809540)]
        bool DonePlay();
        /// <summary>
        /// sKey is Optional with no default value given, and is sent as a BSTR when supplied.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809542)]
        int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809543)]
        int DeInit();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809550)]
        int PlayStop();
        /// <summary>
        /// Optional with DefaultParameterValue lets a caller omit DeviceIndex and BufferSize, in
        /// which case -1 and 800 are sent. Both are In/Out by reference, so the COM side can write
        /// back into the caller's variables.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809552)]
        int PlayStart([In, MarshalAs(UnmanagedType.BStr)] string File, [In, Out, Optional, DefaultParameterValue(-1)] ref int DeviceIndex, [In, Out, Optional, DefaultParameterValue(800)] ref int BufferSize);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809555)]
        int PreScreenClose();
        /// <summary>
        /// WaveFormatPreScreen is In/Out by reference, so the callee may change the caller's
        /// struct. ToDeviceIndex defaults to -1, the same value PlayStart uses for DeviceIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809556)]
        int PreScreenOpen([In, Out] ref WaveFormat WaveFormatPreScreen, [In] int ToDeviceIndex = -1);
        /// <summary>
        /// Both the direction and the format are passed by reference here, whereas GetDetailsDevice
        /// takes InOut by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809557)]
        int CheckDeviceFormat([In] int DeviceIndex, [In, Out] ref InOut iInOut, [In, Out] ref WaveFormat ChkFormat);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809558)]
        int GetPositionSlider();
        /// <summary>
        /// FileSeek and FileSeekSec take their position by reference, so after the call the
        /// caller's variable holds whatever the COM side left there.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809560)]
        int FileSeek([In, Out] ref int lPosition);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809562)]
        int FileSeekSec([In, Out] ref int lPositionSec);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809564)]
        int GetPositionSeconds();
        /// <summary>
        /// Seconds is In/Out by reference even though a string is returned, so the caller's
        /// variable may also change.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809566)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSecondsAsTimeString([In, Out] ref int Seconds);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809567)]
        bool IsPlaying();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809568)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string WaveInErrText([In] int ErrNum);
        /// <summary>
        /// BufferSize defaults to 8000 when omitted, ten times the 800 used by PlayStart.
        /// InputFormat is In/Out, so the callee can update the format the caller passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809570)]
        int RecordStart([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In, Out] ref WaveFormat InputFormat, [In, Out, Optional, DefaultParameterValue(8000)] ref int BufferSize);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809571)]
        int RecordStop();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809580)]
        bool IsRecording();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809583)]
        int GetDetailsDevice([In] int DeviceIndex, [In, Out] ref WaveDeviceDetails DeviceDetails, [In] InOut InOut);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809584)]
        int GetDetailsWaveFile([In, MarshalAs(UnmanagedType.BStr)] string WaveFile, [In, Out] ref WaveFileDetails WaveFileDetailsType);
        /// <summary>
        /// The direction is passed as an InOut value and the count comes back as the int result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809585)]
        int NumOfWaveDevices([In] InOut InOut);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809587)]
        bool IsPreScreen();
        /// <summary>
        /// Scalar form of PreScreenOpen, taking the format fields as separate values. ToDeviceIndex
        /// has no default here, so callers must pass it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809601)]
        int PreScreenOpenX([In] int nSamplesPerSec, [In] short wBitsPerSample, [In] short nChannels, [In] int ToDeviceIndex);
        /// <summary>
        /// Scalar form of CheckDeviceFormat: the direction is a plain int instead of an InOut
        /// passed by reference, and cbSize is passed alongside the other format fields.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809602)]
        int CheckDeviceFormatX([In] int DeviceIndex, [In] int iInOut, [In] int nSamplesPerSec, [In] short wBitsPerSample, [In] short nChannels, [In] short cbSize);
        /// <summary>
        /// Unlike PreScreenOpenX and CheckDeviceFormatX, bits and channels are int here, not short.
        /// BufferSize has no default, unlike RecordStart's 8000.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809608)]
        int RecordStartX([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In] int nSamplesPerSec, [In] int wBitsPerSample, [In] int nChannels, [In] int BufferSize);
        /// <summary>
        /// The device details come back through the ref arguments. C# requires ref arguments to be
        /// definitely assigned, so callers must initialise every variable, including the strings,
        /// before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809619)]
        int GetDetailsDeviceX([In] int DeviceIndex, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceName, [In, MarshalAs(UnmanagedType.BStr), Out] ref string DeviceDriver, [In, Out] ref short DeviceChannels, [In, Out] ref int DeviceFormat, [In] int InOut);
        /// <summary>
        /// The seven format outputs carry the field names of the Windows WAVEFORMATEX structure.
        /// For PCM, that standard gives nBlockAlign = nChannels * wBitsPerSample / 8 and
        /// nAvgBytesPerSec = nSamplesPerSec * nBlockAlign, so 44100 Hz 16-bit stereo gives 4 and
        /// 176400.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809620)]
        int GetDetailsWaveFileX([In, MarshalAs(UnmanagedType.BStr)] string WaveFile, [In, Out] ref short wFormatTag, [In, Out] ref short nChannels, [In, Out] ref int nSamplesPerSec, [In, Out] ref int nAvgBytesPerSec, [In, Out] ref short nBlockAlign, [In, Out] ref short wBitsPerSample, [In, Out] ref short cbSize, [In, MarshalAs(UnmanagedType.BStr), Out] ref string FileName, [In, MarshalAs(UnmanagedType.BStr), Out] ref string FilePath, [In, Out] ref int SecondsLength);
    }

    /// <summary>
    /// ComImport with this class GUID lets new cWaveClass() create the COM object from its CLSID.
    /// ClassInterfaceType.None adds no generated class interface, so callers see only the
    /// interfaces listed. ComSourceInterfaces names __cWave_Event as the event source.
    /// </summary>
    [
        ComImport,
        ComSourceInterfaces("WAV_Player_Recorder.__cWave\0\0"),
        ClassInterface(ClassInterfaceType.None),
        Guid("ccd8321c-9f12-4d95-8f2b-afc772f3f87b"),
        TypeLibType(TypeLibTypeFlags.FControl)
    ]
    public class cWaveClass : _cWave, cWave, __cWave_Event, _ISubclass
    {
        /// <summary>
        /// Each extern method repeats the DispId of the matching _cWave member and has no body, so
        /// the runtime forwards the call to the COM object. Signatures and DispIds here must stay
        /// in step with _cWave.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809533)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string WaveOutErrText([In] int lErrNum);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809534)]
        public virtual extern int PlayPause();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809535)]
        public virtual extern int PlayUnPause();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809536)]
        public virtual extern int RecordPause();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809537)]
        public virtual extern int RecordUnPause();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809538)]
        public virtual extern bool IsPausedOut();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809539)]
        public virtual extern bool IsPausedIn();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809540)]
        public virtual extern bool DonePlay();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809542)]
        public virtual extern int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809543)]
        public virtual extern int DeInit();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809550)]
        public virtual extern int PlayStop();
        /// <summary>
        /// The Optional defaults are repeated because C# takes default values from the static type
        /// a call is made on. Without them, calls on a cWaveClass variable could not omit
        /// DeviceIndex or BufferSize.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809552)]
        public virtual extern int PlayStart([In, MarshalAs(UnmanagedType.BStr)] string File, [In, Out, Optional, DefaultParameterValue(-1)] ref int DeviceIndex, [In, Out, Optional, DefaultParameterValue(800)] ref int BufferSize);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809555)]
        public virtual extern int PreScreenClose();
        /// <summary>
        /// The -1 default is repeated for the same reason, so calls through cWaveClass may leave
        /// out ToDeviceIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809556)]
        public virtual extern int PreScreenOpen([In, Out] ref WaveFormat WaveFormatPreScreen, [In] int ToDeviceIndex = -1);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809557)]
        public virtual extern int CheckDeviceFormat([In] int DeviceIndex, [In, Out] ref InOut iInOut, [In, Out] ref WaveFormat ChkFormat);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809558)]
        public virtual extern int GetPositionSlider();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809560)]
        public virtual extern int FileSeek([In, Out] ref int lPosition);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809562)]
        public virtual extern int FileSeekSec([In, Out] ref int lPositionSec);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809564)]
        public virtual extern int GetPositionSeconds();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809566)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSecondsAsTimeString([In, Out] ref int Seconds);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809567)]
        public virtual extern bool IsPlaying();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809568)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string WaveInErrText([In] int ErrNum);
        /// <summary>
        /// The default of 8000 matches _cWave.RecordStart, so omitting BufferSize sends the same
        /// value through either type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809570)]
        public virtual extern int RecordStart([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In, Out] ref WaveFormat InputFormat, [In, Out, Optional, DefaultParameterValue(8000)] ref int BufferSize);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809571)]
        public virtual extern int RecordStop();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809580)]
        public virtual extern bool IsRecording();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809583)]
        public virtual extern int GetDetailsDevice([In] int DeviceIndex, [In, Out] ref WaveDeviceDetails DeviceDetails, [In] InOut InOut);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809584)]
        public virtual extern int GetDetailsWaveFile([In, MarshalAs(UnmanagedType.BStr)] string WaveFile, [In, Out] ref WaveFileDetails WaveFileDetailsType);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809585)]
        public virtual extern int NumOfWaveDevices([In] InOut InOut);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809587)]
        public virtual extern bool IsPreScreen();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809601)]
        public virtual extern int PreScreenOpenX([In] int nSamplesPerSec, [In] short wBitsPerSample, [In] short nChannels, [In] int ToDeviceIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809602)]
        public virtual extern int CheckDeviceFormatX([In] int DeviceIndex, [In] int iInOut, [In] int nSamplesPerSec, [In] short wBitsPerSample, [In] short nChannels, [In] short cbSize);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809608)]
        public virtual extern int RecordStartX([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In] int nSamplesPerSec, [In] int wBitsPerSample, [In] int nChannels, [In] int BufferSize);
        /// <summary>
        /// The string outputs are BSTRs marshalled in both directions, matching the _cWave
        /// declaration.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809619)]
        public virtual extern int GetDetailsDeviceX([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr), Out] ref string DeviceName, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceDriver, [In, Out] ref short DeviceChannels, [In, Out] ref int DeviceFormat, [In] int InOut);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809620)]
        public virtual extern int GetDetailsWaveFileX([In, MarshalAs(UnmanagedType.BStr)] string WaveFile, [In, Out] ref short wFormatTag, [In, Out] ref short nChannels, [In, Out] ref int nSamplesPerSec, [In, Out] ref int nAvgBytesPerSec, [In, Out] ref short nBlockAlign, [In, Out] ref short wBitsPerSample, [In, Out] ref short cbSize, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FileName, [In, MarshalAs(UnmanagedType.BStr), Out] ref string FilePath, [In, Out] ref int SecondsLength);
        /// <summary>
        /// WindowProc has no DispId and is not declared on _cWave. Its window handle, message and
        /// both message parameters all cross as 32-bit ints.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int WindowProc([In] int hWnd, [In] int iMsg, [In] int wParam, [In] int lParam);
    }
}
