<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each job of frmMain, clicked through the form as the program builds it, with the telephony
''' stand-in behind AxcTapi1.
''' </summary>
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for every test, so every test starts from a form that has just
    ''' loaded.
    ''' </summary>
    Private ReadOnly form As New Tapi_Modem_Sample.frmMain()

    Public Sub New()
        form.Show()
        ' DoEvents lets frmMain_Load initialize the lines, fill Combo1 and select the first items
        ' before the test reads them.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        ' Removing the environment variables keeps a zero-line or caller setting from reaching the
        ' next test's form.
        ClearTapiSettings()
    End Sub

    <Fact>
    Public Sub StartListsTheLinesAndSelectsTheFirst()
        Dim lines As ComboBox = Find(Of ComboBox)(form, "Combo1")
        Assert.Equal(New Object() {"Stand-in Voice Modem", "Stand-in Data Modem"}, lines.Items.Cast(Of Object)().ToArray())
        Assert.Equal(0, lines.SelectedIndex)
        Assert.Equal(0, Find(Of ComboBox)(form, "cboLineID").SelectedIndex)
        ' The zero-line case needs a new form, because frmMain_Load reads NumOfLines only once.
        ' The loop adds nothing, so the selection stays at -1, while cboLineID is still set to 0.
        Environment.SetEnvironmentVariable("TAPI_LINES", "0")
        Using noLines As New Tapi_Modem_Sample.frmMain()
            noLines.Show()
            Assert.Equal(-1, Find(Of ComboBox)(noLines, "Combo1").SelectedIndex)
            Assert.Equal(0, Find(Of ComboBox)(noLines, "cboLineID").SelectedIndex)
            Click(noLines, "cmdOn")
            ' Combo1.Text is empty, so nothing appears between "open:" and " (".
            Assert.Contains(":Error open: (LINEERR_BADDEVICEID", Log(noLines))
        End Using
    End Sub

    <Fact>
    Public Sub OnOpensTheLineAndOffClosesAndShutsDown()
        Click(form, "cmdOn")
        Assert.Contains("LineOpen Stand-in Voice Modem success.", Log(form))
        Assert.True(Tapi(form).IsLineOpen())
        Click(form, "cmdOff")
        Assert.Contains("Close Stand-in Voice Modem is success.", Log(form))
        Assert.Contains("Shutdown Stand-in Voice Modem is success.", Log(form))
        ' After the shutdown, no lines are counted until ON initializes again.
        Assert.Equal(0, Tapi(form).NumOfLines())
        ' cmdOff calls LineShutdown even when LineClose fails, so the second click logs both
        ' errors. The failed shutdown leaves bTapiShutdown True from the first click.
        Click(form, "cmdOff")
        Assert.Contains("LineClose Error:Stand-in Voice Modem (LINEERR_INVALLINEHANDLE", Log(form))
        Assert.Contains("LineShutdown Error:Stand-in Voice Modem (LINEERR_UNINITIALIZED", Log(form))
        Click(form, "cmdOn")
        ' Because bTapiShutdown is still True, cmdOn_Click runs LineInitialize before LineOpen,
        ' and the open succeeds.
        Assert.True(Tapi(form).IsLineOpen())
    End Sub

    <Fact>
    Public Sub OnForTheDataModemShowsTheMediaModeError()
        Find(Of ComboBox)(form, "Combo1").SelectedIndex = 1
        Click(form, "cmdOn")
        ' The data modem line rejects LINEMEDIAMODE_AUTOMATEDVOICE, which cmdOn_Click always
        ' requests.
        Assert.Contains("Error open:Stand-in Data Modem (LINEERR_INVALMEDIAMODE", Log(form))
        Assert.False(Tapi(form).IsLineOpen())
    End Sub

    <Fact>
    Public Sub LocalPropertiesAndLocalInformationShowTheLocation()
        Environment.SetEnvironmentVariable("TAPI_LOCATION", "44,20")
        Assert.Contains("Country code 44, city code 20", ClickThroughDialog(form, "cmdLocProp"))
        Click(form, "cmdLocInfo")
        Assert.Contains("Local country Code:44" & vbNewLine & "Local city Code:20", Log(form))
    End Sub

    <Fact>
    Public Sub LineInfoReportsTheSelectedLine()
        Click(form, "cmdOn")
        Click(form, "cmdLineInfo")
        ' The capability fields are logged through CStr as numbers, so the voice line shows -1
        ' where the data line shows 0.
        Assert.Contains("Device Name:Stand-in Voice Modem" & vbNewLine & "Tapi Capability: -1" & vbNewLine & "Max Rate: 57600", Log(form))
        Assert.Contains("Auto Voice:-1" & vbNewLine & "IsOpened:True" & vbNewLine & "IsConnected:False", Log(form))
        ' cmdLineInfo_Click moves LineIndex to the new selection, so the second report describes
        ' the data line.
        Find(Of ComboBox)(form, "Combo1").SelectedIndex = 1
        Click(form, "cmdLineInfo")
        Assert.Contains("Support Monitor Digits: 0", Log(form))
        Assert.Contains("Interactivevoice:0" & vbNewLine & "Auto Voice:0", Log(form))
    End Sub

    <Fact>
    Public Sub ConfigShowsTheDialogOfTheSelectedLine()
        Find(Of ComboBox)(form, "Combo1").SelectedIndex = 1
        Assert.StartsWith("Configure Stand-in Data Modem", ClickThroughDialog(form, "cmdConfig"))
        ' cmdConfig_Click logs only on a nonzero result. A successful dialog leaves the log empty.
        Assert.Equal("", Log(form))
    End Sub

    <Fact>
    Public Sub MakeCallDialsConnectsAndCompletesTheRequest()
        Connect(form)
        ' LineMakeCall returned a positive value, which cmdDial_Click treats as success. That
        ' branch writes no timestamp, so it directly follows the open line.
        Assert.Contains("LineOpen Stand-in Voice Modem success." & vbNewLine & "LineMakeCall to 5550100  in:Stand-in Voice Modem", Log(form))
        Assert.Contains(":Dialing '5550100' in line index:0", Log(form))
        ' AxcTapi1_ProcNumber joins LineIndex, the text, procNumber and resultNumber without
        ' separators, so the match uses the joined text.
        Assert.True(WaitFor(form, "0 From process number10"))
        Assert.True(Tapi(form).LineIsConnected())
    End Sub

    <Fact>
    Public Sub MakeCallWithAnEmptyNumberShowsTheError()
        Click(form, "cmdOn")
        Click(form, "cmdDial")
        ' An empty number gives a result that is not positive, so the error branch runs.
        Assert.Contains("Make a call to :  error (LINEERR_INVALADDRESS", Log(form))
    End Sub

    <Fact>
    Public Sub AnswerTakesTheIncomingCall()
        Click(form, "cmdAnswer")
        ' cmdAnswer_Click treats only negative results as errors. Before any open, the line handle
        ' is invalid.
        Assert.Contains("LineAnswer Error:Stand-in Voice Modem (LINEERR_INVALLINEHANDLE", Log(form))
        Environment.SetEnvironmentVariable("TAPI_CALLER", "Alice,5551234")
        Click(form, "cmdOn")
        Click(form, "cmdAnswer")
        ' With the line open but no call offered yet, the handle that fails is the call's.
        Assert.Contains("LineAnswer Error:Stand-in Voice Modem (LINEERR_INVALCALLHANDLE", Log(form))
        ' Waiting for the second ring makes sure the incoming call, the caller ID and the first
        ' ring have all been logged.
        Assert.True(WaitFor(form, ":Ring:2  Line index:0"))
        Assert.Contains(":Incoming call in line index:0", Log(form))
        Assert.Contains(":Caller name:Alice Caller number:5551234 in line index: 0", Log(form))
        Assert.Contains(":Ring:1  Line index:0", Log(form))
        Click(form, "cmdAnswer")
        Assert.Contains("LineAnswer:Success.", Log(form))
        Assert.True(WaitFor(form, "is connected"))
    End Sub

    <Fact>
    Public Sub DropDisconnectsTheCall()
        Connect(form)
        Click(form, "cmdDrop")
        Assert.Contains("LineDrop:Success.", Log(form))
        Assert.True(WaitFor(form, ":Idel call in line index:0"))
        Assert.Contains(":Disconnected call in line index:0", Log(form))
        Click(form, "cmdDrop")
        ' A second drop finds no call. cmdDrop_Click logs the raw code because only positive
        ' results count as success.
        Assert.Contains("LineDrop Error:-2147483624", Log(form))
    End Sub

    <Fact>
    Public Sub HoldAndUnholdTheCall()
        Click(form, "cmdOn")
        Click(form, "cmdHold")
        ' Holding needs a call, so the open line alone fails.
        Assert.Contains("LineHold Error:LINEERR_INVALCALLHANDLE", Log(form))
        Connect(form)
        Click(form, "cmdHold")
        Assert.Contains("::LineHold:Success.", Log(form))
        ' A held call no longer reports as connected.
        Assert.False(Tapi(form).LineIsConnected())
        Click(form, "cmdLineUnhold")
        Assert.Contains("::LineUnhold:Success.", Log(form))
        Click(form, "cmdLineUnhold")
        ' A second unhold is rejected, because the call is no longer on hold.
        Assert.Contains("LineUnhold Error: LINEERR_INVALCALLSTATE", Log(form))
    End Sub

    <Fact>
    Public Sub MonitorDigitLogsTheFarEndsDigits()
        Environment.SetEnvironmentVariable("TAPI_FAR_DIGITS", "12#")
        Connect(form)
        Click(form, "cmdMonitorDigit")
        Assert.Contains("LineMonitorDigits:Success.", Log(form))
        ' Waiting for the last digit shows that all of them arrived, and the index check confirms
        ' they arrived in order.
        Assert.True(WaitFor(form, ":Digit:# Line index:0"))
        Dim text As String = Log(form)
        Assert.True(text.IndexOf(":Digit:1 ") < text.IndexOf(":Digit:2 "))
    End Sub

    <Fact>
    Public Sub GenerateDigitsSendsThemAndReportsDone()
        Connect(form)
        Find(Of TextBox)(form, "txtDigitsToGenerate").Text = "123*#"
        Click(form, "cmdGenerateDigits")
        Assert.Contains("Generate Digits 123*# is success.", Log(form))
        ' The handler omits a separator before the index, so the text reads "index0".
        Assert.True(WaitFor(form, ":Done generate the '123*#' digits in line index0"))
        Find(Of TextBox)(form, "txtDigitsToGenerate").Text = "12x"
        Click(form, "cmdGenerateDigits")
        ' "x" is not a valid dial digit, so the whole string is rejected.
        Assert.Contains("Generate Digits Error:Stand-in Voice Modem (LINEERR_INVALDIGITS", Log(form))
    End Sub

    <Fact>
    Public Sub HandOffAndPrivilegeNeedACall()
        Click(form, "cmdOn")
        Click(form, "cmdHandOff")
        ' A hand-off needs a call, so with only the line open it fails on the call handle.
        Assert.Contains("LineHandoff Error: LINEERR_INVALCALLHANDLE", Log(form))
        Connect(form)
        Click(form, "cmdHandOff")
        Assert.Contains("::LineHandoff to Your Application.exe", Log(form))
        Click(form, "cmdPrivilege")
        Assert.Contains("::LineSetPrivilege: Success.", Log(form))
    End Sub

    <Fact>
    Public Sub GetLineIdForEachDeviceClass()
        Dim kind As ComboBox = Find(Of ComboBox)(form, "cboLineID")
        Click(form, "cmdID")
        ' Before ON, lineGetID has no open line, and the non-positive result is looked up as an
        ' error.
        Assert.Contains("WAVEINOUT ERROR: LINEERR_INVALLINEHANDLE", Log(form))
        Click(form, "cmdOn")
        For i As Integer = 0 To 3
            ' The indices 0 to 3 follow the Select Case in cmdID_Click, one device class each.
            kind.SelectedIndex = i
            Click(form, "cmdID")
        Next
        Assert.Contains("WAVEINOUT: 1" & vbNewLine & "WAVEIN: 1" & vbNewLine & "WAVEOUT: 1" & vbNewLine & "COMMDATA: 256", Log(form))
        ' The comm data ID is an opened handle. It can be closed once, and a second close fails.
        Assert.True(Tapi(form).CloseOpenedHandle(256))
        Assert.False(Tapi(form).CloseOpenedHandle(256))
    End Sub

    <Fact>
    Public Sub PhonesOpenSetTheHookSwitchAndClose()
        Click(form, "cmdOpenPhone")
        ' No phone is open before PhoneInitialize, which only the phone count button runs.
        Assert.Contains("Cannot open Stand-in Voice Modem as a phone device(PHONEERR_UNINITIALIZED", Log(form))
        ' The count shows in a MsgBox, so ClickThroughDialog closes it to let the click return.
        Assert.NotNull(ClickThroughDialog(form, "cmdNumOfPhones"))
        Assert.Equal(1, Tapi(form).NumOfPhones())
        Click(form, "cmdSetTerm")
        ' The hook switch needs an opened phone, so before cmdOpenPhone it fails on the phone
        ' handle.
        Assert.Contains("Error PhoneSetHookSwitch:PHONEERR_INVALPHONEHANDLE", Log(form))
        Click(form, "cmdOpenPhone")
        Assert.Contains("::Open Stand-in Voice Modem as a phone device success.", Log(form))
        Click(form, "cmdSetTerm")
        Assert.Contains("::PhoneSetHookSwitch Stand-in Voice Modem", Log(form))
        Click(form, "cmdClosePhone")
        Assert.Contains("::Close Stand-in Voice Modem as a phone device", Log(form))
        ' cmdClosePhone_Click calls PhoneShutdown, so afterwards no phone is open.
        Assert.False(Tapi(form).IsPhoneOpen())
    End Sub

    <Fact>
    Public Sub ClosingTheFormShutsDownAndDeinits()
        Dim tapi As AxTAPI_Modem.AxcTapi = FormDriver.Tapi(form)
        Connect(form)
        ClickThroughDialog(form, "cmdNumOfPhones")
        Click(form, "cmdOpenPhone")
        ' With both a line and a phone open, frmMain_Closing shuts down each one and then calls
        ' DeInit, and closing the form disposes the control.
        form.Close()
        Assert.True(form.IsDisposed)
        Assert.True(tapi.IsDisposed)
    End Sub
End Class
