/*
 * Drives the AxcWaveTTS wrapper through keys, voice and output lists, format listing, speech to a
 * wave file, live speech with pause and stop, and error reporting. The constructor gives each test
 * a fresh form and control, and the handlers turn every event into a line of text so that tests
 * can compare order and content. Pump lets queued events arrive. Wave output is checked through
 * its standard header fields, and all tests share one temp file, so parallel runs are off.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AxWaveTTS_ActiveX;
using WaveTTS_ActiveX;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace AxWaveTTS_ActiveX.Tests
{
    /// <summary>
    /// Each job of the text-to-speech wrapper, through AxcWaveTTS created as a form's designer code
    /// creates it, with the stand-in component behind it.
    /// </summary>
    public class AxcWaveTTSTests : IDisposable
    {
        private readonly Form form = new Form();
        private readonly AxcWaveTTS tts = new AxcWaveTTS();
        private readonly List<string> events = new List<string>();
        private readonly string file = Path.Combine(Path.GetTempPath(), "tts-test.wav");

        public AxcWaveTTSTests()
        {
            ((ISupportInitialize)tts).BeginInit();
            // Form.Dispose also disposes the control, so Dispose needs no separate call for it.
            form.Controls.Add(tts);
            ((ISupportInitialize)tts).EndInit();
            tts.Start += (s, e) => events.Add("Start");
            tts.Word += (s, e) => events.Add("Word " + e.position + "," + e.length);
            tts.Done += (s, e) => events.Add("Done");
            tts.Error += (s, e) => events.Add("Error " + e.lErrNum + " " + e.sErrDescription);
            tts.Formats += (s, e) => events.Add("Formats " + e.sFormatName + "=" + e.sFormatValue);
            // Deleting the shared file here and in Dispose stops one test from reading another
            // test's output.
            File.Delete(file);
        }

        public void Dispose()
        {
            form.Dispose();
            File.Delete(file);
        }

        /// <summary>
        /// Calls DoEvents with 10 ms sleeps until the condition holds or ms elapses, then returns
        /// the condition. Called with a condition that never holds, it works as a wait that still
        /// delivers events.
        /// </summary>
        private bool Pump(Func<bool> done, int ms = 10000)
        {
            Stopwatch clock = Stopwatch.StartNew();
            while (!done() && clock.ElapsedMilliseconds < ms)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
            return done();
        }

        /// <summary>
        /// Speech counts as finished at Done or at any Error line.
        /// </summary>
        private bool Ended() => events.Contains("Done") || events.Any(e => e.StartsWith("Error"));

        /// <summary>
        /// Per the WAV header layout, offset 22 holds channels, 24 the sample rate and 34 bits per
        /// sample; the file length is appended.
        /// </summary>
        private static int[] FormatOf(string path)
        {
            byte[] header = File.ReadAllBytes(path);
            return new[] { BitConverter.ToInt16(header, 22), BitConverter.ToInt32(header, 24), BitConverter.ToInt16(header, 34), header.Length };
        }

        [Fact]
        public void MemberBeforeTheComponentExistsThrows()
        {
            using (AxcWaveTTS bare = new AxcWaveTTS())
            {
                // This control never went through BeginInit and EndInit, so no component is behind
                // it.
                Assert.Throws<AxWaveTTS_ActiveX.AxHost.InvalidActiveXStateException>(() => bare.Speak("Hello"));
            }
        }

        [Fact]
        public void InitTakesOnlyTheTrialKey()
        {
            Assert.NotEqual(0, tts.Init("ABCD-1234"));
            Assert.NotEqual(0, tts.SpeakToWaveFile("Hello", file));
            // Init with no argument succeeds where the other key failed; after DeInit, Speak fails
            // again.
            Assert.Equal(0, tts.Init());
            Assert.Equal(0, tts.SpeakToWaveFile("Hello", file));
            Assert.Equal(0, tts.DeInit());
            Assert.NotEqual(0, tts.Speak("Hello"));
        }

        [Fact]
        public void VoicesAndOutputsAreListed()
        {
            tts.Init("Trial Mode.");
            VBA.Collection voices = tts.GetVoices();
            Assert.True(voices.Count > 10);
            Assert.Contains("English (Great Britain)", voices.Cast<object>());
            // Collection numbers items from 1, so Item(1) is the first enumerated voice.
            Assert.Equal(voices.Cast<object>().First(), voices.Item(1));
            Assert.Equal(1, tts.GetOutputs().Count);
        }

        [Fact]
        public void GetFormatsRaisesOneFormatsEventAFormat()
        {
            tts.Init("Trial Mode.");
            Assert.Equal(0, tts.GetFormats());
            // GetFormats raises one Formats event per VoiceFormats member, carrying its name and
            // numeric value, as in SAFT8kHz16BitMono=6.
            int count = Enum.GetValues(typeof(VoiceFormats)).Length;
            Assert.True(Pump(() => events.Count == count, 3000));
            Assert.Contains("Formats SAFT8kHz16BitMono=6", events);
        }

        [Fact]
        public void SpeakToWaveFileWritesTheSpeechAndReportsEachWord()
        {
            tts.Init("Trial Mode.");
            Assert.Equal(0, tts.SpeakToWaveFile("Hello brave world", file));
            Assert.True(Pump(Ended));
            // Word positions are character offsets: "brave" starts at 6 and "world" at 12, with
            // each word 5 long.
            Assert.Equal(new[] { "Start", "Word 0,5", "Word 6,5", "Word 12,5", "Done" }, events);
            int[] format = FormatOf(file);
            Assert.Equal(new[] { 1, 22050, 16 }, format.Take(3));
            // At 22050 Hz, 16-bit mono, this range runs from half a second to four seconds of
            // audio.
            Assert.InRange(format[3], 22050, 22050 * 2 * 4);
        }

        [Fact]
        public void RateAndVolumeChangeTheSpeech()
        {
            tts.Init("Trial Mode.");
            tts.SpeakToWaveFile("one two three four five six", file);
            long normal = new FileInfo(file).Length;
            tts.Voice_Rate = 10;
            tts.Voice_Volume = 5;
            Assert.Equal(10, tts.Voice_Rate);
            Assert.Equal(5, tts.Voice_Volume);
            tts.SpeakToWaveFile("one two three four five six", file);
            Assert.True(new FileInfo(file).Length < normal * 2 / 3);
            byte[] quiet = File.ReadAllBytes(file);
            // Reads each 16-bit sample after the 44-byte header; the lowered volume must keep the
            // loudest sample under 4000.
            int peak = Enumerable.Range(0, (quiet.Length - 44) / 2).Max(i => Math.Abs((int)BitConverter.ToInt16(quiet, 44 + 2 * i)));
            Assert.True(peak < 4000);
        }

        [Fact]
        public void VoiceFormatAndOutputTakeEffect()
        {
            tts.Init("Trial Mode.");
            tts.SpeakToWaveFile("Hello", file);
            byte[] english = File.ReadAllBytes(file);
            List<object> voices = tts.GetVoices().Cast<object>().ToList();
            // IndexOf gives the zero-based position in the listed voices.
            tts.Voice_Index = voices.IndexOf("German");
            tts.Voice_Format = VoiceFormats.SAFT8kHz8BitMono;
            tts.SpeakToWaveFile("Hello", file);
            Assert.Equal(new[] { 1, 8000, 8 }, FormatOf(file).Take(3));
            Assert.NotEqual(english.Length, new FileInfo(file).Length);
            tts.Voice_Output = 0;
            // Count is one past the last zero-based voice, and output 1 is past the only output,
            // so each setting is expected to raise Error 4.
            tts.Voice_Index = voices.Count;
            tts.Voice_Output = 1;
            Assert.True(Pump(() => events.Count(e => e.StartsWith("Error 4 ")) == 2, 3000));
        }

        [Fact]
        public void SpeakRaisesTheEventsInRealTime()
        {
            tts.Init("Trial Mode.");
            Stopwatch clock = Stopwatch.StartNew();
            Assert.Equal(0, tts.Speak("Hello brave world"));
            Assert.True(tts.IsTTSSpeaking);
            // Speak returns before any event is delivered; over 800 ms must pass before Done.
            Assert.Empty(events);
            Assert.True(Pump(Ended));
            Assert.True(clock.ElapsedMilliseconds > 800);
            Assert.Equal(new[] { "Start", "Word 0,5", "Word 6,5", "Word 12,5", "Done" }, events);
            Assert.False(tts.IsTTSSpeaking);
        }

        [Fact]
        public void PauseHoldsTheSpeechAndResumeGoesOn()
        {
            tts.Init("Trial Mode.");
            tts.Speak("Hello brave world");
            bool pause = true;
            Assert.Equal(0, tts.SpeakPause(ref pause));
            Assert.True(tts.IsTTSPause);
            // The 2.5 second wait is longer than the whole sentence took to speak, yet no Done
            // arrives while paused.
            Pump(() => false, 2500);
            Assert.DoesNotContain("Done", events);
            pause = false;
            Assert.Equal(0, tts.SpeakPause(ref pause));
            Assert.False(tts.IsTTSPause);
            Assert.True(Pump(Ended));
            Assert.Contains("Done", events);
        }

        [Fact]
        public void StopEndsTheSpeech()
        {
            tts.Init("Trial Mode.");
            // SpeakStop fails when nothing is speaking.
            Assert.NotEqual(0, tts.SpeakStop());
            tts.Speak("Hello brave world");
            Assert.Equal(0, tts.SpeakStop());
            Assert.False(tts.IsTTSSpeaking);
            Pump(() => false, 2000);
            Assert.DoesNotContain("Done", events);
        }

        [Fact]
        public void ErrorsReachTheErrorEvent()
        {
            tts.Init("Trial Mode.");
            Assert.Equal(2, tts.SpeakToWaveFile("", file));
            // Combining onto a file path gives a folder that cannot exist. Each return code
            // matches the number in the Error event that arrives later.
            Assert.Equal(3, tts.SpeakToWaveFile("Hello", Path.Combine(file, "no-folder.wav")));
            Assert.True(Pump(() => events.Count == 2, 3000));
            Assert.Equal("Error 2 There is no text to speak.", events[0]);
            Assert.StartsWith("Error 3 The wave file cannot be written.", events[1]);
        }
    }
}
