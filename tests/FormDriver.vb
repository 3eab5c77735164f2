''' <summary>
''' Drives a form as a user would: finds controls by name, clicks them, pumps messages until the
''' log shows a line, and answers the modal dialogs a click opens.
''' </summary>
Public Module FormDriver
    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Public Function Log(ByVal form As Form) As String
        Return Find(Of TextBox)(form, "txtResults").Text
    End Function

    Public Sub Click(ByVal form As Form, ByVal name As String)
        Find(Of Button)(form, name).PerformClick()
    End Sub

    ''' <summary>Pumps messages until the log holds text, for at most ms milliseconds.</summary>
    Public Function WaitFor(ByVal form As Form, ByVal text As String, Optional ByVal ms As Integer = 6000) As Boolean
        Return Pump(Function() Log(form).Contains(text), ms)
    End Function

    ''' <summary>Pumps messages until done is true, for at most ms milliseconds; gives done.</summary>
    Public Function Pump(ByVal done As Func(Of Boolean), ByVal ms As Integer) As Boolean
        Dim clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Do Until done() OrElse clock.ElapsedMilliseconds > ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    Public Function Tapi(ByVal form As Form) As AxTAPI_Modem.AxcTapi
        Return Find(Of AxTAPI_Modem.AxcTapi)(form, "AxcTapi1")
    End Function

    ''' <summary>Opens the selected line and makes a call until it is connected.</summary>
    Public Sub Connect(ByVal form As Form)
        Click(form, "cmdOn")
        Find(Of TextBox)(form, "txtPhoneNum").Text = "5550100"
        Click(form, "cmdDial")
        Assert.True(WaitFor(form, "is connected"))
    End Sub

    ''' <summary>Takes back the telephony stand-in's settings a test made.</summary>
    Public Sub ClearTapiSettings()
        Environment.SetEnvironmentVariable("TAPI_CALLER", Nothing)
        Environment.SetEnvironmentVariable("TAPI_FAR_DIGITS", Nothing)
        Environment.SetEnvironmentVariable("TAPI_LOCATION", Nothing)
        Environment.SetEnvironmentVariable("TAPI_LINES", Nothing)
    End Sub

    ''' <summary>Clicks a button that opens a modal dialog, closes the dialog and gives its caption and texts.</summary>
    Public Function ClickThroughDialog(ByVal form As Form, ByVal name As String) As String
        Dim seen As String = Nothing
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form AndAlso f.Visible)
                                   If dialog IsNot Nothing Then
                                       timer.Stop()
                                       seen = dialog.Text & "|" & String.Join("|", dialog.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                                       dialog.Close()
                                   End If
                               End Sub
        timer.Start()
        Click(form, name)
        timer.Dispose()
        Return seen
    End Function
End Module
