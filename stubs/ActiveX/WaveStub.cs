// Stand-in for the wave player/recorder component (cWave, CLSID ccd8321c-9f12-4d95-8f2b-afc772f3f87b)
// and the sound devices behind it. Device 0 is a sound card whose input is silent, device 1 the
// voice modem line's wave device (TapiStub.LineWaveDevice), whose input carries the far end: a
// 440 Hz tone at half scale, one second on and one second off; -1 is the default device. Output
// goes nowhere, in real time. The members the programs do not reach throw NotImplementedException.
namespace ActiveXStubs
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.IO;
    using System.Runtime.InteropServices;
    using System.Text;
    using WAV_Player_Recorder;

    [Guid("ccd8321c-9f12-4d95-8f2b-afc772f3f87b")]
    public class WaveStub : ComponentStub, cWave___v0
    {
        private const int MMSYSERR_BADDEVICEID = 2;
        private const int MMSYSERR_NOTENABLED = 3;
        private const int MMSYSERR_ALLOCATED = 4;
        private const int MMSYSERR_INVALHANDLE = 5;
        private const int WAVERR_BADFORMAT = 32;
        private const int WAVERR_STILLPLAYING = 33;
        private const int MMIOERR_FILENOTFOUND = 257;
        private const int MMIOERR_CANNOTOPEN = 259;

        private static readonly Dictionary<int, string> ErrorTexts = new Dictionary<int, string>
        {
            { 0, "Success." },
            { MMSYSERR_BADDEVICEID, "MMSYSERR_BADDEVICEID: there is no wave device with this number." },
            { MMSYSERR_NOTENABLED, "MMSYSERR_NOTENABLED: the component is not initialised with a valid key." },
            { MMSYSERR_ALLOCATED, "MMSYSERR_ALLOCATED: a recording is already running." },
            { MMSYSERR_INVALHANDLE, "MMSYSERR_INVALHANDLE: nothing is open to do this with." },
            { WAVERR_BADFORMAT, "WAVERR_BADFORMAT: the format is not PCM with 1 or 2 channels, 8 or 16 bits and a positive rate." },
            { WAVERR_STILLPLAYING, "WAVERR_STILLPLAYING: a file is already playing." },
            { MMIOERR_FILENOTFOUND, "MMIOERR_FILENOTFOUND: the file does not exist." },
            { MMIOERR_CANNOTOPEN, "MMIOERR_CANNOTOPEN: the file cannot be opened." },
        };

        private const int HeaderSize = 44;
        private const int TickMs = 100;

        private sealed class Run
        {
            public readonly Stopwatch Clock = new Stopwatch();
            public WaveFormat Format;
            public long Bytes;
            public bool Paused;
            public int Device;

            public long Due => Clock.ElapsedTicks * Format.nAvgBytesPerSec / Stopwatch.Frequency / Format.nBlockAlign * Format.nBlockAlign;
        }

        private Run recording;
        private FileStream recordFile;
        private Run playing;
        private bool preScreen;

        public bool CutSilence { get; set; }

        public int CutSilenceVal { get; set; }

        public bool MeterIn { get; set; }

        public int Init(string sKey)
        {
            return TakeKey(sKey) ? 0 : MMSYSERR_NOTENABLED;
        }

        public int DeInit()
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            if (recording != null) RecordStop();
            playing = null;
            preScreen = false;
            EndLicence();
            return 0;
        }

        public string WaveOutErrText(int lErrNum)
        {
            return ErrorText(ErrorTexts, lErrNum);
        }

        public string WaveInErrText(int ErrNum)
        {
            return WaveOutErrText(ErrNum);
        }

        private static bool ValidDevice(int device)
        {
            return device >= -1 && device <= TapiStub.LineWaveDevice;
        }

        /// <summary>PCM, 1 or 2 channels, 8 or 16 bits, a positive rate; completes the derived fields.</summary>
        private static bool ValidFormat(ref WaveFormat format)
        {
            if (format.wFormatTag != 1 || (format.nChannels != 1 && format.nChannels != 2) || (format.wBitsPerSample != 8 && format.wBitsPerSample != 16) || format.nSamplesPerSec <= 0)
            {
                return false;
            }
            format.nBlockAlign = (short)(format.nChannels * format.wBitsPerSample / 8);
            format.nAvgBytesPerSec = format.nSamplesPerSec * format.nBlockAlign;
            return true;
        }

        public int RecordStart(int DeviceIndex, string sFileName, ref WaveFormat InputFormat, ref int BufferSize)
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            if (recording != null) return MMSYSERR_ALLOCATED;
            if (!ValidDevice(DeviceIndex)) return MMSYSERR_BADDEVICEID;
            if (!ValidFormat(ref InputFormat)) return WAVERR_BADFORMAT;
            try
            {
                recordFile = new FileStream(sFileName, FileMode.Create, FileAccess.ReadWrite);
            }
            catch (Exception e) when (e is IOException || e is ArgumentException || e is UnauthorizedAccessException || e is NotSupportedException)
            {
                return MMIOERR_CANNOTOPEN;
            }
            Run run = recording = new Run { Format = InputFormat, Device = DeviceIndex };
            WriteHeader(recordFile, run.Format, 0);
            run.Clock.Start();
            Every(TickMs, () =>
            {
                if (recording != run) return false;
                RecordDue(run);
                return true;
            });
            return 0;
        }

        /// <summary>Writes the input that the device has taken since the last tick, and meters it.</summary>
        private void RecordDue(Run run)
        {
            long count = run.Due - run.Bytes;
            if (count <= 0) return;
            byte[] block = new byte[count];
            int frame = run.Format.nBlockAlign;
            int bytesPerSample = run.Format.wBitsPerSample / 8;
            long first = run.Bytes / frame;
            int peak = 0;
            for (int i = 0; i < count / frame; i++)
            {
                long n = first + i;
                bool toneOn = run.Device == TapiStub.LineWaveDevice && (n / run.Format.nSamplesPerSec) % 2 == 0;
                double value = toneOn ? 0.5 * Math.Sin(2 * Math.PI * 440 * n / run.Format.nSamplesPerSec) : 0;
                for (int c = 0; c < run.Format.nChannels; c++)
                {
                    WriteSample(block, i * frame + c * bytesPerSample, bytesPerSample, value);
                }
                peak = Math.Max(peak, Level(block, i * frame, frame, bytesPerSample));
            }
            recordFile.Write(block, 0, block.Length);
            run.Bytes += count;
            if (MeterIn)
            {
                Fire<__cWave>(s => s.InMeter(peak));
            }
        }

        private static void WriteSample(byte[] block, int at, int bytesPerSample, double value)
        {
            if (bytesPerSample == 1)
            {
                block[at] = (byte)(128 + (int)Math.Round(value * 127));
            }
            else
            {
                short sample = (short)Math.Round(value * 32767);
                block[at] = (byte)sample;
                block[at + 1] = (byte)(sample >> 8);
            }
        }

        /// <summary>The loudest sample of a frame, in percent of full scale.</summary>
        private static int Level(byte[] data, int at, int frame, int bytesPerSample)
        {
            int level = 0;
            for (int i = at; i < at + frame; i += bytesPerSample)
            {
                int magnitude = bytesPerSample == 1 ? Math.Abs(data[i] - 128) * 100 / 128 : Math.Abs((int)BitConverter.ToInt16(data, i)) * 100 / 32768;
                level = Math.Max(level, magnitude);
            }
            return level;
        }

        public int RecordStop()
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            Run run = recording;
            if (run == null) return MMSYSERR_INVALHANDLE;
            if (!run.Paused) RecordDue(run);
            recording = null;
            if (CutSilence)
            {
                byte[] data = new byte[run.Bytes];
                recordFile.Position = HeaderSize;
                recordFile.Read(data, 0, data.Length);
                int frame = run.Format.nBlockAlign;
                long kept = data.Length / frame;
                while (kept > 0 && Level(data, (int)(kept - 1) * frame, frame, run.Format.wBitsPerSample / 8) < CutSilenceVal)
                {
                    kept--;
                }
                run.Bytes = kept * frame;
            }
            recordFile.SetLength(HeaderSize + run.Bytes);
            recordFile.Position = 0;
            WriteHeader(recordFile, run.Format, run.Bytes);
            recordFile.Dispose();
            recordFile = null;
            After(1, () => Fire<__cWave>(s => s.DoneRecord()));
            return 0;
        }

        private static void WriteHeader(Stream stream, WaveFormat format, long dataBytes)
        {
            BinaryWriter writer = new BinaryWriter(stream, Encoding.ASCII, true);
            writer.Write(Encoding.ASCII.GetBytes("RIFF"));
            writer.Write((int)(HeaderSize - 8 + dataBytes));
            writer.Write(Encoding.ASCII.GetBytes("WAVEfmt "));
            writer.Write(16);
            writer.Write(format.wFormatTag);
            writer.Write(format.nChannels);
            writer.Write(format.nSamplesPerSec);
            writer.Write(format.nAvgBytesPerSec);
            writer.Write(format.nBlockAlign);
            writer.Write(format.wBitsPerSample);
            writer.Write(Encoding.ASCII.GetBytes("data"));
            writer.Write((int)dataBytes);
            writer.Flush();
        }

        /// <summary>Reads a wave file's format and data length; 0, or the error for a missing or bad file.</summary>
        internal static int ReadHeader(string file, out WaveFormat format, out long dataBytes)
        {
            format = new WaveFormat();
            dataBytes = 0;
            if (string.IsNullOrEmpty(file) || !File.Exists(file)) return MMIOERR_FILENOTFOUND;
            try
            {
                using (BinaryReader reader = new BinaryReader(File.OpenRead(file)))
                {
                    if (Encoding.ASCII.GetString(reader.ReadBytes(4)) != "RIFF") return WAVERR_BADFORMAT;
                    reader.ReadInt32();
                    if (Encoding.ASCII.GetString(reader.ReadBytes(4)) != "WAVE") return WAVERR_BADFORMAT;
                    bool haveFormat = false;
                    while (reader.BaseStream.Position + 8 <= reader.BaseStream.Length)
                    {
                        string id = Encoding.ASCII.GetString(reader.ReadBytes(4));
                        long size = reader.ReadUInt32();
                        long next = reader.BaseStream.Position + size + (size & 1);
                        if (id == "fmt " && size >= 16)
                        {
                            format.wFormatTag = reader.ReadInt16();
                            format.nChannels = reader.ReadInt16();
                            format.nSamplesPerSec = reader.ReadInt32();
                            format.nAvgBytesPerSec = reader.ReadInt32();
                            format.nBlockAlign = reader.ReadInt16();
                            format.wBitsPerSample = reader.ReadInt16();
                            format.cbSize = size > 16 ? reader.ReadInt16() : (short)0;
                            haveFormat = true;
                        }
                        else if (id == "data" && haveFormat)
                        {
                            dataBytes = Math.Min(size, reader.BaseStream.Length - reader.BaseStream.Position);
                            WaveFormat check = format;
                            return ValidFormat(ref check) && check.nAvgBytesPerSec == format.nAvgBytesPerSec ? 0 : WAVERR_BADFORMAT;
                        }
                        reader.BaseStream.Position = next;
                    }
                }
            }
            catch (IOException)
            {
                return MMIOERR_CANNOTOPEN;
            }
            return WAVERR_BADFORMAT;
        }

        public int GetDetailsWaveFile(string WaveFile, ref WaveFileDetails WaveFileDetailsType)
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            WaveFormat format;
            long dataBytes;
            int error = ReadHeader(WaveFile, out format, out dataBytes);
            if (error != 0) return error;
            string path = Path.GetFullPath(WaveFile);
            WaveFileDetailsType.wFormatTag = format.wFormatTag;
            WaveFileDetailsType.nChannels = format.nChannels;
            WaveFileDetailsType.nSamplesPerSec = format.nSamplesPerSec;
            WaveFileDetailsType.nAvgBytesPerSec = format.nAvgBytesPerSec;
            WaveFileDetailsType.nBlockAlign = format.nBlockAlign;
            WaveFileDetailsType.wBitsPerSample = format.wBitsPerSample;
            WaveFileDetailsType.cbSize = format.cbSize;
            WaveFileDetailsType.FileName = Path.GetFileName(path);
            WaveFileDetailsType.FilePath = Path.GetDirectoryName(path);
            WaveFileDetailsType.SecondsLength = (int)(dataBytes / format.nAvgBytesPerSec);
            return 0;
        }

        public int PlayStart(string File, ref int DeviceIndex, ref int BufferSize)
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            if (playing != null) return WAVERR_STILLPLAYING;
            if (!ValidDevice(DeviceIndex)) return MMSYSERR_BADDEVICEID;
            WaveFormat format;
            long dataBytes;
            int error = ReadHeader(File, out format, out dataBytes);
            if (error != 0) return error;
            Run run = playing = new Run { Format = format, Bytes = dataBytes, Device = DeviceIndex };
            run.Clock.Start();
            Every(TickMs, () =>
            {
                if (playing != run) return false;
                if (run.Due < run.Bytes) return true;
                EndPlay();
                return false;
            });
            return 0;
        }

        private void EndPlay()
        {
            playing = null;
            Fire<__cWave>(s => s.DonePlay());
        }

        private long Played => playing == null ? 0 : Math.Min(playing.Due, playing.Bytes);

        public int GetPositionSeconds()
        {
            return playing == null ? 0 : (int)(Played / playing.Format.nAvgBytesPerSec);
        }

        public int GetPositionSlider()
        {
            return playing == null || playing.Bytes == 0 ? 0 : (int)(Played * 100 / playing.Bytes);
        }

        public string GetSecondsAsTimeString(ref int Seconds)
        {
            return string.Format("{0}:{1:00}:{2:00}", Seconds / 3600, Seconds / 60 % 60, Seconds % 60);
        }

        public bool IsPlaying()
        {
            return playing != null;
        }

        public bool IsRecording()
        {
            return recording != null;
        }

        private static int Pause(Run run, bool pause)
        {
            if (run == null) return MMSYSERR_INVALHANDLE;
            run.Paused = pause;
            if (pause) run.Clock.Stop(); else run.Clock.Start();
            return 0;
        }

        public int PlayPause()
        {
            return Licensed ? Pause(playing, true) : MMSYSERR_NOTENABLED;
        }

        public int PlayUnPause()
        {
            return Licensed ? Pause(playing, false) : MMSYSERR_NOTENABLED;
        }

        public int RecordPause()
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            if (recording != null && !recording.Paused) RecordDue(recording);
            return Pause(recording, true);
        }

        public int RecordUnPause()
        {
            return Licensed ? Pause(recording, false) : MMSYSERR_NOTENABLED;
        }

        public bool IsPausedOut()
        {
            return playing != null && playing.Paused;
        }

        public bool IsPausedIn()
        {
            return recording != null && recording.Paused;
        }

        public int PlayStop()
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            if (playing == null) return MMSYSERR_INVALHANDLE;
            EndPlay();
            return 0;
        }

        public int PreScreenOpen(ref WaveFormat WaveFormatPreScreen, int ToDeviceIndex = -1)
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            if (!ValidFormat(ref WaveFormatPreScreen)) return WAVERR_BADFORMAT;
            if (!ValidDevice(ToDeviceIndex)) return MMSYSERR_BADDEVICEID;
            preScreen = true;
            return 0;
        }

        public int PreScreenClose()
        {
            if (!Licensed) return MMSYSERR_NOTENABLED;
            if (!preScreen) return MMSYSERR_INVALHANDLE;
            preScreen = false;
            return 0;
        }

        public bool IsPreScreen()
        {
            return preScreen;
        }

        public bool DonePlay() { throw new NotImplementedException(); }
        public int CheckDeviceFormat(int DeviceIndex, ref InOut iInOut, ref WaveFormat ChkFormat) { throw new NotImplementedException(); }
        public int FileSeek(ref int lPosition) { throw new NotImplementedException(); }
        public int FileSeekSec(ref int lPositionSec) { throw new NotImplementedException(); }
        public int GetDetailsDevice(int DeviceIndex, ref WaveDeviceDetails DeviceDetails, InOut InOut) { throw new NotImplementedException(); }
        public int NumOfWaveDevices(InOut InOut) { throw new NotImplementedException(); }
        public int PreScreenOpenX(int nSamplesPerSec, short wBitsPerSample, short nChannels, int ToDeviceIndex) { throw new NotImplementedException(); }
        public int CheckDeviceFormatX(int DeviceIndex, int iInOut, int nSamplesPerSec, short wBitsPerSample, short nChannels, short cbSize) { throw new NotImplementedException(); }
        public int RecordStartX(int DeviceIndex, string sFileName, int nSamplesPerSec, int wBitsPerSample, int nChannels, int BufferSize) { throw new NotImplementedException(); }
        public int GetDetailsDeviceX(int DeviceIndex, ref string DeviceName, ref string DeviceDriver, ref short DeviceChannels, ref int DeviceFormat, int InOut) { throw new NotImplementedException(); }
        public int GetDetailsWaveFileX(string WaveFile, ref short wFormatTag, ref short nChannels, ref int nSamplesPerSec, ref int nAvgBytesPerSec, ref short nBlockAlign, ref short wBitsPerSample, ref short cbSize, ref string FileName, ref string FilePath, ref int SecondsLength) { throw new NotImplementedException(); }
    }
}
