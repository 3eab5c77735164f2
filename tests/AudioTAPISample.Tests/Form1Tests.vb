<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each job of Form1, clicked through the form as the program builds it, with the telephony and
''' wave player/recorder stand-ins behind AxcTapi1 and AxcWave1.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new form, since xUnit builds a new instance of the class for every test and
    ''' calls Dispose after it.
    ''' </summary>
    Private ReadOnly form As New Audio_TAPI_Sample.Form1()
    ''' <summary>
    ''' Every recording goes to this one fixed temp file. The constructor and Dispose both delete
    ''' it, so no test sees another test's audio.
    ''' </summary>
    Private ReadOnly file As String = Path.Combine(Path.GetTempPath(), "audio-tapi-test.wav")

    ''' <summary>
    ''' A leftover file is deleted first, so length checks only ever measure audio written by this
    ''' test.
    ''' </summary>
    Public Sub New()
        If IO.File.Exists(file) Then IO.File.Delete(file)
        form.Show()
        ' DoEvents lets the form's Load handler list the lines and log its start-up messages
        ' before any test reads the log.
        Application.DoEvents()
        ' The audio file box is set after load, so every record, play and file details click
        ' writes or reads the temp file.
        Find(Of TextBox)(form, "txtAudioFile").Text = file
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        ' The telephony settings live in process-wide environment variables, so each one a test
        ' sets is removed here. This keeps them from reaching the next test's form, and it is also
        ' why parallel test runs are turned off for the assembly.
        ClearTapiSettings()
        If IO.File.Exists(file) Then IO.File.Delete(file)
    End Sub

    ''' <summary>Records for about ms milliseconds of the call's input, and gives the data bytes written.</summary>
    Private Function Record(ByVal ms As Integer) As Long
        Click(form, "cmdRecord")
        Assert.Contains("RecordStart Success.", Log(form))
        ' A condition that never holds makes Pump wait the full ms while it still handles
        ' messages, so recording goes on during the wait.
        Pump(Function() False, ms)
        Click(form, "cmdStopRec")
        Assert.True(WaitFor(form, "DoneRecord Event."))
        ' A plain PCM WAV file has a 44-byte header, so subtracting it leaves the sample bytes. At
        ' 16000 bytes per second, 1500 ms gives about 24000 bytes.
        Return New FileInfo(file).Length - 44
    End Function

    <Fact>
    Public Sub StartListsTheLinesAndKeepsAudioOffUntilACallConnects()
        Assert.Equal(2, Find(Of ComboBox)(form, "Combo1").Items.Count)
        Assert.Contains(": MeterIn=True." & vbCrLf, Log(form))
        Assert.Contains(": PreScreenOpen." & vbCrLf, Log(form))
        Assert.False(Find(Of Button)(form, "cmdRecord").Enabled)
        Connect(form)
        Assert.True(Find(Of Button)(form, "cmdRecord").Enabled)
        Click(form, "cmdDrop")
        Assert.True(WaitFor(form, ":Idel call"))
        Assert.False(Find(Of Button)(form, "cmdPlay").Enabled)
        ' The zero-line case needs its own form, because the line list is filled only at load.
        Environment.SetEnvironmentVariable("TAPI_LINES", "0")
        Using noLines As New Audio_TAPI_Sample.Form1()
            noLines.Show()
            Assert.Equal(-1, Find(Of ComboBox)(noLines, "Combo1").SelectedIndex)
            Assert.Contains(": PreScreenOpen.", Log(noLines))
            Click(noLines, "cmdOn")
            ' With no line selected, the line name is empty, so nothing appears between "open:"
            ' and the error text.
            Assert.Contains(":Error open: (LINEERR_BADDEVICEID", Log(noLines))
        End Using
    End Sub

    <Fact>
    Public Sub OnOffAndTheDataModemsError()
        Click(form, "cmdOn")
        Assert.Contains("LineOpen Stand-in Voice Modem success.", Log(form))
        Click(form, "cmdOff")
        Assert.Contains("Shutdown Stand-in Voice Modem is success.", Log(form))
        Find(Of ComboBox)(form, "Combo1").SelectedIndex = 1
        Click(form, "cmdOn")
        ' The second line rejects the voice media mode that ON asks for.
        Assert.Contains("Error open:Stand-in Data Modem (LINEERR_INVALMEDIAMODE", Log(form))
    End Sub

    <Fact>
    Public Sub LocationLineInfoAndConfig()
        ' The location is given as "country,city", and both the dialog and the local information
        ' button report it.
        Environment.SetEnvironmentVariable("TAPI_LOCATION", "44,20")
        Assert.Contains("city code 20", ClickThroughDialog(form, "cmdLocProp"))
        Click(form, "cmdLocInfo")
        Assert.Contains("Local country Code:44" & vbCrLf & "Local city Code:20", Log(form))
        Click(form, "cmdLineInfo")
        Assert.Contains("Device Name:Stand-in Voice Modem" & vbCrLf, Log(form))
        Assert.StartsWith("Configure Stand-in Voice Modem", ClickThroughDialog(form, "cmdConfig"))
    End Sub

    <Fact>
    Public Sub AnswerMonitorAndGenerateDigits()
        Environment.SetEnvironmentVariable("TAPI_CALLER", "Bob,5559876")
        Environment.SetEnvironmentVariable("TAPI_FAR_DIGITS", "9")
        Click(form, "cmdOn")
        Assert.True(WaitFor(form, ":Ring:1"))
        Assert.Contains(":Caller name:Bob Caller number:5559876", Log(form))
        Click(form, "cmdAnswer")
        Assert.True(WaitFor(form, "is connected"))
        Click(form, "cmdMonitorDigit")
        Assert.True(WaitFor(form, ":Digit:9 Line index:0"))
        Click(form, "cmdGenerateDigits")
        Assert.True(WaitFor(form, ":Done generate the '1' digits"))
        Click(form, "cmdDrop")
        Assert.True(WaitFor(form, ":Disconnected call"))
    End Sub

    <Fact>
    Public Sub PhonesOpenSetTheHookSwitchAndClose()
        ClickThroughDialog(form, "cmdNumOfPhones")
        Click(form, "cmdOpenPhone")
        Click(form, "cmdSetTerm")
        Assert.Contains("::PhoneSetHookSwitch Stand-in Voice Modem", Log(form))
        Click(form, "cmdClosePhone")
        Assert.Contains("::Close Stand-in Voice Modem as a phone device", Log(form))
    End Sub

    <Fact>
    Public Sub MeterAndPreScreenTurnOffAndOn()
        Connect(form)
        Find(Of CheckBox)(form, "chkMeterIn").Checked = False
        Assert.Contains(": MeterIn=False.", Log(form))
        Find(Of CheckBox)(form, "chkPreScreen").Checked = False
        Assert.Contains(": PreScreenClose.", Log(form))
        Record(300)
        ' With the input meter turned off, the meter bar stays at 0 even while audio is being
        ' recorded.
        Assert.Equal(0, Find(Of ProgressBar)(form, "prgMeter").Value)
    End Sub

    <Fact>
    Public Sub RecordWritesTheCallsAudioAndMetersIt()
        Connect(form)
        ' The path treats the temp file as a folder, so the recorder cannot open it and the start
        ' fails.
        Find(Of TextBox)(form, "txtAudioFile").Text = Path.Combine(file, "no-folder.wav")
        Click(form, "cmdRecord")
        Assert.Contains(": Error RecordStart .MMIOERR_CANNOTOPEN", Log(form))
        Find(Of TextBox)(form, "txtAudioFile").Text = file
        Click(form, "cmdRecord")
        ' The meter has to reach 45 within a second of the start, so the input is known to carry
        ' sound.
        Assert.True(Pump(Function() Find(Of ProgressBar)(form, "prgMeter").Value >= 45, 1000))
        Pump(Function() False, 1300)
        Click(form, "cmdStopRec")
        Assert.True(WaitFor(form, "DoneRecord Event."))
        ' The recording lasts the time until the meter reaches 45 plus the 1300 ms wait. That is
        ' roughly 1.3 to 2 seconds, or about 20800 to 32000 data bytes at 16000 bytes per second.
        Assert.InRange(New FileInfo(file).Length - 44, 20000, 32000)
        Click(form, "cmdFileDetails")
        Assert.Contains("FileName: audio-tapi-test.wav" & vbCrLf & "FilePath: " & Path.GetDirectoryName(Path.GetFullPath(file)) & vbCrLf, Log(form))
        ' These format values fit together: 8000 samples per second × 2 bytes × 1 channel gives
        ' 16000 bytes per second, and 2 bytes × 1 channel gives a block align of 2.
        Assert.Contains("SecondsLength: 1" & vbCrLf & "cbSize: 0" & vbCrLf & "wFormatTag: 1" & vbCrLf & "nAvgBytesPerSec: 16000" & vbCrLf & "nBlockAlign: 2" & vbCrLf & "nChannels: 1" & vbCrLf & "nSamplesPerSec: 8000" & vbCrLf & "wBitsPerSample: 16", Log(form))
    End Sub

    <Fact>
    Public Sub CutSilenceDropsTheQuietEnd()
        Connect(form)
        Find(Of CheckBox)(form, "chkCutSilence").Checked = True
        Dim bytes As Long = Record(1500)
        Assert.Contains(": CutSilence=True, Val=20.", Log(form))
        ' With silence cutting on, only about one second of the 1500 ms recording is kept. That is
        ' 15000 to 16000 bytes.
        Assert.InRange(bytes, 15000, 16000)
        Find(Of CheckBox)(form, "chkCutSilence").Checked = False
        Assert.InRange(Record(1500), 20000, 32000)
    End Sub

    <Fact>
    Public Sub PauseRecordStopsTheFileGrowing()
        Connect(form)
        Click(form, "cmdRecord")
        Click(form, "cmdPauseIn")
        Assert.Contains(": RecordPause.", Log(form))
        Pump(Function() False, 600)
        Click(form, "cmdUnPauseIn")
        Assert.Contains(": RecordUnPause.", Log(form))
        Click(form, "cmdStopRec")
        Assert.True(WaitFor(form, "DoneRecord Event."))
        ' Recording is paused for the 600 ms wait, so the data stays under 4000 bytes, a quarter
        ' second at 16000 bytes per second.
        Assert.True(New FileInfo(file).Length - 44 < 4000)
    End Sub

    <Fact>
    Public Sub PlayIntoTheCallMovesTheSliderAndEnds()
        Connect(form)
        Record(2200)
        Click(form, "cmdPlay")
        Assert.Contains(": PlayeStart Success.", Log(form))
        ' About 2.2 seconds of recording is shown as a total length of two whole seconds.
        Assert.Equal("0:00:02", Find(Of Label)(form, "lbTotalLengthSec").Text)
        Dim slider As TrackBar = Find(Of TrackBar)(form, "cSlider1")
        Assert.True(Pump(Function() slider.Value > 0, 2000))
        Click(form, "cmdPauseOut")
        Assert.Contains(": PlayPause.", Log(form))
        Pump(Function() False, 300)
        Dim held As Integer = slider.Value
        Pump(Function() False, 500)
        ' While playback is paused, the slider stays at the value it held after 300 ms.
        Assert.Equal(held, slider.Value)
        Click(form, "cmdUnPauseOut")
        Assert.Contains(": PlayUnPause.", Log(form))
        Assert.True(Pump(Function() Find(Of Label)(form, "lblCurrentPositionSec").Text = "0:00:01", 3000))
        Assert.True(WaitFor(form, ": DonePlay Event."))
        Click(form, "cmdPlay")
        Click(form, "cmdStop")
        Assert.Contains(": PlayStop Success.", Log(form))
        ' Stopping a playback that has just started puts the slider back at 0.
        Assert.Equal(0, slider.Value)
    End Sub

    <Fact>
    Public Sub PlayAndFileDetailsWithAMissingFileShowTheMessage()
        Connect(form)
        Dim before As String = Log(form)
        Assert.NotNull(ClickThroughDialog(form, "cmdPlay"))
        Assert.NotNull(ClickThroughDialog(form, "cmdFileDetails"))
        ' Both buttons only show a message box when the file is missing. The log must be
        ' unchanged.
        Assert.Equal(before, Log(form))
    End Sub

    <Fact>
    Public Sub ClosingTheFormShutsDownAndDeinits()
        Dim tapi As AxTAPI_Modem.AxcTapi = FormDriver.Tapi(form)
        Connect(form)
        Click(form, "cmdRecord")
        form.Close()
        Assert.True(form.IsDisposed)
        Assert.True(tapi.IsDisposed)
        ' The form is closed during a recording, yet the file still has at least its 44-byte
        ' header.
        Assert.True(New FileInfo(file).Length >= 44)
    End Sub
End Class
