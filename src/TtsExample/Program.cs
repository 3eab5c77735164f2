// The text-to-speech wrapper in one short example: speaks a text into a wave file and prints what
// the control reports. Usage: TtsExample.exe "text to speak" out.wav
namespace TtsExample
{
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Windows.Forms;
    using AxWaveTTS_ActiveX;

    public static class Program
    {
        [STAThread]
        public static int Main(string[] args)
        {
            // The program needs exactly two arguments, the text and the wave file path; with any
            // other count it prints the usage and exits with code 2.
            if (args.Length != 2)
            {
                Console.WriteLine("Usage: TtsExample.exe \"text to speak\" out.wav");
                return 2;
            }
            string text = args[0];
            bool finished = false;

            // As a form's designer code creates the control.
            Form form = new Form();
            // The control is set up the way designer code would do it, with BeginInit and EndInit
            // around the setup, and is placed on a form that is never shown, before Init or any
            // event is used.
            AxcWaveTTS tts = new AxcWaveTTS();
            ((ISupportInitialize)tts).BeginInit();
            tts.Name = "AxcWaveTTS1";
            form.Controls.Add(tts);
            ((ISupportInitialize)tts).EndInit();

            tts.Start += (s, e) => Console.WriteLine("Start");
            // The event's position and length index into text, which is the same string passed to
            // SpeakToWaveFile, so Substring picks out the word being spoken; for example, position
            // 6 and length 5 in "Hello world" give "world".
            tts.Word += (s, e) => Console.WriteLine("Word: position " + e.position + ", length " + e.length + " \"" + text.Substring(e.position, e.length) + "\"");
            // Either Done or Error sets finished, and that ends the wait loop below.
            tts.Done += (s, e) => { Console.WriteLine("Done"); finished = true; };
            tts.Error += (s, e) => { Console.WriteLine("Error " + e.lErrNum + ": " + e.sErrDescription); finished = true; };

            // This uses the trial key, and the printed value is Init's return code.
            Console.WriteLine("Init: " + tts.Init("Trial Mode."));
            Console.WriteLine("Voices:");
            int index = 0;
            // The printed index counts the voices from 0 in the order the collection returns them.
            foreach (object voice in tts.GetVoices())
            {
                Console.WriteLine("  " + index++ + ": " + voice);
            }
            tts.Voice_Rate = 1;
            tts.Voice_Volume = 90;
            Console.WriteLine("Rate " + tts.Voice_Rate + ", volume " + tts.Voice_Volume);
            // The result is printed here and also becomes the process exit code.
            int result = tts.SpeakToWaveFile(text, args[1]);
            Console.WriteLine("SpeakToWaveFile: " + result);

            // Events arrive through the message loop, so this loop keeps pumping messages until
            // Done or Error sets finished, or until 10000 ms have passed.
            Stopwatch clock = Stopwatch.StartNew();
            while (!finished && clock.ElapsedMilliseconds < 10000)
            {
                // Without DoEvents, no event handler would run while this loop waits.
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
            // DeInit comes after all other calls on the control, and disposing the form then
            // disposes the control it holds.
            tts.DeInit();
            form.Dispose();
            // The program returns SpeakToWaveFile's result even if the wait timed out before Done
            // or Error arrived.
            return result;
        }
    }
}
