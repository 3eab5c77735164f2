namespace WaveTTS_ActiveX
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The text-to-speech component's interface, with the members the wrapper calls. Members are
    /// called by DispId; the property DispIds are the ones the wrapper documents.
    /// </summary>
    [ComImport]
    [Guid("4D2A8B61-7C3E-4F90-A1D5-6E8B2C9F0A13")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface _cWaveTTS
    {
        [DispId(1745027114)]
        int Voice_Rate { [DispId(1745027114)] get; [DispId(1745027114)] [param: In] set; }

        [DispId(1745027113)]
        int Voice_Volume { [DispId(1745027113)] get; [DispId(1745027113)] [param: In] set; }

        [DispId(1745027112)]
        TTSFlags Voice_Flags { [DispId(1745027112)] [param: In] set; }

        [DispId(1745027111)]
        int Voice_Index { [DispId(1745027111)] [param: In] set; }

        [DispId(1745027110)]
        VoiceFormats Voice_Format { [DispId(1745027110)] [param: In] set; }

        [DispId(1745027109)]
        int Voice_Output { [DispId(1745027109)] [param: In] set; }

        [DispId(1745027108)]
        bool IsTTSPause { [DispId(1745027108)] get; }

        [DispId(1745027107)]
        bool IsTTSSpeaking { [DispId(1745027107)] get; }

        /// <summary>
        /// sKey is optional; Init comes before the other calls and DeInit after them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        int Init([In, Optional, MarshalAs(UnmanagedType.BStr)] string sKey);

        [MethodImpl(MethodImplOptions.InternalCall)]
        int DeInit();

        [MethodImpl(MethodImplOptions.InternalCall)]
        VBA.Collection GetVoices();

        [MethodImpl(MethodImplOptions.InternalCall)]
        VBA.Collection GetOutputs();

        /// <summary>
        /// Raises one Formats event for each format.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetFormats();

        [MethodImpl(MethodImplOptions.InternalCall)]
        int Speak([In, MarshalAs(UnmanagedType.BStr)] string sText);

        /// <summary>
        /// bDoEvents lets the caller's messages run while the file is written.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        int SpeakToWaveFile([In, MarshalAs(UnmanagedType.BStr)] string sText, [In, MarshalAs(UnmanagedType.BStr)] string sFileName, [In, Out, Optional, DefaultParameterValue(false)] ref bool bDoEvents);

        /// <summary>
        /// True pauses the speech, False resumes it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        int SpeakPause([In, Out, Optional, DefaultParameterValue(true)] ref bool bVal);

        [MethodImpl(MethodImplOptions.InternalCall)]
        int SpeakStop();
    }

    /// <summary>
    /// The source interface: the component's events, by DispId.
    /// </summary>
    [ComImport, Guid("9E4F1C27-3B8A-4D6E-B2F0-5A7C1D3E8F42"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __cWaveTTS
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void Start();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void Word([In, Out] ref int position, [In, Out] ref int length);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void Done();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        void Error([In, Out] ref int lErrNum, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string sErrDescription);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
        void Formats([In, Out, MarshalAs(UnmanagedType.BStr)] ref string sFormatName, [In, Out] ref int sFormatValue);
    }

    /// <summary>
    /// How a text is spoken; the values of SAPI's speak flags.
    /// </summary>
    [Flags]
    public enum TTSFlags
    {
        Default = 0,
        PurgeBeforeSpeak = 2,
        IsXML = 8,
        NLPSpeakPunc = 64
    }

    /// <summary>
    /// The audio format of the speech; the values of SAPI's audio formats: from 4 on, four to a
    /// sample rate (8, 11, 12, 16, 22, 24, 32, 44 and 48 kHz), in the order 8-bit mono, 8-bit
    /// stereo, 16-bit mono, 16-bit stereo.
    /// </summary>
    public enum VoiceFormats
    {
        SAFTDefault = -1,
        SAFT8kHz8BitMono = 4,
        SAFT8kHz16BitMono = 6,
        SAFT11kHz16BitMono = 10,
        SAFT16kHz16BitMono = 18,
        SAFT22kHz16BitMono = 22,
        SAFT44kHz16BitMono = 34,
        SAFT44kHz16BitStereo = 35
    }
}
