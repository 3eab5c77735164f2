''' <summary>
''' Drives a modem through the TAPI control AxcTapi1 and records and plays call audio through the
''' wave control AxcWave1. Form1_Load starts TAPI, lists each line device in Combo1 and builds a
''' 16-bit mono 8000 Hz PCM format that is later passed to the prescreen and recorder. Later
''' handlers copy Combo1.SelectedIndex into LineIndex or PhoneIndex, so a combo entry's position
''' must match its device index. The audio controls are enabled by the Connected event and disabled
''' again by Disconnected and Idle, and recording and playback use wave device IDs taken from the
''' current TAPI line. Most handlers append a timestamped line to txtResults, whose TextChanged
''' handler keeps the newest entry in view.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Ticks every 100 ms but starts disabled; cmdPlay_Click enables it after a successful
    ''' PlayStart, and cmdStop_Click disables it again.
    ''' </summary>
    Dim tmSlider As New System.Timers.Timer(100)

    ''' <summary>
    ''' Runs on the UI thread because Form1_Load sets SynchronizingObject to the form, which makes
    ''' these control updates legal; it copies the wave control's slider position and elapsed time
    ''' on every tick.
    ''' </summary>
    Public Sub TimerFired(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        cSlider1.Value = AxcWave1.GetPositionSlider()
        lblCurrentPositionSec.Text = AxcWave1.GetSecondsAsTimeString(AxcWave1.GetPositionSeconds())
    End Sub
    ''' <summary>
    ''' Filled once in Form1_Load and passed by value to PreScreenOpen and RecordStart, so those
    ''' calls see the same format.
    ''' </summary>
    Dim WaveFormat_PCM As WAV_Player_Recorder.WaveFormat

    ''' <summary>
    ''' If LineInitialize returns nonzero, the handler exits after the message box, so the wave
    ''' control is never initialized, the timer handler is never attached and the audio controls
    ''' keep their designer state.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AxcTapi1.Init("Trial Mode.")
        Dim res As Long
        Dim udtLineDevCap As TAPI_Modem.LineDevCap
        udtLineDevCap = New TAPI_Modem.LineDevCap
        res = AxcTapi1.LineInitialize()
        If res <> 0 Then
            MsgBox("Con't Init Tapi:" & AxcTapi1.GetTapiStrError(res))
            Exit Sub
        End If
        Dim i As Long
        ' Each pass points LineIndex at one device and reads its capabilities into the same
        ' structure, so Combo1 item i names line i.
        For i = 0 To AxcTapi1.NumOfLines() - 1
            AxcTapi1.LineIndex = i
            Call AxcTapi1.LineGetDevDetails(udtLineDevCap)
            Dim DevName As String
            DevName = udtLineDevCap.DeviceName
            Combo1.Items.Add(DevName)
        Next
        ' With no devices, SelectedIndex stays -1, and that value reaches LineIndex in later
        ' handlers.
        If Combo1.Items.Count > 0 Then Combo1.SelectedIndex = 0
        'Init wave
        AxcWave1.Init("Trial Mode.")
        ' The handler is attached here and not in the field initializer, so ticks before Load
        ' would reach no code; without SynchronizingObject, Elapsed would fire on a thread-pool
        ' thread.
        AddHandler tmSlider.Elapsed, AddressOf TimerFired
        tmSlider.SynchronizingObject = Me
        ' Format tag 1 is WAVE_FORMAT_PCM.
        WaveFormat_PCM.wFormatTag = 1
        WaveFormat_PCM.nChannels = 1
        WaveFormat_PCM.wBitsPerSample = 16
        WaveFormat_PCM.nSamplesPerSec = 8000
        ' One channel times 16 / 8 bytes gives a block of 2 bytes per sample frame; "/" divides in
        ' floating point and the 2.0 is converted back on assignment.
        WaveFormat_PCM.nBlockAlign = WaveFormat_PCM.nChannels * (WaveFormat_PCM.wBitsPerSample / 8)
        ' 8000 samples per second times 2 bytes gives 16000 bytes per second.
        WaveFormat_PCM.nAvgBytesPerSec = WaveFormat_PCM.nSamplesPerSec * WaveFormat_PCM.nBlockAlign
        WaveFormat_PCM.cbSize = 0
        ' Audio stays locked until a call connects.
        SetAudioEnable(False)

        ' If these boxes start unchecked, each assignment raises its CheckedChanged handler, which
        ' turns the meter on, opens the prescreen and logs both.
        chkMeterIn.Checked = True
        chkPreScreen.Checked = True
    End Sub
    ''' <summary>
    ''' Sets the same 14 recording, playback and file controls to bVal; cmdFileDetails and the TAPI
    ''' buttons are not touched here.
    ''' </summary>
    Private Sub SetAudioEnable(ByVal bVal As Boolean)
        If bVal = True Then
            chkMeterIn.Enabled = True
            chkPreScreen.Enabled = True
            chkCutSilence.Enabled = True
            cmdRecord.Enabled = True
            cmdStopRec.Enabled = True
            cmdPauseIn.Enabled = True
            cmdUnPauseIn.Enabled = True
            prgMeter.Enabled = True
            cSlider1.Enabled = True
            cmdPlay.Enabled = True
            cmdStop.Enabled = True
            cmdPauseOut.Enabled = True
            cmdUnPauseOut.Enabled = True
            txtAudioFile.Enabled = True
        Else
            chkMeterIn.Enabled = False
            chkPreScreen.Enabled = False
            chkCutSilence.Enabled = False
            cmdRecord.Enabled = False
            cmdStopRec.Enabled = False
            cmdPauseIn.Enabled = False
            cmdUnPauseIn.Enabled = False
            prgMeter.Enabled = False
            cSlider1.Enabled = False
            cmdPlay.Enabled = False
            cmdStop.Enabled = False
            cmdPauseOut.Enabled = False
            cmdUnPauseOut.Enabled = False
            txtAudioFile.Enabled = False
        End If


    End Sub


    ''' <summary>
    ''' Set when cmdOff_Click has shut TAPI down, so that cmdOn_Click initializes it again before it
    ''' opens a line.
    ''' </summary>
    Dim bTapiShutdown As Boolean

    ''' <summary>
    ''' The line opened is the one currently selected in Combo1, and later handlers that do not
    ''' reread the combo act on this same LineIndex.
    ''' </summary>
    Private Sub cmdOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOn.Click
        AxcTapi1.LineIndex = Combo1.SelectedIndex
        Dim res As Long
        ' AndAlso calls LineInitialize only after a successful shutdown; the flag clears only when
        ' it returns 0, so a failed restart is retried on the next click.
        If bTapiShutdown AndAlso AxcTapi1.LineInitialize() = 0 Then bTapiShutdown = False
        ' Opens the line as owner in automated-voice mode; 0 means success and any other value is
        ' turned into text by GetTapiStrError.
        res = AxcTapi1.LineOpen(TAPI_Modem.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, _
            TAPI_Modem.LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE)
        If res <> 0 Then
            txtResults.Text = txtResults.Text & Now & ":Error open:" & Combo1.Text & " (" & AxcTapi1.GetTapiStrError(res) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & ":LineOpen " & Combo1.Text & " success." & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Closes whatever line LineIndex points at from the last cmdOn or cmdLineInfo click;
    ''' Combo1.Text only labels the log and may name a different device.
    ''' </summary>
    Private Sub cmdOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOff.Click

        Dim res As Long
        res = AxcTapi1.LineClose()
        If res <> 0 Then
            txtResults.Text = txtResults.Text & Now & ":LineClose Error:" & Combo1.Text & " (" & AxcTapi1.GetTapiStrError(res) & ")" & vbCrLf
        Else

            txtResults.Text = txtResults.Text & Now & ":Close " & Combo1.Text & " is success." & vbCrLf
        End If

        ' LineShutdown runs even when LineClose fails, so each OFF click ends the TAPI session.
        ' The next ON click calls LineInitialize again.
        res = AxcTapi1.LineShutdown()
        ' The restart flag is set only when LineShutdown returns 0, so a failed shutdown leaves
        ' cmdOn_Click opening without reinitializing.
        If res <> 0 Then
            txtResults.Text = txtResults.Text & Now & ":LineShutdown Error:" & Combo1.Text & " (" & AxcTapi1.GetTapiStrError(res) & ")" & vbCrLf
        Else
            bTapiShutdown = True
            txtResults.Text = txtResults.Text & Now & ":Shutdown " & Combo1.Text & " is success." & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Shows the TAPI dialing-location dialog; no result is checked.
    ''' </summary>
    Private Sub cmdLocProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocProp.Click
        AxcTapi1.LineTranslateDialog()
    End Sub

    ''' <summary>
    ''' Moves LineIndex to the combo selection, so a later Off, Answer or Drop acts on this line
    ''' even if it was not the one opened.
    ''' </summary>
    Private Sub cmdLineInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLineInfo.Click
        Dim udtLineDevCap As TAPI_Modem.LineDevCap
        udtLineDevCap = New TAPI_Modem.LineDevCap
        AxcTapi1.LineIndex = Combo1.SelectedIndex
        AxcTapi1.LineGetDevDetails(udtLineDevCap)
        txtResults.Text = txtResults.Text & Now() & vbCrLf & "Device Name:" & udtLineDevCap.DeviceName & vbCrLf & _
            "Tapi Capability: " & udtLineDevCap.TapiCapability & vbCrLf & _
            "Max Rate: " & udtLineDevCap.MaxRate & vbCrLf & _
            "Support Monitor Digits: " & udtLineDevCap.MonitorDigits & vbCrLf & "Support Generate Digits: " & _
            udtLineDevCap.GenerateDigits & vbCrLf & "Data Mode:" & udtLineDevCap.MediaDatamodem & vbCrLf & _
            "Interactivevoice:" & udtLineDevCap.MediaInteractivevoice & vbCrLf & "Auto Voice:" & _
            udtLineDevCap.MediaAutomatedvoice & vbCrLf & "IsOpened:" & AxcTapi1.IsLineOpen() & vbCrLf & _
            "IsConnected:" & AxcTapi1.LineIsConnected() & vbCrLf

    End Sub

    Private Sub cmdLocInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocInfo.Click
        txtResults.Text = txtResults.Text & "Local country Code:" & AxcTapi1.GetCountryCode() & vbCrLf
        txtResults.Text = txtResults.Text & "Local city Code:" & AxcTapi1.GetCityCode() & vbCrLf

    End Sub

    ''' <summary>
    ''' Passes the combo index straight to the dialog instead of going through LineIndex, so
    ''' LineIndex is left unchanged.
    ''' </summary>
    Private Sub cmdConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfig.Click
        Dim res As Long
        res = AxcTapi1.LineConfigDialog(Combo1.SelectedIndex)
        If res <> 0 Then
            txtResults.Text = txtResults.Text & AxcTapi1.GetTapiStrError(res) & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Only a negative result is treated as failure; zero and positive values are logged as
    ''' success.
    ''' </summary>
    Private Sub cmdAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnswer.Click

        Dim res As Long
        res = AxcTapi1.LineAnswer()
        If res < 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineAnswer Error:" & Combo1.Text & _
            " (" & AxcTapi1.GetTapiStrError(res) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineAnswer:Success." & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' The reverse of LineAnswer: only a positive result counts as success, and any other value is
    ''' logged as a raw number.
    ''' </summary>
    Private Sub cmdDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrop.Click
        Dim res As Long
        res = AxcTapi1.LineDrop()
        If res > 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineDrop:Success." & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineDrop Error:" & res & vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' Once monitoring is on, each detected digit arrives through the MonitorDigit event.
    ''' </summary>
    Private Sub cmdMonitorDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonitorDigit.Click
        Dim res As Long
        res = AxcTapi1.LineMonitorDigits(True)
        If res <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::LineMonitorDigits Error: " & AxcTapi1.GetTapiStrError(res) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::LineMonitorDigits:Success." & vbCrLf
        End If

    End Sub

    Private Sub cmdDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDial.Click

        Dim res As Long
        res = AxcTapi1.LineMakeCall(txtPhoneNum.Text)
        ' Only a positive result counts as success, as with LineDrop.
        If res > 0 Then
            txtResults.Text = txtResults.Text & "LineMakeCall to " & txtPhoneNum.Text & "  in:" & Combo1.Text & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::Make a call to : " & txtPhoneNum.Text & " error (" & _
            AxcTapi1.GetTapiStrError(res) & ")" & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Completion is reported later by DoneGenerateDigits, which rereads txtDigitsToGenerate, so
    ''' editing the box in between changes that log line.
    ''' </summary>
    Private Sub cmdGenerateDigits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerateDigits.Click
        Dim res As Long
        res = AxcTapi1.LineGenerateDigits(txtDigitsToGenerate.Text)
        If res <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::Generate Digits Error:" & Combo1.Text & _
            " (" & AxcTapi1.GetTapiStrError(res) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::Generate Digits " & txtDigitsToGenerate.Text & " is success." & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' The PhoneInitialize result is ignored; the count is shown in a message box instead of
    ''' txtResults.
    ''' </summary>
    Private Sub cmdNumOfPhones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNumOfPhones.Click
        AxcTapi1.PhoneInitialize()
        MsgBox(AxcTapi1.NumOfPhones())
    End Sub

    ''' <summary>
    ''' Combo1 lists line devices, so its index is reused here as a phone device index.
    ''' </summary>
    Private Sub cmdOpenPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenPhone.Click
        Dim res As Long
        AxcTapi1.PhoneIndex = Combo1.SelectedIndex
        res = AxcTapi1.PhoneOpen()
        If res <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::Cannot open " & Combo1.Text & " as a phone device(" & _
            AxcTapi1.GetTapiStrError(res) & ")" & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::Open " & Combo1.Text & " as a phone device success." & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' PhoneShutdown serves as the close for the phone opened by cmdOpenPhone_Click.
    ''' </summary>
    Private Sub cmdClosePhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClosePhone.Click
        Dim res As Long
        res = AxcTapi1.PhoneShutdown()
        If res <> 0 Then
            txtResults.Text = txtResults.Text & AxcTapi1.GetTapiStrError(res) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::Close " & Combo1.Text & " as a phone device" & vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' Puts the speakerphone hook switch into combined microphone and speaker mode.
    ''' </summary>
    Private Sub cmdSetTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetTerm.Click
        Dim res As Long
        res = AxcTapi1.PhoneSetHookSwitch(TAPI_Modem.PHONEHOOKSWITCHDEV.PHONEHOOKSWITCHDEV_SPEAKER, _
            TAPI_Modem.PHONEHOOKSWITCHMODE.PHONEHOOKSWITCHMODE_MICSPEAKER)
        If res <> 0 Then
            txtResults.Text = txtResults.Text & Now & "::Error PhoneSetHookSwitch:" & AxcTapi1.GetTapiStrError(res) & vbCrLf
        Else
            txtResults.Text = txtResults.Text & Now & "::PhoneSetHookSwitch " & Combo1.Text & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Caller data arrives in the event arguments; the line index is read from the control at the
    ''' time the event is handled.
    ''' </summary>
    Private Sub AxcTapi1_CallerID(ByVal sender As Object, ByVal e As AxTAPI_Modem.__cTapi_CallerIDEvent) Handles AxcTapi1.CallerID
        txtResults.Text = txtResults.Text & Now & ":Caller name:" & e.callerName & _
            " Caller number:" & e.callerNumber & " in line index: " & AxcTapi1.LineIndex & vbCrLf
    End Sub

    ''' <summary>
    ''' A connected call is the only point at which the audio controls are enabled.
    ''' </summary>
    Private Sub AxcTapi1_Connected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Connected
        txtResults.Text = txtResults.Text & Now & ":The call in line index:" & AxcTapi1.LineIndex & " is connected" & vbCrLf
        SetAudioEnable(True)


    End Sub

    Private Sub AxcTapi1_Dialing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Dialing
        txtResults.Text = txtResults.Text & Now & ":Dialing '" & txtPhoneNum.Text & "' in line index:" & AxcTapi1.LineIndex & vbCrLf
    End Sub

    ''' <summary>
    ''' Disconnected and Idle both lock the audio controls again, so either event ends audio use for
    ''' the call.
    ''' </summary>
    Private Sub AxcTapi1_Disconnected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Disconnected
        txtResults.Text = txtResults.Text & Now & ":Disconnected call in line index:" & AxcTapi1.LineIndex & vbCrLf
        SetAudioEnable(False)
    End Sub

    Private Sub AxcTapi1_DoneGenerateDigits(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.DoneGenerateDigits
        txtResults.Text = txtResults.Text & Now & ":Done generate the '" & txtDigitsToGenerate.Text & "' digits in line index" & _
            AxcTapi1.LineIndex & vbCrLf
    End Sub

    Private Sub AxcTapi1_Idle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Idle
        txtResults.Text = txtResults.Text & Now & ":Idel call in line index:" & AxcTapi1.LineIndex & vbCrLf
        SetAudioEnable(False)
    End Sub

    Private Sub AxcTapi1_IncomingCall(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.IncomingCall
        txtResults.Text = txtResults.Text & Now & ":Incoming call in line index:" & AxcTapi1.LineIndex & vbCrLf
    End Sub

    ''' <summary>
    ''' Fires for each digit while LineMonitorDigits is active.
    ''' </summary>
    Private Sub AxcTapi1_MonitorDigit(ByVal sender As Object, ByVal e As AxTAPI_Modem.__cTapi_MonitorDigitEvent) Handles AxcTapi1.MonitorDigit
        txtResults.Text = txtResults.Text & Now & ":Digit:" & e.digit & " Line index:" & _
           AxcTapi1.LineIndex & vbCrLf
    End Sub

    ''' <summary>
    ''' The fields are joined without separators, so adjacent values run together in the log.
    ''' </summary>
    Private Sub AxcTapi1_ProcNumber(ByVal sender As Object, ByVal e As AxTAPI_Modem.__cTapi_ProcNumberEvent) Handles AxcTapi1.ProcNumber
        txtResults.Text = txtResults.Text & Now & AxcTapi1.LineIndex & " From process number" & e.procNumber & _
        e.resultNumber & vbCrLf
    End Sub

    Private Sub AxcTapi1_Ring(ByVal sender As Object, ByVal e As AxTAPI_Modem.__cTapi_RingEvent) Handles AxcTapi1.Ring
        txtResults.Text = txtResults.Text & Now & ":Ring:" & e.ringNumber & "  Line index:" & _
            AxcTapi1.LineIndex & vbCrLf
    End Sub

    ''' <summary>
    ''' Shuts down an open line and phone, then releases both controls, so TAPI and the wave control
    ''' are left stopped when the form closes.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If AxcTapi1.IsLineOpen() = True Then
            AxcTapi1.LineShutdown()
        End If
        If AxcTapi1.IsPhoneOpen() = True Then
            AxcTapi1.PhoneShutdown()
        End If
        AxcTapi1.DeInit()

        AxcWave1.DeInit()
    End Sub

    ''' <summary>
    ''' Every handler replaces txtResults.Text as a whole, so this runs after each append; Math.Max
    ''' keeps the caret at 0 for empty text, and for 50 characters it lands on index 49.
    ''' </summary>
    Private Sub txtResults_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResults.TextChanged
        txtResults.SelectionLength = 0
        txtResults.SelectionStart = Math.Max(0, Len(txtResults.Text) - 1)
        txtResults.ScrollToCaret()

    End Sub

    ''' <summary>
    ''' MeterIn decides whether the wave control raises InMeter events, which drive prgMeter.
    ''' </summary>
    Private Sub chkMeterIn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMeterIn.CheckedChanged
        If chkMeterIn.Checked Then
            AxcWave1.MeterIn = True
            txtResults.Text = txtResults.Text & Now & ": MeterIn=True." & vbCrLf
        Else
            AxcWave1.MeterIn = False
            txtResults.Text = txtResults.Text & Now & ": MeterIn=False." & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Opens the prescreen with the form's PCM format and 0 as the second argument, or closes it
    ''' when the box is cleared.
    ''' </summary>
    Private Sub chkPreScreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPreScreen.CheckedChanged
        If chkPreScreen.Checked Then
            AxcWave1.PreScreenOpen(WaveFormat_PCM, 0)
            txtResults.Text = txtResults.Text & Now & ": PreScreenOpen." & vbCrLf
        Else
            AxcWave1.PreScreenClose()
            txtResults.Text = txtResults.Text & Now & ": PreScreenClose." & vbCrLf

        End If

    End Sub

    ''' <summary>
    ''' Reapplies the cut-silence, meter and prescreen settings from the checkboxes before each
    ''' recording, so the recorder matches the boxes even if an earlier call changed it.
    ''' </summary>
    Private Sub cmdRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecord.Click
        If chkCutSilence.Checked Then
            AxcWave1.CutSilence = True
            AxcWave1.CutSilenceVal = 20
            txtResults.Text = txtResults.Text & Now & ": CutSilence=True, Val=20." & vbCrLf
        Else
            AxcWave1.CutSilence = False
        End If
        If chkMeterIn.Checked Then
            AxcWave1.MeterIn = True
            txtResults.Text = txtResults.Text & Now & ": MeterIn=True." & vbCrLf
        End If

        If chkPreScreen.Checked Then
            AxcWave1.PreScreenOpen(WaveFormat_PCM, 0)
            txtResults.Text = txtResults.Text & Now & ": PreScreenOpen." & vbCrLf
        Else
            AxcWave1.PreScreenClose()
            txtResults.Text = txtResults.Text & Now & ": PreScreenClose." & vbCrLf

        End If

        Dim lid As Long
        ' The wave-in device ID comes from the current TAPI line, so the recording captures that
        ' call's audio rather than a local sound card.
        lid = AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.WAVEIN)
        Dim nID As Long
        ' Records to the path in txtAudioFile using WaveFormat_PCM; 0 means started, and any other
        ' value is looked up with WaveOutErrText.
        nID = AxcWave1.RecordStart(lid, txtAudioFile.Text, WaveFormat_PCM, 1600)
        If nID <> 0 Then
            txtResults.Text = txtResults.Text & Now & ": Error RecordStart ." & AxcWave1.WaveOutErrText(nID) & vbCrLf
            Exit Sub
        End If
        txtResults.Text = txtResults.Text & Now & ": RecordStart Success." & vbCrLf
        ' These stay disabled until the DoneRecord event enables them again.
        chkCutSilence.Enabled = False
        cmdFileDetails.Enabled = False
    End Sub

    ''' <summary>
    ''' No result is checked; DoneRecord reports when recording has actually ended.
    ''' </summary>
    Private Sub cmdStopRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStopRec.Click
        AxcWave1.RecordStop()
        txtResults.Text = txtResults.Text & Now & ": RecordStop Success." & vbCrLf
    End Sub

    Private Sub cmdPauseIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPauseIn.Click
        AxcWave1.RecordPause()
        txtResults.Text = txtResults.Text & Now & ": RecordPause." & vbCrLf
    End Sub

    ''' <summary>
    ''' Unpause is sent only when the recorder reports itself paused.
    ''' </summary>
    Private Sub cmdUnPauseIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnPauseIn.Click
        If AxcWave1.IsPausedIn() Then
            AxcWave1.RecordUnPause()
            txtResults.Text = txtResults.Text & Now & ": RecordUnPause." & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Dir returns an empty string when the file does not exist, which stops before any device
    ''' work.
    ''' </summary>
    Private Sub cmdPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlay.Click
        If Dir(txtAudioFile.Text) = "" Then
            MsgBox("The audio file " & txtAudioFile.Text & " doesn't exists", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Returns silently while playing, so a second click does not restart playback.
        If AxcWave1.IsPlaying() Then
            Exit Sub

        End If

        Dim nID As Long
        Dim udtWaveDetails As New WAV_Player_Recorder.WaveFileDetails()
        ' This call is made only to fill udtWaveDetails for the total length; its result in nID is
        ' overwritten by PlayStart.
        nID = AxcWave1.GetDetailsWaveFile(txtAudioFile.Text, udtWaveDetails)

        Dim lid As Long
        ' Playback goes to the TAPI line's wave-out device, so the caller hears the file.
        lid = AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.WAVEOUT)

        nID = AxcWave1.PlayStart(txtAudioFile.Text, lid, 8000)
        If nID <> 0 Then
            txtResults.Text = txtResults.Text & Now & ": Error Play Start:" & AxcWave1.WaveOutErrText(nID) & vbCrLf
            Exit Sub
        End If

        ' Total length is shown and the slider timer started only after PlayStart returns 0.
        lbTotalLengthSec.Text = AxcWave1.GetSecondsAsTimeString(udtWaveDetails.SecondsLength)
        tmSlider.Enabled = True

        txtResults.Text = txtResults.Text & vbCrLf & Now & ": PlayeStart Success." & vbCrLf
        cmdFileDetails.Enabled = False

    End Sub

    ''' <summary>
    ''' The timer stops and the slider returns to 0 whether or not PlayStop succeeds; only the
    ''' success message depends on the result.
    ''' </summary>
    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        Dim nID As Long
        nID = AxcWave1.PlayStop()
        If nID <> 0 Then
            txtResults.Text = txtResults.Text & Now & ": Error PlayStop ." & AxcWave1.WaveOutErrText(nID) & vbCrLf
        End If

        tmSlider.Enabled = False
        cSlider1.Value = 0
        If nID = 0 Then txtResults.Text = txtResults.Text & Now & ": PlayStop Success." & vbCrLf
    End Sub

    Private Sub cmdPauseOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPauseOut.Click
        AxcWave1.PlayPause()
        txtResults.Text = txtResults.Text & Now & ": PlayPause." & vbCrLf
    End Sub

    ''' <summary>
    ''' Unlike cmdUnPauseIn_Click, this sends unpause without checking the paused state.
    ''' </summary>
    Private Sub cmdUnPauseOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnPauseOut.Click
        AxcWave1.PlayUnPause()
        txtResults.Text = txtResults.Text & Now & ": PlayUnPause." & vbCrLf


    End Sub

    ''' <summary>
    ''' The result of GetDetailsWaveFile is not checked, and FileLen reads the size straight from
    ''' disk rather than from the details structure.
    ''' </summary>
    Private Sub cmdFileDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileDetails.Click
        If Dir(txtAudioFile.Text) = "" Then
            MsgBox("The audio file " & txtAudioFile.Text & " doesn't exists", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim nID As Long
        Dim udtWaveDetails As New WAV_Player_Recorder.WaveFileDetails()
        nID = AxcWave1.GetDetailsWaveFile(txtAudioFile.Text, udtWaveDetails)

        txtResults.Text = txtResults.Text & Now & ":" & vbCrLf
        txtResults.Text = txtResults.Text & "FileName: " & udtWaveDetails.FileName & vbCrLf
        txtResults.Text = txtResults.Text & "FilePath: " & udtWaveDetails.FilePath & vbCrLf
        txtResults.Text = txtResults.Text & "FileLen: " & FileLen(txtAudioFile.Text) & vbCrLf
        txtResults.Text = txtResults.Text & "SecondsLength: " & udtWaveDetails.SecondsLength & vbCrLf
        txtResults.Text = txtResults.Text & "cbSize: " & udtWaveDetails.cbSize & vbCrLf
        txtResults.Text = txtResults.Text & "wFormatTag: " & udtWaveDetails.wFormatTag & vbCrLf
        txtResults.Text = txtResults.Text & "nAvgBytesPerSec: " & udtWaveDetails.nAvgBytesPerSec & vbCrLf
        txtResults.Text = txtResults.Text & "nBlockAlign: " & udtWaveDetails.nBlockAlign & vbCrLf
        txtResults.Text = txtResults.Text & "nChannels: " & udtWaveDetails.nChannels & vbCrLf
        txtResults.Text = txtResults.Text & "nSamplesPerSec: " & udtWaveDetails.nSamplesPerSec & vbCrLf
        txtResults.Text = txtResults.Text & "wBitsPerSample: " & udtWaveDetails.wBitsPerSample & vbCrLf
    End Sub

    ''' <summary>
    ''' Playback end re-enables the details button that cmdPlay_Click disabled.
    ''' </summary>
    Private Sub AxcWave1_DonePlayEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxcWave1.DonePlayEvent
        cmdFileDetails.Enabled = True
        txtResults.Text = txtResults.Text & Now & ": DonePlay Event." & vbCrLf
    End Sub

    ''' <summary>
    ''' Recording end re-enables the two controls that cmdRecord_Click disabled.
    ''' </summary>
    Private Sub AxcWave1_DoneRecord(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxcWave1.DoneRecord
        chkCutSilence.Enabled = True
        txtResults.Text = txtResults.Text & Now & ": DoneRecord Event." & vbCrLf
        cmdFileDetails.Enabled = True

    End Sub

    ''' <summary>
    ''' The meter value is copied straight into the progress bar, which throws if it lies outside
    ''' the bar's Minimum to Maximum range.
    ''' </summary>
    Private Sub AxcWave1_InMeter(ByVal sender As Object, ByVal e As AxWAV_Player_Recorder.__cWave_InMeterEvent) Handles AxcWave1.InMeter
        prgMeter.Value = e.meter
    End Sub


End Class
