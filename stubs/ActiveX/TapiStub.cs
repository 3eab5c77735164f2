// Stand-in for the telephony component (cTapi, CLSID 6eb7780e-2459-4346-b7a8-c510a1c3fede) and for
// what stands behind it: the modems and the telephone network. Line 0 is a voice modem with one
// phone, line 1 a data modem. Settings (environment): TAPI_CALLER="Name,Number" rings a line opened
// with owner privilege, TAPI_FAR_DIGITS are pressed by the far end of a connected call,
// TAPI_LOCATION="country,city" is the location, TAPI_LINES is how many of the two lines the machine
// has.
namespace ActiveXStubs
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using TAPI_Modem;

    [Guid("6eb7780e-2459-4346-b7a8-c510a1c3fede")]
    public class TapiStub : ComponentStub, _cTapi
    {
        /// <summary>The wave device number of the voice modem's line (the wave stand-in's device 1).</summary>
        public const int LineWaveDevice = 1;

        private const int LINEERR_ALLOCATED = unchecked((int)0x80000001);
        private const int LINEERR_BADDEVICEID = unchecked((int)0x80000002);
        private const int LINEERR_CALLUNAVAIL = unchecked((int)0x80000005);
        private const int LINEERR_INVALADDRESS = unchecked((int)0x80000010);
        private const int LINEERR_INVALCALLHANDLE = unchecked((int)0x80000018);
        private const int LINEERR_INVALCALLPRIVILEGE = unchecked((int)0x8000001A);
        private const int LINEERR_INVALCALLSELECT = unchecked((int)0x8000001B);
        private const int LINEERR_INVALCALLSTATE = unchecked((int)0x8000001C);
        private const int LINEERR_INVALDEVICECLASS = unchecked((int)0x80000023);
        private const int LINEERR_INVALDIGITS = unchecked((int)0x80000028);
        private const int LINEERR_INVALLINEHANDLE = unchecked((int)0x8000002B);
        private const int LINEERR_INVALMEDIAMODE = unchecked((int)0x8000002F);
        private const int LINEERR_INVALTERMINALMODE = unchecked((int)0x8000003A);
        private const int LINEERR_NOTREGISTERED = unchecked((int)0x80000047);
        private const int LINEERR_OPERATIONUNAVAIL = unchecked((int)0x80000049);
        private const int LINEERR_UNINITIALIZED = unchecked((int)0x80000050);
        private const int PHONEERR_ALLOCATED = unchecked((int)0x90000001);
        private const int PHONEERR_BADDEVICEID = unchecked((int)0x90000002);
        private const int PHONEERR_INVALHOOKSWITCHDEV = unchecked((int)0x9000000F);
        private const int PHONEERR_INVALHOOKSWITCHMODE = unchecked((int)0x90000010);
        private const int PHONEERR_INVALPHONEHANDLE = unchecked((int)0x90000013);
        private const int PHONEERR_UNINITIALIZED = unchecked((int)0x90000022);

        private static readonly Dictionary<int, string> ErrorTexts = new Dictionary<int, string>
        {
            { 0, "Success." },
            { LINEERR_ALLOCATED, "LINEERR_ALLOCATED: the line is already open." },
            { LINEERR_BADDEVICEID, "LINEERR_BADDEVICEID: there is no line with this index." },
            { LINEERR_CALLUNAVAIL, "LINEERR_CALLUNAVAIL: the line already has a call." },
            { LINEERR_INVALADDRESS, "LINEERR_INVALADDRESS: the number is empty or invalid." },
            { LINEERR_INVALCALLHANDLE, "LINEERR_INVALCALLHANDLE: there is no call on the line." },
            { LINEERR_INVALCALLPRIVILEGE, "LINEERR_INVALCALLPRIVILEGE: the call privilege is invalid." },
            { LINEERR_INVALCALLSELECT, "LINEERR_INVALCALLSELECT: the selection is invalid." },
            { LINEERR_INVALCALLSTATE, "LINEERR_INVALCALLSTATE: the call is not in a state that allows this." },
            { LINEERR_INVALDEVICECLASS, "LINEERR_INVALDEVICECLASS: the line has no device of this class." },
            { LINEERR_INVALDIGITS, "LINEERR_INVALDIGITS: only 0-9, *, # and A-D can be generated." },
            { LINEERR_INVALLINEHANDLE, "LINEERR_INVALLINEHANDLE: the line is not open." },
            { LINEERR_INVALMEDIAMODE, "LINEERR_INVALMEDIAMODE: the line does not support this media mode." },
            { LINEERR_INVALTERMINALMODE, "LINEERR_INVALTERMINALMODE: the terminal mode is invalid." },
            { LINEERR_NOTREGISTERED, "LINEERR_NOTREGISTERED: the component is not initialised with a valid key." },
            { LINEERR_OPERATIONUNAVAIL, "LINEERR_OPERATIONUNAVAIL: the line does not support this operation." },
            { LINEERR_UNINITIALIZED, "LINEERR_UNINITIALIZED: the lines are not initialised." },
            { PHONEERR_ALLOCATED, "PHONEERR_ALLOCATED: the phone is already open." },
            { PHONEERR_BADDEVICEID, "PHONEERR_BADDEVICEID: there is no phone with this index." },
            { PHONEERR_INVALHOOKSWITCHDEV, "PHONEERR_INVALHOOKSWITCHDEV: the hook switch device is invalid." },
            { PHONEERR_INVALHOOKSWITCHMODE, "PHONEERR_INVALHOOKSWITCHMODE: the hook switch mode is invalid." },
            { PHONEERR_INVALPHONEHANDLE, "PHONEERR_INVALPHONEHANDLE: the phone is not open." },
            { PHONEERR_UNINITIALIZED, "PHONEERR_UNINITIALIZED: the phones are not initialised." },
        };

        private sealed class Line
        {
            public string Name;
            public LINEMEDIAMODE Media;
            public int MaxRate;
            public bool Voice;
        }

        private static readonly Line[] Lines =
        {
            new Line { Name = "Stand-in Voice Modem", MaxRate = 57600, Voice = true,
                Media = LINEMEDIAMODE.LINEMEDIAMODE_INTERACTIVEVOICE | LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE | LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM | LINEMEDIAMODE.LINEMEDIAMODE_G3FAX },
            new Line { Name = "Stand-in Data Modem", MaxRate = 115200, Voice = false, Media = LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM },
        };

        private enum CallState { None, Dialing, Offering, Connected, Held }

        private bool linesUp;
        private int open = -1;
        private int openings;
        private CallState state;
        private int call;
        private int request;
        private bool monitoring;
        private bool digitsPressed;
        private bool phonesUp;
        private bool phoneOpen;
        private int nextHandle = 0x100;
        private readonly HashSet<int> handles = new HashSet<int>();

        public int LineIndex { get; set; }

        public int PhoneIndex { get; set; }

        private Line OpenLine => Lines[open];

        /// <summary>The lines this machine has: the first TAPI_LINES of them, all when unset.</summary>
        private static int LineCount => int.TryParse(Environment.GetEnvironmentVariable("TAPI_LINES"), out int n) && n >= 0 && n < Lines.Length ? n : Lines.Length;

        public string GetTapiStrError(int ErrorNumber)
        {
            return ErrorText(ErrorTexts, ErrorNumber);
        }

        public string GetCountryCode()
        {
            return Licensed ? Location(0) : "";
        }

        public string GetCityCode()
        {
            return Licensed ? Location(1) : "";
        }

        private static string Location(int part)
        {
            string[] parts = (Environment.GetEnvironmentVariable("TAPI_LOCATION") ?? "1,212").Split(',');
            return parts.Length > part ? parts[part].Trim() : "";
        }

        public int Init(string sKey)
        {
            return TakeKey(sKey) ? 0 : LINEERR_NOTREGISTERED;
        }

        public int DeInit()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            CloseLine();
            linesUp = phonesUp = phoneOpen = false;
            EndLicence();
            return 0;
        }

        public int NumOfLines()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            return linesUp ? LineCount : 0;
        }

        public int LineInitialize()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            linesUp = true;
            return 0;
        }

        public int LineShutdown()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (!linesUp) return LINEERR_UNINITIALIZED;
            CloseLine();
            linesUp = false;
            return 0;
        }

        public int LineOpen(LINECALLPRIVILEGE CallPrivilege, LINEMEDIAMODE MediaMode)
        {
            return LineOpenX((int)CallPrivilege, (int)MediaMode);
        }

        public int LineOpenX(int CallPrivilege, int MediaMode)
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (!linesUp) return LINEERR_UNINITIALIZED;
            if (LineIndex < 0 || LineIndex >= LineCount) return LINEERR_BADDEVICEID;
            if (open >= 0) return LINEERR_ALLOCATED;
            if (Array.IndexOf(new[] { 1, 2, 4 }, CallPrivilege) < 0) return LINEERR_INVALCALLPRIVILEGE;
            if (MediaMode == 0 || (MediaMode & ~(int)Lines[LineIndex].Media) != 0) return LINEERR_INVALMEDIAMODE;
            open = LineIndex;
            int opening = ++openings;
            string caller = Environment.GetEnvironmentVariable("TAPI_CALLER");
            if (CallPrivilege == (int)LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER && !string.IsNullOrEmpty(caller))
            {
                After(1000, () =>
                {
                    if (openings != opening || open < 0 || state != CallState.None) return;
                    state = CallState.Offering;
                    int c = ++call;
                    string[] who = caller.Split(new[] { ',' }, 2);
                    Fire<__cTapi>(s => s.IncomingCall());
                    Fire<__cTapi>(s => s.CallerID(who[0], who.Length > 1 ? who[1] : ""));
                    Ring(c, 1);
                });
            }
            return 0;
        }

        private void Ring(int c, int number)
        {
            Fire<__cTapi>(s => s.Ring(number));
            After(2000, () =>
            {
                if (call == c && state == CallState.Offering) Ring(c, number + 1);
            });
        }

        public int LineClose()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (open < 0) return LINEERR_INVALLINEHANDLE;
            CloseLine();
            return 0;
        }

        private void CloseLine()
        {
            call++;
            state = CallState.None;
            open = -1;
            monitoring = false;
            handles.Clear();
        }

        public bool IsLineOpen()
        {
            return Licensed && open >= 0;
        }

        public bool LineIsConnected()
        {
            return IsLineOpen() && state == CallState.Connected;
        }

        /// <summary>0 when the open line has a call in one of the given states, else its error.</summary>
        private int CallCheck(params CallState[] allowed)
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (open < 0) return LINEERR_INVALLINEHANDLE;
            if (state == CallState.None) return LINEERR_INVALCALLHANDLE;
            return Array.IndexOf(allowed, state) >= 0 ? 0 : LINEERR_INVALCALLSTATE;
        }

        public int LineMakeCall(string Number)
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (open < 0) return LINEERR_INVALLINEHANDLE;
            if (string.IsNullOrWhiteSpace(Number)) return LINEERR_INVALADDRESS;
            if (state != CallState.None) return LINEERR_CALLUNAVAIL;
            state = CallState.Dialing;
            int c = ++call;
            int id = ++request;
            digitsPressed = false;
            // Here a dialled call always connects about one second after LineMakeCall (300 ms,
            // then 700 ms), whatever the number; on a real line a call can also end busy,
            // unanswered or failed.
            After(300, () =>
            {
                if (call != c) return;
                Fire<__cTapi>(s => s.Dialing());
                After(700, () =>
                {
                    if (call != c) return;
                    state = CallState.Connected;
                    Fire<__cTapi>(s => s.Connected());
                    Fire<__cTapi>(s => s.ProcNumber(id, 0));
                    PressFarDigits();
                });
            });
            return id;
        }

        public int LineAnswer()
        {
            int error = CallCheck(CallState.Offering);
            if (error != 0) return error;
            state = CallState.Connected;
            int c = call;
            int id = ++request;
            digitsPressed = false;
            After(300, () =>
            {
                if (call != c) return;
                Fire<__cTapi>(s => s.Connected());
                Fire<__cTapi>(s => s.ProcNumber(id, 0));
                PressFarDigits();
            });
            return id;
        }

        public int LineDrop()
        {
            int error = CallCheck(CallState.Dialing, CallState.Offering, CallState.Connected, CallState.Held);
            if (error != 0) return error;
            state = CallState.None;
            call++;
            monitoring = false;
            int id = ++request;
            After(300, () =>
            {
                Fire<__cTapi>(s => s.Disconnected());
                Fire<__cTapi>(s => s.Idle());
                Fire<__cTapi>(s => s.ProcNumber(id, 0));
            });
            return id;
        }

        public int lineHold()
        {
            int error = CallCheck(CallState.Connected);
            if (error == 0) state = CallState.Held;
            return error;
        }

        public int lineUnhold()
        {
            int error = CallCheck(CallState.Held);
            if (error == 0) state = CallState.Connected;
            return error;
        }

        public int LineGenerateDigits(string Digits)
        {
            int error = CallCheck(CallState.Connected);
            if (error != 0) return error;
            if (!OpenLine.Voice) return LINEERR_OPERATIONUNAVAIL;
            foreach (char digit in Digits ?? "")
            {
                if ("0123456789*#ABCD".IndexOf(char.ToUpperInvariant(digit)) < 0) return LINEERR_INVALDIGITS;
            }
            int c = call;
            // No tones are sent here, and only DoneGenerateDigits fires, 200 ms plus 100 ms per
            // digit later (for example, "123" after 500 ms); real digit generation plays DTMF
            // tones on the call.
            After(200 + 100 * (Digits ?? "").Length, () =>
            {
                if (call == c) Fire<__cTapi>(s => s.DoneGenerateDigits());
            });
            return 0;
        }

        public int LineMonitorDigits(bool Status)
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (open < 0) return LINEERR_INVALLINEHANDLE;
            if (!OpenLine.Voice) return LINEERR_OPERATIONUNAVAIL;
            monitoring = Status;
            PressFarDigits();
            return 0;
        }

        /// <summary>Once a call is connected and digits are monitored, the far end presses TAPI_FAR_DIGITS.</summary>
        private void PressFarDigits()
        {
            if (!monitoring || state != CallState.Connected || digitsPressed) return;
            digitsPressed = true;
            int c = call;
            string digits = Environment.GetEnvironmentVariable("TAPI_FAR_DIGITS") ?? "";
            for (int i = 0; i < digits.Length; i++)
            {
                string digit = digits[i].ToString();
                After(500 + 300 * i, () =>
                {
                    if (call == c && monitoring) Fire<__cTapi>(s => s.MonitorDigit(digit));
                });
            }
        }

        private int DevCheck()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (!linesUp) return LINEERR_UNINITIALIZED;
            return LineIndex < 0 || LineIndex >= LineCount ? LINEERR_BADDEVICEID : 0;
        }

        private static short VbBool(bool value)
        {
            return (short)(value ? -1 : 0);
        }

        public int LineGetDevDetails(ref LineDevCap DeviceType)
        {
            int error = DevCheck();
            if (error != 0) return error;
            Line line = Lines[LineIndex];
            DeviceType.MediaUnknown = 0;
            DeviceType.MediaInteractivevoice = VbBool((line.Media & LINEMEDIAMODE.LINEMEDIAMODE_INTERACTIVEVOICE) != 0);
            DeviceType.MediaAutomatedvoice = VbBool((line.Media & LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE) != 0);
            DeviceType.MediaDatamodem = VbBool((line.Media & LINEMEDIAMODE.LINEMEDIAMODE_DATAMODEM) != 0);
            DeviceType.MediaG3fax = VbBool((line.Media & LINEMEDIAMODE.LINEMEDIAMODE_G3FAX) != 0);
            DeviceType.TapiCapability = VbBool(true);
            DeviceType.DeviceName = line.Name;
            DeviceType.MaxRate = line.MaxRate;
            DeviceType.Voice = VbBool(line.Voice);
            DeviceType.MonitorDigits = VbBool(line.Voice);
            DeviceType.GenerateDigits = VbBool(line.Voice);
            return 0;
        }

        public int LineGetDevDetailsTypes(ref bool MediaUnknown, ref bool MediaInteractivevoice, ref bool MediaAutomatedvoice, ref bool MediaDatamodem, ref bool MediaG3fax, ref bool TapiCapability)
        {
            LineDevCap cap = new LineDevCap();
            int error = LineGetDevDetails(ref cap);
            if (error != 0) return error;
            MediaUnknown = cap.MediaUnknown != 0;
            MediaInteractivevoice = cap.MediaInteractivevoice != 0;
            MediaAutomatedvoice = cap.MediaAutomatedvoice != 0;
            MediaDatamodem = cap.MediaDatamodem != 0;
            MediaG3fax = cap.MediaG3fax != 0;
            TapiCapability = cap.TapiCapability != 0;
            return 0;
        }

        public int LineGetDevDetailsProps(ref string DeviceName, ref int MaxRate, ref bool Voice, ref bool MonitorDigits, ref bool GenerateDigits)
        {
            LineDevCap cap = new LineDevCap();
            int error = LineGetDevDetails(ref cap);
            if (error != 0) return error;
            DeviceName = cap.DeviceName;
            MaxRate = cap.MaxRate;
            Voice = cap.Voice != 0;
            MonitorDigits = cap.MonitorDigits != 0;
            GenerateDigits = cap.GenerateDigits != 0;
            return 0;
        }

        public int lineGetID(DEVICECLASS lDeviceClass)
        {
            return lineGetIDX((int)lDeviceClass);
        }

        public int lineGetIDX(int lDeviceClass)
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (open < 0) return LINEERR_INVALLINEHANDLE;
            switch ((DEVICECLASS)lDeviceClass)
            {
                case DEVICECLASS.WAVEIN:
                case DEVICECLASS.WAVEOUT:
                case DEVICECLASS.WAVEINOUT:
                    return OpenLine.Voice ? LineWaveDevice : LINEERR_INVALDEVICECLASS;
                case DEVICECLASS.COMMDATA:
                    handles.Add(nextHandle);
                    // This handle is only a number counted up from 0x100 and opens no port; on a
                    // real line the comm/datamodem ID is an open handle to the modem's port.
                    return nextHandle++;
                default:
                    return LINEERR_INVALDEVICECLASS;
            }
        }

        public bool CloseOpenedHandle(int lHandle)
        {
            return Licensed && handles.Remove(lHandle);
        }

        public int LineSetTerminal(LINECALLSELECT dwSelect, LINETERMMODE dwTerminalModes)
        {
            return LineSetTerminalX((int)dwSelect, (int)dwTerminalModes);
        }

        public int LineSetTerminalX(int dwSelect, int dwTerminalModes)
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (open < 0) return LINEERR_INVALLINEHANDLE;
            // The terminal settings are only checked here and change nothing; a real line routes
            // the call's media to the selected terminals.
            if (Array.IndexOf(new[] { 1, 2, 4 }, dwSelect) < 0) return LINEERR_INVALCALLSELECT;
            if (dwSelect == (int)LINECALLSELECT.LINECALLSELECT_CALL && state == CallState.None) return LINEERR_INVALCALLHANDLE;
            return dwTerminalModes == 0 || (dwTerminalModes & ~0xFF) != 0 ? LINEERR_INVALTERMINALMODE : 0;
        }

        public int LineSetCallPrivilege(LINECALLPRIVILEGE CallPrivilege)
        {
            return LineSetCallPrivilegeX((int)CallPrivilege);
        }

        public int LineSetCallPrivilegeX(int CallPrivilege)
        {
            int error = CallCheck(CallState.Dialing, CallState.Offering, CallState.Connected, CallState.Held);
            if (error != 0) return error;
            return CallPrivilege == (int)LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER || CallPrivilege == (int)LINECALLPRIVILEGE.LINECALLPRIVILEGE_MONITOR ? 0 : LINEERR_INVALCALLPRIVILEGE;
        }

        public int LineHandoff(string lpszFileName, LINEMEDIAMODE dwMediaMode)
        {
            return LineHandoffX(lpszFileName, (int)dwMediaMode);
        }

        public int LineHandoffX(string lpszFileName, int dwMediaMode)
        {
            int error = CallCheck(CallState.Offering, CallState.Connected, CallState.Held);
            if (error != 0) return error;
            // After these checks the call is handed to no application and success is reported; a
            // real handoff gives the call to another application and fails when none takes it.
            return string.IsNullOrEmpty(lpszFileName) && (dwMediaMode & (int)OpenLine.Media) == 0 ? LINEERR_INVALMEDIAMODE : 0;
        }

        public int LineConfigDialog(int LineIndex)
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (LineIndex < 0 || LineIndex >= LineCount) return LINEERR_BADDEVICEID;
            ShowDialog("Configure " + Lines[LineIndex].Name, "Stand-in configuration of " + Lines[LineIndex].Name + ": nothing to set.");
            return 0;
        }

        public string LineTranslateDialog()
        {
            if (!Licensed) return "";
            string location = "Country code " + Location(0) + ", city code " + Location(1);
            ShowDialog("Dialing Properties", "Stand-in dialing properties. " + location + ".");
            return location;
        }

        /// <summary>A plain modal stand-in for the system's telephony dialogs.</summary>
        private static void ShowDialog(string title, string text)
        {
            using (Form dialog = new Form { Text = title, ClientSize = new Size(360, 110), FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterScreen })
            {
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(140, 72) };
                dialog.Controls.Add(new Label { Name = "lblText", Text = text, Location = new Point(12, 12), Size = new Size(336, 50) });
                dialog.Controls.Add(ok);
                dialog.AcceptButton = ok;
                dialog.ShowDialog();
            }
        }

        public int PhoneInitialize()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            phonesUp = true;
            return 0;
        }

        public int NumOfPhones()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            return phonesUp ? 1 : 0;
        }

        public int PhoneOpen()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (!phonesUp) return PHONEERR_UNINITIALIZED;
            if (PhoneIndex != 0) return PHONEERR_BADDEVICEID;
            if (phoneOpen) return PHONEERR_ALLOCATED;
            phoneOpen = true;
            return 0;
        }

        public int PhoneClose()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (!phoneOpen) return PHONEERR_INVALPHONEHANDLE;
            phoneOpen = false;
            return 0;
        }

        public bool IsPhoneOpen()
        {
            return Licensed && phoneOpen;
        }

        public int PhoneShutdown()
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (!phonesUp) return PHONEERR_UNINITIALIZED;
            phonesUp = phoneOpen = false;
            return 0;
        }

        public int PhoneSetHookSwitch(PHONEHOOKSWITCHDEV dwHookSwitchDevs, PHONEHOOKSWITCHMODE dwHookSwitchMode)
        {
            return PhoneSetHookSwitchX((int)dwHookSwitchDevs, (int)dwHookSwitchMode);
        }

        public int PhoneSetHookSwitchX(int dwHookSwitchDevs, int dwHookSwitchMode)
        {
            if (!Licensed) return LINEERR_NOTREGISTERED;
            if (!phoneOpen) return PHONEERR_INVALPHONEHANDLE;
            if (dwHookSwitchDevs == 0 || (dwHookSwitchDevs & ~7) != 0) return PHONEERR_INVALHOOKSWITCHDEV;
            // Only the arguments are checked and no hook switch changes, unlike the real call,
            // which sets the hook switch state of the phone's devices.
            return Array.IndexOf(new[] { 1, 2, 4, 8 }, dwHookSwitchMode) < 0 ? PHONEERR_INVALHOOKSWITCHMODE : 0;
        }
    }
}
