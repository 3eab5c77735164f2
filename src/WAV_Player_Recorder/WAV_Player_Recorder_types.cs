namespace WAV_Player_Recorder
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// A WAVEFORMATEX: the fields in its order and sizes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4)]
    public struct WaveFormat
    {
        public short wFormatTag;
        public short nChannels;
        public int nSamplesPerSec;
        public int nAvgBytesPerSec;
        public short nBlockAlign;
        public short wBitsPerSample;
        public short cbSize;
    }

    /// <summary>
    /// What GetDetailsWaveFile reads from a wave file: its format, its name and folder, and its
    /// length in seconds (the values GetDetailsWaveFileX returns one by one).
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4)]
    public struct WaveFileDetails
    {
        public short wFormatTag;
        public short nChannels;
        public int nSamplesPerSec;
        public int nAvgBytesPerSec;
        public short nBlockAlign;
        public short wBitsPerSample;
        public short cbSize;
        [MarshalAs(UnmanagedType.BStr)]
        public string FileName;
        [MarshalAs(UnmanagedType.BStr)]
        public string FilePath;
        public int SecondsLength;
    }

    /// <summary>
    /// What GetDetailsDevice reports of a wave device (the values GetDetailsDeviceX returns one by
    /// one).
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4)]
    public struct WaveDeviceDetails
    {
        [MarshalAs(UnmanagedType.BStr)]
        public string DeviceName;
        [MarshalAs(UnmanagedType.BStr)]
        public string DeviceDriver;
        public short DeviceChannels;
        public int DeviceFormat;
    }

    /// <summary>
    /// The direction of a wave device.
    /// </summary>
    public enum InOut
    {
        WaveIn = 0,
        WaveOut = 1
    }

    /// <summary>
    /// The source interface: the component's events, by DispId.
    /// </summary>
    [ComImport, Guid("B5E3A4C1-52F6-4D0B-9C1E-3F8A2D6E7B10"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __cWave
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void DonePlay();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
        void DoneRecord();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void InMeter([In] int meter);
    }

    /// <summary>
    /// The coclass interface: _cWave for the calls and __cWave_Event for the events.
    /// </summary>
    [ComImport, Guid("1aee85f2-833f-456f-9e8c-93a1a25a1bef"), CoClass(typeof(cWaveClass))]
    public interface cWave : _cWave, __cWave_Event
    {
    }

    /// <summary>
    /// The event side of the coclass; events reach a client through a __cWave sink.
    /// </summary>
    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __cWave_Event
    {
    }

    /// <summary>
    /// The window procedure the component subclasses its window with.
    /// </summary>
    [ComImport, Guid("6C1E0B7A-3D2F-4E85-A9B4-0F7C2E1D5A36"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _ISubclass
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        int WindowProc([In] int hWnd, [In] int iMsg, [In] int wParam, [In] int lParam);
    }
}
