''' <summary>
''' Provides a Windows Forms front end to a TAPI ActiveX control, AxcTapi1, that lists the machine's
''' telephony lines, opens one, and drives calls, digits and phone devices on it. At load, TAPI is
''' initialized and Combo1 gets one device name per line index, so a combo position doubles as the
''' control's LineIndex or PhoneIndex, which several handlers set before they call the control. Most
''' buttons make one control call and append a timestamped success or error line to txtResults.
''' cmdOn/cmdOff open and shut down the line, with bTapiShutdown telling cmdOn to initialize again.
''' The control's events append their own lines, and closing the form shuts down whatever is still
''' open.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills Combo1 in line-index order, so Combo1.SelectedIndex can later be written straight into
    ''' LineIndex or PhoneIndex.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Use a VB6 trial license for evaluate purpose
        AxcTapi1.Init("Trial Mode.")
        Dim retVal As Long
        Dim TmpLineCap As TAPI_Modem.LineDevCap = New TAPI_Modem.LineDevCap
        ' A result of 0 means success; any other value is a TAPI error code that GetTapiStrError
        ' turns into text. On failure the method exits before anything is preselected, leaving
        ' Combo1 empty and cboLineID unselected.
        retVal = AxcTapi1.LineInitialize
        If retVal <> 0 Then
            MsgBox("Cannot Init Tapi:" & (AxcTapi1.GetTapiStrError(retVal)))
            Exit Sub
        End If
        Dim i As Long = 0
        ' With NumOfLines = 3 the loop visits indexes 0, 1 and 2; with 0 lines the upper bound is
        ' -1 and the body never runs.
        For i = 0 To (AxcTapi1.NumOfLines - 1)
            ' LineIndex picks the device whose details LineGetDevDetails writes into TmpLineCap;
            ' the one object is reused each pass, and only DeviceName is read before it is
            ' overwritten.
            AxcTapi1.LineIndex = i
            AxcTapi1.LineGetDevDetails(TmpLineCap)
            Dim LineName As String
            LineName = TmpLineCap.DeviceName
            Combo1.Items.Add(LineName)
        Next i
        ' pre-select the first line
        If Combo1.Items.Count > 0 Then Combo1.SelectedIndex = 0
        ' cmdID_Click maps this selection to a device class; index 0 is the combined wave in/out
        ' class.
        cboLineID.SelectedIndex = 0
        cds(12)
    End Sub

    Private Sub cds(ByVal cc As Long)

    End Sub

    ''' <summary>
    ''' Set when cmdOff_Click has shut TAPI down, so that cmdOn_Click initializes it again before it
    ''' opens a line.
    ''' </summary>
    Dim bTapiShutdown As Boolean

    ''' <summary>
    ''' Opens the line chosen in Combo1; LineIndex must be set first because LineOpen takes no line
    ''' argument.
    ''' </summary>
    Private Sub cmdOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOn.Click
        AxcTapi1.LineIndex = Combo1.SelectedIndex
        Dim retVal As Long
        ' AndAlso makes LineInitialize run only after a successful cmdOff shutdown. The flag is
        ' cleared only when it returns 0, so a failed re-initialization is tried again on the next
        ' click.
        If bTapiShutdown AndAlso AxcTapi1.LineInitialize() = 0 Then bTapiShutdown = False
        ' Owner privilege with the automated-voice media mode asks TAPI to hand this application
        ' ownership of calls of that mode on the line.
        retVal = AxcTapi1.LineOpen(TAPI_Modem.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER, TAPI_Modem.LINEMEDIAMODE.LINEMEDIAMODE_AUTOMATEDVOICE)
        If retVal <> 0 Then
            ' The log text only suggests the data-modem mode; no second LineOpen is attempted
            ' here.
            txtResults.Text = txtResults.Text & CStr(Now) & ":Error open:" & Combo1.Text & " (" & AxcTapi1.GetTapiStrError(retVal) & ") Try to open with LINEMEDIAMODE_DATAMODEM parameter." & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & ":LineOpen " & Combo1.Text & " success." & vbNewLine
        End If

    End Sub


    Private Sub cmdOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOff.Click
        Dim retVal As Long
        retVal = AxcTapi1.LineClose()
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & ":LineClose Error:" & Combo1.Text & " (" & AxcTapi1.GetTapiStrError(retVal) & ")" & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & ":Close " & Combo1.Text & " is success." & vbNewLine
        End If
        ' Shutdown runs even when LineClose fails, so the TAPI session from LineInitialize is
        ' released either way. The next ON click initializes it again.
        retVal = AxcTapi1.LineShutdown()
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & ":LineShutdown Error:" & Combo1.Text & " (" & AxcTapi1.GetTapiStrError(retVal) & ")" & vbNewLine
        Else
            ' Set only when LineShutdown returns 0, so cmdOn re-initializes only after a shutdown
            ' that really happened.
            bTapiShutdown = True
            txtResults.Text = txtResults.Text & CStr(Now) & ":Shutdown " & Combo1.Text & " is success." & vbNewLine
        End If

    End Sub

    Private Sub cmdLocProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocProp.Click
        ' Shows the TAPI dialing-location dialog; its return value is not checked.
        AxcTapi1.LineTranslateDialog()
    End Sub

    ''' <summary>
    ''' Setting LineIndex here also changes the index that later line calls and the event handlers'
    ''' log lines use.
    ''' </summary>
    Private Sub cmdLineInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLineInfo.Click
        Dim tmpCap As TAPI_Modem.LineDevCap = New TAPI_Modem.LineDevCap
        AxcTapi1.LineIndex = Combo1.SelectedIndex
        AxcTapi1.LineGetDevDetails(tmpCap)
        ' Each capability field is turned into text with CStr. IsLineOpen and LineIsConnected are
        ' read live from the control, not from tmpCap.
        txtResults.Text = txtResults.Text & CStr(Now) & vbNewLine & "Device Name:" & tmpCap.DeviceName & vbNewLine & "Tapi Capability: " & CStr(tmpCap.TapiCapability) & vbNewLine & "Max Rate: " & CStr(tmpCap.MaxRate) & vbNewLine & "Support Monitor Digits: " & CStr(tmpCap.MonitorDigits) & vbNewLine & "Support Generate Digits: " & CStr(tmpCap.GenerateDigits) & vbNewLine & "Data Mode:" & CStr(tmpCap.MediaDatamodem) & vbNewLine & "Interactivevoice:" & CStr(tmpCap.MediaInteractivevoice) & vbNewLine & "Auto Voice:" & CStr(tmpCap.MediaAutomatedvoice) & vbNewLine & "IsOpened:" & AxcTapi1.IsLineOpen() & vbNewLine & "IsConnected:" & AxcTapi1.LineIsConnected() & vbNewLine
    End Sub

    Private Sub cmdLocInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocInfo.Click
        ' Country and city codes come from the control's current TAPI location; unlike most log
        ' lines these carry no timestamp.
        txtResults.Text = txtResults.Text & "Local country Code:" & AxcTapi1.GetCountryCode & vbNewLine
        txtResults.Text = txtResults.Text & "Local city Code:" & AxcTapi1.GetCityCode & vbNewLine

    End Sub

    Private Sub cmdConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfig.Click
        Dim retVal As Long
        ' LineConfigDialog receives the combo index as an argument instead of going through
        ' LineIndex.
        retVal = AxcTapi1.LineConfigDialog(Combo1.SelectedIndex)
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & AxcTapi1.GetTapiStrError(retVal) & vbNewLine
        End If
    End Sub

    Private Sub cmdHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHold.Click
        Dim retVal As Long
        ' Acts on the control's current call; 0 means success, as for lineUnhold below.
        retVal = AxcTapi1.lineHold
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineHold Error:" & AxcTapi1.GetTapiStrError(retVal) & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineHold:Success." & vbNewLine
        End If

    End Sub

    Private Sub cmdLineUnhold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLineUnhold.Click
        Dim retVal As Long
        retVal = AxcTapi1.lineUnhold
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineUnhold Error: " & AxcTapi1.GetTapiStrError(retVal) & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineUnhold:Success." & vbNewLine
        End If
    End Sub

    Private Sub cmdAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnswer.Click
        Dim retVal As Long
        retVal = AxcTapi1.LineAnswer()
        ' Only a negative value counts as an error here, so 0 and any positive value, such as an
        ' asynchronous TAPI request ID, are logged as success.
        If retVal < 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineAnswer Error:" & Combo1.Text & " (" & AxcTapi1.GetTapiStrError(retVal) & ")" & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineAnswer:Success." & vbNewLine
        End If
    End Sub

    Private Sub cmdDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrop.Click
        Dim retVal As Long
        retVal = AxcTapi1.LineDrop()
        ' Here only a positive value is success; 0 and negative results go to the error branch,
        ' which logs the raw number without GetTapiStrError.
        If retVal > 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineDrop:Success." & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineDrop Error:" & retVal & vbNewLine
        End If
    End Sub

    Private Sub cmdMonitorDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMonitorDigit.Click
        Dim retVal As Long
        ' True switches digit detection on; each detected digit then arrives through
        ' AxcTapi1_MonitorDigit.
        retVal = AxcTapi1.LineMonitorDigits(True)
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineMonitorDigits Error: " & AxcTapi1.GetTapiStrError(retVal) & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineMonitorDigits:Success." & vbNewLine
        End If
    End Sub

    Private Sub cmdHandOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHandOff.Click
        ' LineHandoff passes the current call, as interactive voice, to the application with this
        ' file name.
        Dim otherAppFileName As String = "Your Application.exe"
        Dim retVal As Long
        retVal = AxcTapi1.LineHandoff(otherAppFileName, TAPI_Modem.LINEMEDIAMODE.LINEMEDIAMODE_INTERACTIVEVOICE)
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineHandoff Error: " & AxcTapi1.GetTapiStrError(retVal) & ")" & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineHandoff to " & otherAppFileName & vbNewLine
        End If

    End Sub

    Private Sub cmdPrivilege_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrivilege.Click
        Dim retVal As Long
        ' On success retVal is 0, and that 0 is still passed to GetTapiStrError to build the
        ' message.
        retVal = AxcTapi1.LineSetCallPrivilege(TAPI_Modem.LINECALLPRIVILEGE.LINECALLPRIVILEGE_OWNER)
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & AxcTapi1.GetTapiStrError(retVal) & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::LineSetPrivilege: " & AxcTapi1.GetTapiStrError(retVal) & vbNewLine
        End If
    End Sub

    Private Sub cmdDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDial.Click
        Dim retVal As Long
        retVal = AxcTapi1.LineMakeCall(txtPhoneNum.Text)
        ' A positive result counts as success.
        If retVal > 0 Then
            ' A result of 0 also lands in the error branch. This success line has no timestamp;
            ' AxcTapi1_Dialing logs a timestamped line when dialing starts.
            txtResults.Text = txtResults.Text & "LineMakeCall to " & txtPhoneNum.Text & "  in:" & Combo1.Text & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::Make a call to : " & txtPhoneNum.Text & " error (" & AxcTapi1.GetTapiStrError(retVal) & ")" & vbNewLine
        End If

    End Sub

    Private Sub cmdGenerateDigits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerateDigits.Click
        Dim retVal As Long
        ' AxcTapi1_DoneGenerateDigits later reads txtDigitsToGenerate again, so edits made before
        ' it fires change what the completion line shows.
        retVal = AxcTapi1.LineGenerateDigits(txtDigitsToGenerate.Text)
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::Generate Digits Error:" & Combo1.Text & " (" & AxcTapi1.GetTapiStrError(retVal) & ")" & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::Generate Digits " & txtDigitsToGenerate.Text & " is success." & vbNewLine
        End If

    End Sub

    ''' <summary>
    ''' cboLineID indexes 0 to 3 select wave in/out, wave in, wave out and comm data. A result above
    ''' 0 is logged as the device ID, and anything else as an error code. Any other index leaves
    ''' strTmpId empty, and only a blank line is appended.
    ''' </summary>
    Private Sub cmdID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdID.Click
        Dim tmpId As New System.Int32
        Dim strTmpId As String
        strTmpId = ""
        Select Case cboLineID.SelectedIndex
            Case 0
                tmpId = AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.WaveInOut)
                ' A result of exactly 0 is treated as an error, the same as a negative one.
                If tmpId > 0 Then
                    strTmpId = "WAVEINOUT: " & CStr(tmpId)
                Else
                    strTmpId = "WAVEINOUT ERROR: " & AxcTapi1.GetTapiStrError(tmpId)
                End If
            Case 1
                ' Cases 1 to 3 keep the ID as a string: CDbl compares it with 0, and CInt converts
                ' it back for GetTapiStrError.
                strTmpId = CStr(AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.Wavein))
                If CDbl(strTmpId) > 0 Then
                    strTmpId = "WAVEIN: " & strTmpId
                Else
                    strTmpId = "WAVEIN ERROR: " & AxcTapi1.GetTapiStrError(CInt(strTmpId))
                End If
            Case 2
                strTmpId = CStr(AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.WaveOut))
                If CDbl(strTmpId) > 0 Then
                    strTmpId = "WAVEOUT: " & strTmpId
                Else
                    strTmpId = "WAVEOUT ERROR: " & AxcTapi1.GetTapiStrError(CInt(strTmpId))
                End If
            Case 3
                strTmpId = CStr(AxcTapi1.lineGetID(TAPI_Modem.DEVICECLASS.CommData))
                If CDbl(strTmpId) > 0 Then
                    strTmpId = "COMMDATA: " & strTmpId
                Else
                    strTmpId = "COMMDATA ERROR: " & AxcTapi1.GetTapiStrError(CInt(strTmpId))
                End If
        End Select
        txtResults.Text = txtResults.Text & strTmpId & vbNewLine
    End Sub

    Private Sub cmdNumOfPhones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNumOfPhones.Click
        ' PhoneInitialize runs on every click, and its result is not checked. In this form it is
        ' called only from this handler.
        AxcTapi1.PhoneInitialize()
        MsgBox(AxcTapi1.NumOfPhones)
    End Sub

    Private Sub cmdOpenPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenPhone.Click
        ' Combo1 lists line devices, so the phone opened is the one whose phone index equals the
        ' selected line's position.
        AxcTapi1.PhoneIndex = Combo1.SelectedIndex
        Dim retVal As Long
        retVal = AxcTapi1.PhoneOpen()
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::Cannot open " & Combo1.Text & " as a phone device(" & AxcTapi1.GetTapiStrError(retVal) & ")" & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::Open " & Combo1.Text & " as a phone device success." & vbNewLine
        End If

    End Sub

    Private Sub cmdClosePhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClosePhone.Click
        Dim retVal As Long
        ' PhoneShutdown closes the phone and also ends the phone session that PhoneInitialize
        ' began.
        retVal = AxcTapi1.PhoneShutdown()
        If retVal <> 0 Then
            txtResults.Text = txtResults.Text & AxcTapi1.GetTapiStrError(retVal) & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::Close " & Combo1.Text & " as a phone device" & vbNewLine
        End If
    End Sub

    Private Sub cmdSetTerm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetTerm.Click
        Dim RetValue As Long
        ' Sets the speaker hookswitch device of the open phone to microphone-and-speaker mode.
        RetValue = AxcTapi1.PhoneSetHookSwitch(TAPI_Modem.PHONEHOOKSWITCHDEV.PHONEHOOKSWITCHDEV_SPEAKER, TAPI_Modem.PHONEHOOKSWITCHMODE.PHONEHOOKSWITCHMODE_MICSPEAKER)
        If RetValue <> 0 Then
            txtResults.Text = txtResults.Text & CStr(Now) & "::Error PhoneSetHookSwitch:" & AxcTapi1.GetTapiStrError(RetValue) & vbNewLine
        Else
            txtResults.Text = txtResults.Text & CStr(Now) & "::PhoneSetHookSwitch " & Combo1.Text & vbNewLine
        End If
    End Sub

    Private Sub AxcTapi1_CallerID(ByVal sender As System.Object, ByVal e As AxTAPI_Modem.__cTapi_CallerIDEvent) Handles AxcTapi1.CallerID
        ' LineIndex is read when the event arrives, so each event handler logs whichever index was
        ' last set on the control by a button or by the load loop.
        txtResults.Text = txtResults.Text & CStr(Now) & ":Caller name:" & e.callerName & " Caller number:" & e.callerNumber & " in line index: " & CStr(AxcTapi1.LineIndex) & vbNewLine
    End Sub

    Private Sub AxcTapi1_Connected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Connected
        txtResults.Text = txtResults.Text & CStr(Now) & ":The call in line index:" & CStr(AxcTapi1.LineIndex) & " is connected" & vbNewLine
    End Sub

    Private Sub AxcTapi1_Dialing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Dialing
        ' The number is read from txtPhoneNum when the event fires, not captured when LineMakeCall
        ' was called.
        txtResults.Text = txtResults.Text & CStr(Now) & ":Dialing '" & txtPhoneNum.Text & "' in line index:" & CStr(AxcTapi1.LineIndex) & vbNewLine
    End Sub

    Private Sub AxcTapi1_Disconnected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Disconnected
        txtResults.Text = txtResults.Text & CStr(Now) & ":Disconnected call in line index:" & CStr(AxcTapi1.LineIndex) & vbNewLine
    End Sub

    Private Sub AxcTapi1_DoneGenerateDigits(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.DoneGenerateDigits
        txtResults.Text = txtResults.Text & CStr(Now) & ":Done generate the '" & txtDigitsToGenerate.Text & "' digits in line index" & CStr(AxcTapi1.LineIndex) & vbNewLine
    End Sub

    Private Sub AxcTapi1_Idle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.Idle
        txtResults.Text = txtResults.Text & CStr(Now) & ":Idel call in line index:" & CStr(AxcTapi1.LineIndex) & vbNewLine
    End Sub

    Private Sub AxcTapi1_IncomingCall(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxcTapi1.IncomingCall
        txtResults.Text = txtResults.Text & CStr(Now) & ":Incoming call in line index:" & CStr(AxcTapi1.LineIndex) & vbNewLine
    End Sub

    Private Sub AxcTapi1_MonitorDigit(ByVal sender As System.Object, ByVal e As AxTAPI_Modem.__cTapi_MonitorDigitEvent) Handles AxcTapi1.MonitorDigit
        txtResults.Text = txtResults.Text & CStr(Now) & ":Digit:" & e.digit & " Line index:" & CStr(AxcTapi1.LineIndex) & vbNewLine
    End Sub

    Private Sub AxcTapi1_ProcNumber(ByVal sender As System.Object, ByVal e As AxTAPI_Modem.__cTapi_ProcNumberEvent) Handles AxcTapi1.ProcNumber
        ' The process number and result number are appended directly after each other, with no
        ' separator between them.
        txtResults.Text = txtResults.Text & CStr(Now) & CStr(AxcTapi1.LineIndex) & " From process number" & CStr(e.procNumber) & CStr(e.resultNumber) & vbNewLine
    End Sub

    Private Sub AxcTapi1_Ring(ByVal sender As System.Object, ByVal e As AxTAPI_Modem.__cTapi_RingEvent) Handles AxcTapi1.Ring
        txtResults.Text = txtResults.Text & CStr(Now) & ":Ring:" & CStr(e.ringNumber) & "  Line index:" & CStr(AxcTapi1.LineIndex) & vbNewLine
    End Sub

    ''' <summary>
    ''' Line and phone are shut down only if the control still reports them open, since cmdOff or
    ''' cmdClosePhone may have done it already. DeInit runs last on every close.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If AxcTapi1.IsLineOpen = True Then
            AxcTapi1.LineShutdown()
        End If
        If AxcTapi1.IsPhoneOpen Then
            AxcTapi1.PhoneShutdown()
        End If
        AxcTapi1.DeInit()
    End Sub

    ''' <summary>
    ''' Every append replaces Text and raises this event, which moves the caret to the end and
    ''' scrolls so the newest log line stays visible.
    ''' </summary>
    Private Sub txtResults_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResults.TextChanged
        txtResults.SelectionLength = 0
        txtResults.SelectionStart = Len(txtResults.Text) - 1
        txtResults.ScrollToCaret()
    End Sub
End Class
