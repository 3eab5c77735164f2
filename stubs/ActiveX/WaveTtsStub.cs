// Stand-in for the text-to-speech component (cWaveTTS, CLSID dd601830-73c2-47dd-811d-7bc62f9a4f7f).
// It hands the speech to Debian's espeak-ng and writes the chosen format with sox. Its one output
// stands in for a sound device: it takes the speech in real time and discards the sound.
namespace ActiveXStubs
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Text.RegularExpressions;
    using System.Windows.Forms;
    using WAV_Player_Recorder;
    using WaveTTS_ActiveX;

    [Guid("dd601830-73c2-47dd-811d-7bc62f9a4f7f")]
    public class WaveTtsStub : ComponentStub, _cWaveTTS
    {
        private const int TTSERR_NOTLICENSED = 1;
        private const int TTSERR_EMPTYTEXT = 2;
        private const int TTSERR_CANNOTWRITE = 3;
        private const int TTSERR_BADINDEX = 4;
        private const int TTSERR_ENGINE = 5;
        private const int TTSERR_NOTSPEAKING = 6;
        private const int TTSERR_BUSY = 7;

        private static readonly Dictionary<int, string> ErrorTexts = new Dictionary<int, string>
        {
            { TTSERR_NOTLICENSED, "The component is not initialised with a valid key." },
            { TTSERR_EMPTYTEXT, "There is no text to speak." },
            { TTSERR_CANNOTWRITE, "The wave file cannot be written." },
            { TTSERR_BADINDEX, "There is no voice, output or format with this index." },
            { TTSERR_ENGINE, "The speech engine failed." },
            { TTSERR_NOTSPEAKING, "Nothing is being spoken." },
            { TTSERR_BUSY, "A text is already being spoken." },
        };

        private static readonly int[] Rates = { 8000, 11025, 12000, 16000, 22050, 24000, 32000, 44100, 48000 };
        private const string OutputName = "Stand-in output (discards the sound)";

        private List<string[]> voices;
        private int rate;
        private int volume = 100;
        private TTSFlags flags;
        private int voice = -1;
        private VoiceFormats format = VoiceFormats.SAFTDefault;
        private Stopwatch speech;
        private bool paused;

        public int Voice_Rate
        {
            get { return rate; }
            set { if (Allowed()) rate = Math.Max(-10, Math.Min(10, value)); }
        }

        public int Voice_Volume
        {
            get { return volume; }
            set { if (Allowed()) volume = Math.Max(0, Math.Min(100, value)); }
        }

        public TTSFlags Voice_Flags
        {
            set { if (Allowed()) flags = value; }
        }

        public int Voice_Index
        {
            set
            {
                if (!Allowed()) return;
                if (value < 0 || value >= Voices().Count) RaiseError(TTSERR_BADINDEX);
                else voice = value;
            }
        }

        public VoiceFormats Voice_Format
        {
            set
            {
                if (!Allowed()) return;
                if (!Enum.IsDefined(typeof(VoiceFormats), value)) RaiseError(TTSERR_BADINDEX);
                else format = value;
            }
        }

        public int Voice_Output
        {
            set { if (Allowed() && value != 0) RaiseError(TTSERR_BADINDEX); }
        }

        public bool IsTTSPause => speech != null && paused;

        public bool IsTTSSpeaking => speech != null;

        /// <summary>True once licensed; else the Error event tells why the call did nothing.</summary>
        private bool Allowed()
        {
            if (!Licensed) RaiseError(TTSERR_NOTLICENSED);
            return Licensed;
        }

        private int RaiseError(int number, string detail = null)
        {
            string text = ErrorTexts[number] + (detail == null ? "" : " " + detail);
            After(1, () => Fire<__cWaveTTS>(s =>
            {
                int n = number;
                string t = text;
                s.Error(ref n, ref t);
            }));
            return number;
        }

        public int Init(string sKey)
        {
            return TakeKey(sKey) ? 0 : TTSERR_NOTLICENSED;
        }

        public int DeInit()
        {
            if (!Licensed) return TTSERR_NOTLICENSED;
            speech = null;
            EndLicence();
            return 0;
        }

        /// <summary>espeak-ng's voices: each its language (what -v takes) and its name.</summary>
        private List<string[]> Voices()
        {
            if (voices == null)
            {
                string listing;
                voices = Run("espeak-ng", "--voices", out listing) == 0
                    ? listing.Split('\n').Skip(1).Select(l => l.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries)).Where(f => f.Length >= 4).Select(f => new[] { f[1], f[3].Replace('_', ' ') }).ToList()
                    : new List<string[]>();
            }
            return voices;
        }

        public VBA.Collection GetVoices()
        {
            VBA.Collection list = new VBA.Collection();
            if (Allowed())
            {
                foreach (string[] v in Voices()) list.Add(v[1]);
            }
            return list;
        }

        public VBA.Collection GetOutputs()
        {
            VBA.Collection list = new VBA.Collection();
            if (Allowed()) list.Add(OutputName);
            return list;
        }

        public int GetFormats()
        {
            if (!Licensed) return TTSERR_NOTLICENSED;
            foreach (VoiceFormats f in Enum.GetValues(typeof(VoiceFormats)))
            {
                After(1, () => Fire<__cWaveTTS>(s =>
                {
                    string name = f.ToString();
                    int value = (int)f;
                    s.Formats(ref name, ref value);
                }));
            }
            return 0;
        }

        private static int Run(string program, string arguments, out string output, bool doEvents = false)
        {
            ProcessStartInfo start = new ProcessStartInfo(program, arguments) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true, CreateNoWindow = true };
            try
            {
                using (Process process = Process.Start(start))
                {
                    var stdout = process.StandardOutput.ReadToEndAsync();
                    var stderr = process.StandardError.ReadToEndAsync();
                    while (!process.WaitForExit(20))
                    {
                        if (doEvents) Application.DoEvents();
                    }
                    output = stdout.Result + stderr.Result;
                    return process.ExitCode;
                }
            }
            catch (Win32Exception e)
            {
                output = program + ": " + e.Message;
                return -1;
            }
        }

        private static string Quote(string path)
        {
            return "\"" + path.Replace("\"", "\\\"") + "\"";
        }

        /// <summary>Speaks text into a wave file of the chosen format; 0, or the error raised.</summary>
        private int Synthesize(string text, string file, bool doEvents)
        {
            string textFile = Path.GetTempFileName();
            string wave = textFile + ".wav";
            try
            {
                File.WriteAllText(textFile, text);
                string arguments = "-s " + (int)Math.Max(80, Math.Min(450, Math.Round(175 * Math.Pow(1.1, rate)))) + " -a " + volume
                    + (voice >= 0 ? " -v " + Voices()[voice][0] : "")
                    + ((flags & TTSFlags.IsXML) != 0 ? " -m" : "")
                    + ((flags & TTSFlags.NLPSpeakPunc) != 0 ? " --punct" : "")
                    + " -w " + Quote(wave) + " -f " + Quote(textFile);
                string output;
                if (Run("espeak-ng", arguments, out output, doEvents) != 0) return RaiseError(TTSERR_ENGINE, output.Trim());
                if (format == VoiceFormats.SAFTDefault)
                {
                    try
                    {
                        File.Copy(wave, file, true);
                    }
                    catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is ArgumentException || e is NotSupportedException)
                    {
                        return RaiseError(TTSERR_CANNOTWRITE, e.Message);
                    }
                    return 0;
                }
                int kind = ((int)format - 4) % 4;
                string convert = Quote(wave) + " -r " + Rates[((int)format - 4) / 4] + " -b " + (kind < 2 ? 8 : 16) + " -c " + (kind % 2 + 1) + " -t wav " + Quote(file);
                return Run("sox", convert, out output, doEvents) == 0 ? 0 : RaiseError(TTSERR_CANNOTWRITE, output.Trim());
            }
            finally
            {
                File.Delete(textFile);
                File.Delete(wave);
            }
        }

        /// <summary>Each word of the text: its position (from 0) and length.</summary>
        private static List<int[]> Words(string text)
        {
            return Regex.Matches(text, @"\S+").Cast<Match>().Select(m => new[] { m.Index, m.Length }).ToList();
        }

        private void FireWord(int[] word)
        {
            Fire<__cWaveTTS>(s =>
            {
                int position = word[0];
                int length = word[1];
                s.Word(ref position, ref length);
            });
        }

        public int SpeakToWaveFile(string sText, string sFileName, ref bool bDoEvents)
        {
            if (!Licensed) return TTSERR_NOTLICENSED;
            if (string.IsNullOrWhiteSpace(sText)) return RaiseError(TTSERR_EMPTYTEXT);
            int error = Synthesize(sText, sFileName, bDoEvents);
            if (error != 0) return error;
            After(1, () =>
            {
                Fire<__cWaveTTS>(s => s.Start());
                Words(sText).ForEach(FireWord);
                Fire<__cWaveTTS>(s => s.Done());
            });
            return 0;
        }

        public int Speak(string sText)
        {
            if (!Licensed) return TTSERR_NOTLICENSED;
            if (string.IsNullOrWhiteSpace(sText)) return RaiseError(TTSERR_EMPTYTEXT);
            if (speech != null)
            {
                if ((flags & TTSFlags.PurgeBeforeSpeak) == 0) return RaiseError(TTSERR_BUSY);
                speech = null;
            }
            string wave = Path.GetTempFileName();
            WaveFormat heard;
            long bytes;
            try
            {
                int error = Synthesize(sText, wave, false);
                if (error != 0) return error;
                WaveStub.ReadHeader(wave, out heard, out bytes);
            }
            finally
            {
                File.Delete(wave);
            }
            double seconds = heard.nAvgBytesPerSec > 0 ? (double)bytes / heard.nAvgBytesPerSec : 0;
            Stopwatch clock = speech = Stopwatch.StartNew();
            paused = false;
            List<int[]> words = Words(sText);
            int spoken = 0;
            After(1, () => Fire<__cWaveTTS>(s => s.Start()));
            Every(50, () =>
            {
                if (speech != clock) return false;
                double at = clock.Elapsed.TotalSeconds;
                while (spoken < words.Count && seconds * words[spoken][0] / sText.Length <= at) FireWord(words[spoken++]);
                if (at < seconds) return true;
                speech = null;
                Fire<__cWaveTTS>(s => s.Done());
                return false;
            });
            return 0;
        }

        public int SpeakPause(ref bool bVal)
        {
            if (!Licensed) return TTSERR_NOTLICENSED;
            if (speech == null) return TTSERR_NOTSPEAKING;
            paused = bVal;
            if (paused) speech.Stop(); else speech.Start();
            return 0;
        }

        public int SpeakStop()
        {
            if (!Licensed) return TTSERR_NOTLICENSED;
            if (speech == null) return TTSERR_NOTSPEAKING;
            speech = null;
            return 0;
        }
    }
}
