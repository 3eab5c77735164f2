/*
 * Declares a COM interface that .NET reaches through a runtime callable wrapper, covering WAV
 * playback, recording, pre-screening, seeking, device and file queries, and a few settings. The
 * calls are dispatched through the COM object, so the member signatures, marshalling attributes
 * and DispIds must match that object. Most methods return an int. Struct-based members exchange
 * WaveFormat, WaveDeviceDetails or WaveFileDetails records, while the members ending in X take or
 * fill the same kind of values as separate scalar and string parameters.
 */
using System;
using System.Runtime.InteropServices;

namespace WAV_Player_Recorder
{
    /// <summary>
    /// ComImport with this Guid binds the interface to an existing COM type. For such interfaces
    /// the member declaration order fixes the vtable slots, so reordering or inserting members
    /// would misroute early-bound calls.
    /// </summary>
    [ComImport]
    [Guid("705FBF97-DEB0-4FE7-BFDF-9C66FAE999D9")]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface cWave___v0
    {
        /// <summary>
        /// BStr return values are converted to managed strings by the interop marshaller.
        /// </summary>
        [DispId(1610809533)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string WaveOutErrText([In] int lErrNum);

        [DispId(1610809534)]
        int PlayPause();

        [DispId(1610809535)]
        int PlayUnPause();

        [DispId(1610809536)]
        int RecordPause();

        [DispId(1610809537)]
        int RecordUnPause();

        [DispId(1610809538)]
        bool IsPausedOut();

        [DispId(1610809539)]
        bool IsPausedIn();

        [DispId(1610809540)]
        bool DonePlay();

        /// <summary>
        /// The key is an optional BSTR, so callers may leave it out.
        /// </summary>
        [DispId(1610809542)]
        int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);

        [DispId(1610809543)]
        int DeInit();

        [DispId(1610809550)]
        int PlayStop();

        /// <summary>
        /// DeviceIndex and BufferSize are in/out, so the callee may write back values. The defaults
        /// of -1 and 800 let C# callers omit these COM ref arguments.
        /// </summary>
        [DispId(1610809552)]
        int PlayStart([In, MarshalAs(UnmanagedType.BStr)] string File, [In, Out, Optional, DefaultParameterValue(-1)] ref int DeviceIndex, [In, Out, Optional, DefaultParameterValue(800)] ref int BufferSize);
        
        [DispId(1610809555)]
        int PreScreenClose();

        /// <summary>
        /// The WaveFormat record is passed in and may be updated on return. ToDeviceIndex defaults
        /// to -1 when omitted.
        /// </summary>
        [DispId(1610809556)]
        int PreScreenOpen([In, Out] ref WaveFormat WaveFormatPreScreen, [In] int ToDeviceIndex = -1);
        
        [DispId(1610809557)]
        int CheckDeviceFormat([In] int DeviceIndex, [In, Out] ref InOut iInOut, [In, Out] ref WaveFormat ChkFormat);

        [DispId(1610809558)]
        int GetPositionSlider();

        [DispId(1610809560)]
        int FileSeek([In, Out] ref int lPosition);

        [DispId(1610809562)]
        int FileSeekSec([In, Out] ref int lPositionSec);

        [DispId(1610809564)]
        int GetPositionSeconds();

        [DispId(1610809566)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSecondsAsTimeString([In, Out] ref int Seconds);

        [DispId(1610809567)]
        bool IsPlaying();

        [DispId(1610809568)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string WaveInErrText([In] int ErrNum);

        [DispId(1610809570)]
        int RecordStart([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In, Out] ref WaveFormat InputFormat, [In, Out, Optional, DefaultParameterValue(8000)] ref int BufferSize);

        [DispId(1610809571)]
        int RecordStop();

        [DispId(1610809580)]
        bool IsRecording();

        [DispId(1610809583)]
        int GetDetailsDevice([In] int DeviceIndex, [In, Out] ref WaveDeviceDetails DeviceDetails, [In] InOut InOut);
        
        [DispId(1610809584)]
        int GetDetailsWaveFile([In, MarshalAs(UnmanagedType.BStr)] string WaveFile,[In, Out] ref WaveFileDetails WaveFileDetailsType);

        [DispId(1610809585)]
        int NumOfWaveDevices([In] InOut InOut);

        [DispId(1610809587)]
        bool IsPreScreen();

        /// <summary>
        /// Each property repeats its DispId on both accessors, so late-bound get and set calls
        /// reach the same member.
        /// </summary>
        [DispId(1745027257)]
        bool CutSilence { [DispId(1745027257)] get; [DispId(1745027257)] [param: In] set; }

        [DispId(1745027256)]
        int CutSilenceVal { [DispId(1745027256)] get; [DispId(1745027256)] [param: In] set; }

        [DispId(1745027255)]
        bool MeterIn { [DispId(1745027255)] get; [DispId(1745027255)] [param: In] set; }

        /// <summary>
        /// Takes sample rate, bit depth and channel count as plain values instead of a WaveFormat
        /// record.
        /// </summary>
        [DispId(1610809601)]
        int PreScreenOpenX([In] int nSamplesPerSec, [In] short wBitsPerSample, [In] short nChannels, [In] int ToDeviceIndex);

        [DispId(1610809602)]
        int CheckDeviceFormatX([In] int DeviceIndex, [In] int iInOut, [In] int nSamplesPerSec, [In] short wBitsPerSample, [In] short nChannels, [In] short cbSize);

        [DispId(1610809608)]
        int RecordStartX([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In] int nSamplesPerSec, [In] int wBitsPerSample, [In] int nChannels, [In] int BufferSize);

        /// <summary>
        /// The name and driver strings are in/out BSTRs that the callee may replace. The caller
        /// reads the results from the ref arguments.
        /// </summary>
        [DispId(1610809619)]
        int GetDetailsDeviceX([In] int DeviceIndex, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceName, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DeviceDriver, [In, Out] ref short DeviceChannels, [In, Out] ref int DeviceFormat, [In] int InOut);

        /// <summary>
        /// Reports each wave-file format field, the name, the path and the length in seconds
        /// through separate ref parameters.
        /// </summary>
        [DispId(1610809620)]
        int GetDetailsWaveFileX([In, MarshalAs(UnmanagedType.BStr)] string WaveFile, [In, Out] ref short wFormatTag, [In, Out] ref short nChannels, [In, Out] ref int nSamplesPerSec, [In, Out] ref int nAvgBytesPerSec, [In, Out] ref short nBlockAlign, [In, Out] ref short wBitsPerSample, [In, Out] ref short cbSize, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FileName, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string FilePath, [In, Out] ref int SecondsLength);
    }
}
