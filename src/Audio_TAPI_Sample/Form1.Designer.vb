Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdSetTerm As System.Windows.Forms.Button
    Friend WithEvents cmdClosePhone As System.Windows.Forms.Button
    Friend WithEvents cmdOpenPhone As System.Windows.Forms.Button
    Friend WithEvents cmdNumOfPhones As System.Windows.Forms.Button
    Friend WithEvents cmdGenerateDigits As System.Windows.Forms.Button
    Friend WithEvents cmdDial As System.Windows.Forms.Button
    Friend WithEvents txtPhoneNum As System.Windows.Forms.TextBox
    Friend WithEvents txtDigitsToGenerate As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnswer As System.Windows.Forms.Button
    Friend WithEvents cmdDrop As System.Windows.Forms.Button
    Friend WithEvents cmdMonitorDigit As System.Windows.Forms.Button
    Friend WithEvents cmdOff As System.Windows.Forms.Button
    Friend WithEvents cmdOn As System.Windows.Forms.Button
    Friend WithEvents Combo1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdConfig As System.Windows.Forms.Button
    Friend WithEvents cmdLocInfo As System.Windows.Forms.Button
    Friend WithEvents cmdLineInfo As System.Windows.Forms.Button
    Friend WithEvents cmdLocProp As System.Windows.Forms.Button
    Friend WithEvents froAudio As System.Windows.Forms.GroupBox
    Friend WithEvents prgMeter As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdUnPauseIn As System.Windows.Forms.Button
    Friend WithEvents cmdPauseIn As System.Windows.Forms.Button
    Friend WithEvents cmdStopRec As System.Windows.Forms.Button
    Friend WithEvents cmdRecord As System.Windows.Forms.Button
    Friend WithEvents chkCutSilence As System.Windows.Forms.CheckBox
    Friend WithEvents chkPreScreen As System.Windows.Forms.CheckBox
    Friend WithEvents chkMeterIn As System.Windows.Forms.CheckBox
    Friend WithEvents lbTotalLengthSec As System.Windows.Forms.Label
    Friend WithEvents lblCurrentPositionSec As System.Windows.Forms.Label
    Friend WithEvents cSlider1 As System.Windows.Forms.TrackBar
    Friend WithEvents cmdUnPauseOut As System.Windows.Forms.Button
    Friend WithEvents cmdPauseOut As System.Windows.Forms.Button
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents cmdPlay As System.Windows.Forms.Button
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents froTAPI As System.Windows.Forms.GroupBox
    Friend WithEvents txtAudioFile As System.Windows.Forms.TextBox
    Friend WithEvents cmdFileDetails As System.Windows.Forms.Button
    Friend WithEvents AxcTapi1 As AxTAPI_Modem.AxcTapi
    Friend WithEvents AxcWave1 As AxWAV_Player_Recorder.AxcWave
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.cmdSetTerm = New System.Windows.Forms.Button
        Me.cmdClosePhone = New System.Windows.Forms.Button
        Me.cmdOpenPhone = New System.Windows.Forms.Button
        Me.cmdNumOfPhones = New System.Windows.Forms.Button
        Me.cmdGenerateDigits = New System.Windows.Forms.Button
        Me.cmdDial = New System.Windows.Forms.Button
        Me.txtPhoneNum = New System.Windows.Forms.TextBox
        Me.txtDigitsToGenerate = New System.Windows.Forms.TextBox
        Me.cmdAnswer = New System.Windows.Forms.Button
        Me.cmdDrop = New System.Windows.Forms.Button
        Me.cmdMonitorDigit = New System.Windows.Forms.Button
        Me.cmdOff = New System.Windows.Forms.Button
        Me.cmdOn = New System.Windows.Forms.Button
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.cmdConfig = New System.Windows.Forms.Button
        Me.cmdLocInfo = New System.Windows.Forms.Button
        Me.cmdLineInfo = New System.Windows.Forms.Button
        Me.cmdLocProp = New System.Windows.Forms.Button
        Me.froTAPI = New System.Windows.Forms.GroupBox
        Me.froAudio = New System.Windows.Forms.GroupBox
        Me.txtAudioFile = New System.Windows.Forms.TextBox
        Me.cmdFileDetails = New System.Windows.Forms.Button
        Me.lbTotalLengthSec = New System.Windows.Forms.Label
        Me.lblCurrentPositionSec = New System.Windows.Forms.Label
        Me.cSlider1 = New System.Windows.Forms.TrackBar
        Me.cmdUnPauseOut = New System.Windows.Forms.Button
        Me.cmdPauseOut = New System.Windows.Forms.Button
        Me.cmdStop = New System.Windows.Forms.Button
        Me.cmdPlay = New System.Windows.Forms.Button
        Me.prgMeter = New System.Windows.Forms.ProgressBar
        Me.cmdUnPauseIn = New System.Windows.Forms.Button
        Me.cmdPauseIn = New System.Windows.Forms.Button
        Me.cmdStopRec = New System.Windows.Forms.Button
        Me.cmdRecord = New System.Windows.Forms.Button
        Me.chkCutSilence = New System.Windows.Forms.CheckBox
        Me.chkPreScreen = New System.Windows.Forms.CheckBox
        Me.chkMeterIn = New System.Windows.Forms.CheckBox
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.AxcTapi1 = New AxTAPI_Modem.AxcTapi
        Me.AxcWave1 = New AxWAV_Player_Recorder.AxcWave
        Me.froTAPI.SuspendLayout()
        Me.froAudio.SuspendLayout()
        CType(Me.cSlider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxcTapi1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxcWave1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSetTerm
        '
        Me.cmdSetTerm.Location = New System.Drawing.Point(256, 152)
        Me.cmdSetTerm.Name = "cmdSetTerm"
        Me.cmdSetTerm.Size = New System.Drawing.Size(72, 20)
        Me.cmdSetTerm.TabIndex = 39
        Me.cmdSetTerm.Text = "Terminal"
        '
        'cmdClosePhone
        '
        Me.cmdClosePhone.Location = New System.Drawing.Point(176, 152)
        Me.cmdClosePhone.Name = "cmdClosePhone"
        Me.cmdClosePhone.Size = New System.Drawing.Size(72, 20)
        Me.cmdClosePhone.TabIndex = 38
        Me.cmdClosePhone.Text = "Close Phone"
        '
        'cmdOpenPhone
        '
        Me.cmdOpenPhone.Location = New System.Drawing.Point(104, 152)
        Me.cmdOpenPhone.Name = "cmdOpenPhone"
        Me.cmdOpenPhone.Size = New System.Drawing.Size(72, 20)
        Me.cmdOpenPhone.TabIndex = 37
        Me.cmdOpenPhone.Text = "Open Phone"
        '
        'cmdNumOfPhones
        '
        Me.cmdNumOfPhones.Location = New System.Drawing.Point(24, 152)
        Me.cmdNumOfPhones.Name = "cmdNumOfPhones"
        Me.cmdNumOfPhones.Size = New System.Drawing.Size(72, 20)
        Me.cmdNumOfPhones.TabIndex = 36
        Me.cmdNumOfPhones.Text = "Num Phons"
        '
        'cmdGenerateDigits
        '
        Me.cmdGenerateDigits.Location = New System.Drawing.Point(376, 120)
        Me.cmdGenerateDigits.Name = "cmdGenerateDigits"
        Me.cmdGenerateDigits.Size = New System.Drawing.Size(112, 20)
        Me.cmdGenerateDigits.TabIndex = 35
        Me.cmdGenerateDigits.Text = "Generate Digits"
        '
        'cmdDial
        '
        Me.cmdDial.Location = New System.Drawing.Point(376, 88)
        Me.cmdDial.Name = "cmdDial"
        Me.cmdDial.Size = New System.Drawing.Size(112, 20)
        Me.cmdDial.TabIndex = 34
        Me.cmdDial.Text = "Make Call"
        '
        'txtPhoneNum
        '
        Me.txtPhoneNum.Location = New System.Drawing.Point(176, 88)
        Me.txtPhoneNum.Name = "txtPhoneNum"
        Me.txtPhoneNum.Size = New System.Drawing.Size(192, 20)
        Me.txtPhoneNum.TabIndex = 33
        '
        'txtDigitsToGenerate
        '
        Me.txtDigitsToGenerate.Location = New System.Drawing.Point(288, 120)
        Me.txtDigitsToGenerate.Name = "txtDigitsToGenerate"
        Me.txtDigitsToGenerate.Size = New System.Drawing.Size(80, 20)
        Me.txtDigitsToGenerate.TabIndex = 32
        Me.txtDigitsToGenerate.Text = "1"
        '
        'cmdAnswer
        '
        Me.cmdAnswer.Location = New System.Drawing.Point(24, 120)
        Me.cmdAnswer.Name = "cmdAnswer"
        Me.cmdAnswer.Size = New System.Drawing.Size(72, 20)
        Me.cmdAnswer.TabIndex = 31
        Me.cmdAnswer.Text = "Answer"
        '
        'cmdDrop
        '
        Me.cmdDrop.Location = New System.Drawing.Point(104, 120)
        Me.cmdDrop.Name = "cmdDrop"
        Me.cmdDrop.Size = New System.Drawing.Size(72, 20)
        Me.cmdDrop.TabIndex = 30
        Me.cmdDrop.Text = "Drop"
        '
        'cmdMonitorDigit
        '
        Me.cmdMonitorDigit.Location = New System.Drawing.Point(176, 120)
        Me.cmdMonitorDigit.Name = "cmdMonitorDigit"
        Me.cmdMonitorDigit.Size = New System.Drawing.Size(104, 20)
        Me.cmdMonitorDigit.TabIndex = 29
        Me.cmdMonitorDigit.Text = "Monitor Digit"
        '
        'cmdOff
        '
        Me.cmdOff.Location = New System.Drawing.Point(104, 88)
        Me.cmdOff.Name = "cmdOff"
        Me.cmdOff.Size = New System.Drawing.Size(72, 20)
        Me.cmdOff.TabIndex = 28
        Me.cmdOff.Text = "OFF"
        '
        'cmdOn
        '
        Me.cmdOn.Location = New System.Drawing.Point(24, 88)
        Me.cmdOn.Name = "cmdOn"
        Me.cmdOn.Size = New System.Drawing.Size(72, 20)
        Me.cmdOn.TabIndex = 27
        Me.cmdOn.Text = "ON"
        '
        'Combo1
        '
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.Location = New System.Drawing.Point(24, 56)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(464, 21)
        Me.Combo1.TabIndex = 26
        '
        'cmdConfig
        '
        Me.cmdConfig.Location = New System.Drawing.Point(376, 32)
        Me.cmdConfig.Name = "cmdConfig"
        Me.cmdConfig.Size = New System.Drawing.Size(112, 20)
        Me.cmdConfig.TabIndex = 25
        Me.cmdConfig.Text = "Config"
        '
        'cmdLocInfo
        '
        Me.cmdLocInfo.Location = New System.Drawing.Point(256, 32)
        Me.cmdLocInfo.Name = "cmdLocInfo"
        Me.cmdLocInfo.Size = New System.Drawing.Size(112, 20)
        Me.cmdLocInfo.TabIndex = 24
        Me.cmdLocInfo.Text = "Local Information"
        '
        'cmdLineInfo
        '
        Me.cmdLineInfo.Location = New System.Drawing.Point(136, 32)
        Me.cmdLineInfo.Name = "cmdLineInfo"
        Me.cmdLineInfo.Size = New System.Drawing.Size(112, 20)
        Me.cmdLineInfo.TabIndex = 23
        Me.cmdLineInfo.Text = "Line Info"
        '
        'cmdLocProp
        '
        Me.cmdLocProp.Location = New System.Drawing.Point(24, 32)
        Me.cmdLocProp.Name = "cmdLocProp"
        Me.cmdLocProp.Size = New System.Drawing.Size(112, 20)
        Me.cmdLocProp.TabIndex = 22
        Me.cmdLocProp.Text = "Local Properties"
        '
        'froTAPI
        '
        Me.froTAPI.Controls.Add(Me.AxcTapi1)
        Me.froTAPI.Controls.Add(Me.cmdClosePhone)
        Me.froTAPI.Controls.Add(Me.cmdSetTerm)
        Me.froTAPI.Controls.Add(Me.txtDigitsToGenerate)
        Me.froTAPI.Controls.Add(Me.cmdAnswer)
        Me.froTAPI.Controls.Add(Me.cmdOpenPhone)
        Me.froTAPI.Controls.Add(Me.cmdNumOfPhones)
        Me.froTAPI.Controls.Add(Me.cmdGenerateDigits)
        Me.froTAPI.Controls.Add(Me.cmdDial)
        Me.froTAPI.Controls.Add(Me.txtPhoneNum)
        Me.froTAPI.Controls.Add(Me.cmdDrop)
        Me.froTAPI.Controls.Add(Me.cmdMonitorDigit)
        Me.froTAPI.Controls.Add(Me.cmdOff)
        Me.froTAPI.Controls.Add(Me.cmdOn)
        Me.froTAPI.Controls.Add(Me.Combo1)
        Me.froTAPI.Controls.Add(Me.cmdConfig)
        Me.froTAPI.Controls.Add(Me.cmdLocInfo)
        Me.froTAPI.Controls.Add(Me.cmdLineInfo)
        Me.froTAPI.Controls.Add(Me.cmdLocProp)
        Me.froTAPI.Location = New System.Drawing.Point(24, 16)
        Me.froTAPI.Name = "froTAPI"
        Me.froTAPI.Size = New System.Drawing.Size(512, 192)
        Me.froTAPI.TabIndex = 40
        Me.froTAPI.TabStop = False
        Me.froTAPI.Text = "TAPI"
        '
        'froAudio
        '
        Me.froAudio.Controls.Add(Me.AxcWave1)
        Me.froAudio.Controls.Add(Me.txtAudioFile)
        Me.froAudio.Controls.Add(Me.cmdFileDetails)
        Me.froAudio.Controls.Add(Me.lbTotalLengthSec)
        Me.froAudio.Controls.Add(Me.lblCurrentPositionSec)
        Me.froAudio.Controls.Add(Me.cSlider1)
        Me.froAudio.Controls.Add(Me.cmdUnPauseOut)
        Me.froAudio.Controls.Add(Me.cmdPauseOut)
        Me.froAudio.Controls.Add(Me.cmdStop)
        Me.froAudio.Controls.Add(Me.cmdPlay)
        Me.froAudio.Controls.Add(Me.prgMeter)
        Me.froAudio.Controls.Add(Me.cmdUnPauseIn)
        Me.froAudio.Controls.Add(Me.cmdPauseIn)
        Me.froAudio.Controls.Add(Me.cmdStopRec)
        Me.froAudio.Controls.Add(Me.cmdRecord)
        Me.froAudio.Controls.Add(Me.chkCutSilence)
        Me.froAudio.Controls.Add(Me.chkPreScreen)
        Me.froAudio.Controls.Add(Me.chkMeterIn)
        Me.froAudio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.froAudio.Location = New System.Drawing.Point(24, 216)
        Me.froAudio.Name = "froAudio"
        Me.froAudio.Size = New System.Drawing.Size(512, 312)
        Me.froAudio.TabIndex = 41
        Me.froAudio.TabStop = False
        Me.froAudio.Text = "Audio"
        '
        'txtAudioFile
        '
        Me.txtAudioFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtAudioFile.Location = New System.Drawing.Point(16, 136)
        Me.txtAudioFile.Name = "txtAudioFile"
        Me.txtAudioFile.Size = New System.Drawing.Size(368, 21)
        Me.txtAudioFile.TabIndex = 21
        Me.txtAudioFile.Text = "C:\wave_file.wav"
        '
        'cmdFileDetails
        '
        Me.cmdFileDetails.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdFileDetails.Location = New System.Drawing.Point(388, 136)
        Me.cmdFileDetails.Name = "cmdFileDetails"
        Me.cmdFileDetails.Size = New System.Drawing.Size(68, 24)
        Me.cmdFileDetails.TabIndex = 22
        Me.cmdFileDetails.Text = "File Details"
        '
        'lbTotalLengthSec
        '
        Me.lbTotalLengthSec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lbTotalLengthSec.Location = New System.Drawing.Point(80, 280)
        Me.lbTotalLengthSec.Name = "lbTotalLengthSec"
        Me.lbTotalLengthSec.Size = New System.Drawing.Size(56, 16)
        Me.lbTotalLengthSec.TabIndex = 20
        Me.lbTotalLengthSec.Text = "0:00:00"
        '
        'lblCurrentPositionSec
        '
        Me.lblCurrentPositionSec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCurrentPositionSec.Location = New System.Drawing.Point(16, 280)
        Me.lblCurrentPositionSec.Name = "lblCurrentPositionSec"
        Me.lblCurrentPositionSec.Size = New System.Drawing.Size(56, 16)
        Me.lblCurrentPositionSec.TabIndex = 19
        Me.lblCurrentPositionSec.Text = "0:00:00"
        '
        'cSlider1
        '
        Me.cSlider1.Location = New System.Drawing.Point(8, 232)
        Me.cSlider1.Maximum = 100
        Me.cSlider1.Name = "cSlider1"
        Me.cSlider1.Size = New System.Drawing.Size(456, 45)
        Me.cSlider1.TabIndex = 18
        Me.cSlider1.TickFrequency = 10
        '
        'cmdUnPauseOut
        '
        Me.cmdUnPauseOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdUnPauseOut.Location = New System.Drawing.Point(352, 200)
        Me.cmdUnPauseOut.Name = "cmdUnPauseOut"
        Me.cmdUnPauseOut.Size = New System.Drawing.Size(104, 26)
        Me.cmdUnPauseOut.TabIndex = 17
        Me.cmdUnPauseOut.Text = "Unpause Play"
        '
        'cmdPauseOut
        '
        Me.cmdPauseOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdPauseOut.Location = New System.Drawing.Point(240, 200)
        Me.cmdPauseOut.Name = "cmdPauseOut"
        Me.cmdPauseOut.Size = New System.Drawing.Size(104, 26)
        Me.cmdPauseOut.TabIndex = 16
        Me.cmdPauseOut.Text = "Pause Play"
        '
        'cmdStop
        '
        Me.cmdStop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdStop.Location = New System.Drawing.Point(128, 200)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(104, 26)
        Me.cmdStop.TabIndex = 15
        Me.cmdStop.Text = "Stop"
        '
        'cmdPlay
        '
        Me.cmdPlay.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdPlay.Location = New System.Drawing.Point(16, 200)
        Me.cmdPlay.Name = "cmdPlay"
        Me.cmdPlay.Size = New System.Drawing.Size(104, 26)
        Me.cmdPlay.TabIndex = 14
        Me.cmdPlay.Text = "Play"
        '
        'prgMeter
        '
        Me.prgMeter.Location = New System.Drawing.Point(16, 168)
        Me.prgMeter.Name = "prgMeter"
        Me.prgMeter.Size = New System.Drawing.Size(440, 16)
        Me.prgMeter.TabIndex = 7
        '
        'cmdUnPauseIn
        '
        Me.cmdUnPauseIn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdUnPauseIn.Location = New System.Drawing.Point(352, 102)
        Me.cmdUnPauseIn.Name = "cmdUnPauseIn"
        Me.cmdUnPauseIn.Size = New System.Drawing.Size(104, 26)
        Me.cmdUnPauseIn.TabIndex = 6
        Me.cmdUnPauseIn.Text = "Unpause Record"
        '
        'cmdPauseIn
        '
        Me.cmdPauseIn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdPauseIn.Location = New System.Drawing.Point(240, 102)
        Me.cmdPauseIn.Name = "cmdPauseIn"
        Me.cmdPauseIn.Size = New System.Drawing.Size(104, 26)
        Me.cmdPauseIn.TabIndex = 5
        Me.cmdPauseIn.Text = "Pause Record"
        '
        'cmdStopRec
        '
        Me.cmdStopRec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdStopRec.Location = New System.Drawing.Point(126, 102)
        Me.cmdStopRec.Name = "cmdStopRec"
        Me.cmdStopRec.Size = New System.Drawing.Size(104, 26)
        Me.cmdStopRec.TabIndex = 4
        Me.cmdStopRec.Text = "Stop"
        '
        'cmdRecord
        '
        Me.cmdRecord.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdRecord.Location = New System.Drawing.Point(16, 102)
        Me.cmdRecord.Name = "cmdRecord"
        Me.cmdRecord.Size = New System.Drawing.Size(104, 26)
        Me.cmdRecord.TabIndex = 3
        Me.cmdRecord.Text = "Record"
        '
        'chkCutSilence
        '
        Me.chkCutSilence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkCutSilence.Location = New System.Drawing.Point(16, 80)
        Me.chkCutSilence.Name = "chkCutSilence"
        Me.chkCutSilence.Size = New System.Drawing.Size(432, 16)
        Me.chkCutSilence.TabIndex = 2
        Me.chkCutSilence.Text = "Cut the silence section from the end of recorded audio file"
        '
        'chkPreScreen
        '
        Me.chkPreScreen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkPreScreen.Location = New System.Drawing.Point(16, 56)
        Me.chkPreScreen.Name = "chkPreScreen"
        Me.chkPreScreen.Size = New System.Drawing.Size(432, 16)
        Me.chkPreScreen.TabIndex = 1
        Me.chkPreScreen.Text = "Play the recorded audio buffers to a diferent sound device (for pre-screen)"
        '
        'chkMeterIn
        '
        Me.chkMeterIn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkMeterIn.Location = New System.Drawing.Point(16, 32)
        Me.chkMeterIn.Name = "chkMeterIn"
        Me.chkMeterIn.Size = New System.Drawing.Size(432, 16)
        Me.chkMeterIn.TabIndex = 0
        Me.chkMeterIn.Text = "Display meter"
        '
        'txtResults
        '
        Me.txtResults.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtResults.Location = New System.Drawing.Point(24, 536)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResults.Size = New System.Drawing.Size(512, 104)
        Me.txtResults.TabIndex = 42
        '
        'AxcTapi1
        '
        Me.AxcTapi1.Enabled = True
        Me.AxcTapi1.Location = New System.Drawing.Point(467, 162)
        Me.AxcTapi1.Name = "AxcTapi1"
        Me.AxcTapi1.OcxState = CType(resources.GetObject("AxcTapi1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxcTapi1.Size = New System.Drawing.Size(40, 40)
        Me.AxcTapi1.TabIndex = 40
        '
        'AxcWave1
        '
        Me.AxcWave1.Enabled = True
        Me.AxcWave1.Location = New System.Drawing.Point(473, 40)
        Me.AxcWave1.Name = "AxcWave1"
        Me.AxcWave1.OcxState = CType(resources.GetObject("AxcWave1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxcWave1.Size = New System.Drawing.Size(40, 40)
        Me.AxcWave1.TabIndex = 23
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(568, 646)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.froAudio)
        Me.Controls.Add(Me.froTAPI)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TAPI Modem ActiveX - General TAPI with Audio sample."
        Me.froTAPI.ResumeLayout(False)
        Me.froTAPI.PerformLayout()
        Me.froAudio.ResumeLayout(False)
        Me.froAudio.PerformLayout()
        CType(Me.cSlider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxcTapi1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxcWave1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
