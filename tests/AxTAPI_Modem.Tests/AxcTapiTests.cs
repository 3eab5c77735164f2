/*
 * Checks the AxcTapi wrapper control through its public members. A member used before the
 * underlying component exists throws InvalidActiveXStateException. Init accepts no key or the
 * trial key and rejects others. Events raised after a call reach handlers with the control as
 * sender. Tests that need the component call BeginInit and EndInit first, as designer code does,
 * and parallel runs are turned off for the assembly.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using AxTAPI_Modem;
using TAPI_Modem;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace AxTAPI_Modem.Tests
{
    public class AxcTapiTests
    {
        [Fact]
        public void MemberBeforeTheComponentExistsThrows()
        {
            // Without BeginInit and EndInit the component is never created, so both a method call
            // and a property set throw, and the message names the member.
            using (AxcTapi tapi = new AxcTapi())
            {
                var e = Assert.Throws<AxTAPI_Modem.AxHost.InvalidActiveXStateException>(() => tapi.LineInitialize());
                Assert.Contains("LineInitialize", e.Message);
                Assert.Throws<AxTAPI_Modem.AxHost.InvalidActiveXStateException>(() => tapi.LineIndex = 0);
            }
        }

        [Fact]
        public void OnlyAnOmittedKeyOrTheTrialKeyStartsTheComponent()
        {
            using (AxcTapi tapi = new AxcTapi())
            {
                ((ISupportInitialize)tapi).BeginInit();
                ((ISupportInitialize)tapi).EndInit();
                Assert.NotEqual(0, tapi.LineInitialize());
                Assert.NotEqual(0, tapi.Init("ABCD-1234"));
                // After a rejected key, LineInitialize fails with the same code Init returned, and
                // GetTapiStrError reads that code as LINEERR_NOTREGISTERED.
                Assert.Equal(tapi.Init("ABCD-1234"), tapi.LineInitialize());
                Assert.Contains("LINEERR_NOTREGISTERED", tapi.GetTapiStrError(tapi.LineInitialize()));
                Assert.Equal(0, tapi.Init());
                Assert.Equal(0, tapi.LineInitialize());
                // A successful Init and LineInitialize give two lines; after DeInit, NumOfLines
                // returns nonzero instead.
                Assert.Equal(2, tapi.NumOfLines());
                Assert.Equal(0, tapi.DeInit());
                Assert.NotEqual(0, tapi.NumOfLines());
            }
        }

        [Fact]
        public void EventsReachTheHandlerWithTheControlAsSender()
        {
            using (AxcTapi tapi = new AxcTapi())
            {
                ((ISupportInitialize)tapi).BeginInit();
                ((ISupportInitialize)tapi).EndInit();
                object connectedSender = null;
                __cTapi_ProcNumberEvent done = null;
                tapi.Connected += (s, e) => connectedSender = s;
                tapi.ProcNumber += (s, e) => done = e;
                Assert.Equal(0, tapi.Init("Trial Mode."));
                Assert.Equal(0, tapi.LineInitialize());
                tapi.LineIndex = 0;
                Assert.Equal(0, tapi.LineOpen(LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE));
                int id = tapi.LineMakeCall("5550100");
                Assert.True(id > 0);
                // Neither event is raised inside LineMakeCall; both arrive only while DoEvents
                // pumps messages, for at most five seconds, and ProcNumber then carries the call's
                // id with result 0.
                Assert.Null(connectedSender);
                Stopwatch clock = Stopwatch.StartNew();
                while (done == null && clock.ElapsedMilliseconds < 5000)
                {
                    Application.DoEvents();
                }
                Assert.Same(tapi, connectedSender);
                Assert.Equal(id, done.procNumber);
                Assert.Equal(0, done.resultNumber);
            }
        }
    }
}
