''' <summary>
''' Each test shows a new Form1, as Sub Main does, and reads what it told the board from the
''' stand-in driver's log (stubs/mid2250.c).
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own empty temp file, so the log holds only calls made by this
    ''' test's form, and the start test can compare the whole file.
    ''' </summary>
    Private ReadOnly logPath As String = Path.GetTempFileName()
    Private ReadOnly form As BoardCapture.Form1

    Public Sub New()
        ' This variable is set before Form1 is created, so the calls made while the form is
        ' constructed and shown are written to this test's log.
        Environment.SetEnvironmentVariable("MID2250_LOG", logPath)
        form = New BoardCapture.Form1()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The log is deleted only after the form is disposed, so each test leaves no temp file
        ' behind.
        File.Delete(logPath)
    End Sub

    Private Function Find(ByVal name As String) As Control
        ' Find searches nested controls too and takes the first match; an unknown name gives an
        ' empty array, and indexing it throws.
        Return form.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Runs the action and returns the board calls that it logged.</summary>
    Private Function CallsOf(ByVal action As Action) As String()
        ' Counting lines first lets only the new ones be returned: if five opening calls are
        ' already logged, Skip(5) leaves just what the action added.
        Dim before As Integer = File.ReadAllLines(logPath).Length
        action()
        Return File.ReadAllLines(logPath).Skip(before).ToArray()
    End Function

    Private Function Clicking(ByVal name As String) As String()
        Return CallsOf(Sub() CType(Find(name), Button).PerformClick())
    End Function

    ''' <summary>Clicks the button and returns the text of the message box that it opens, read from
    ''' the msgbox_text field of Mono's message box form, which a timer then closes.</summary>
    Private Function BoxOf(ByVal name As String) As String
        Dim text As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' Any open form other than the main one is taken to be the message box; if none is
                ' open yet, the timer tries again on its next tick.
                Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form)
                If box Is Nothing Then Return
                timer.Stop()
                text = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                box.Close()
            End Sub
        timer.Start()
        ' PerformClick does not return while the modal box is open, but the timer still ticks in
        ' the box's message loop, so text is set before this line returns.
        CType(Find(name), Button).PerformClick()
        timer.Dispose()
        Return text
    End Function

    <Fact>
    Public Sub StartOpensTheBoardWithLiveVideoInThePanel()
        Assert.Equal({"SN_Open() = 0",
                      "SN_SetBoardWindow(" & Find("PanelVideoWindow").Handle.ToInt64() & ", 0, 0) = 0",
                      "SN_SetSource(0, 0) = 0",
                      "SN_SetVidSys(2, 0) = 0",
                      "SN_SetEncodeType(1, 0) = 0"}, File.ReadAllLines(logPath))
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesTheBoard()
        Assert.Equal({"SN_Close() = 0"}, CallsOf(Sub() form.Close()))
    End Sub

    <Fact>
    Public Sub StartAndStopRunTheStream()
        Assert.Equal({"SN_SetEncodeType(1, 0) = 0", "SN_StartStream(0) = 0"}, Clicking("ButtonStartStream"))
        Assert.Equal({"SN_StopStream(0) = 0"}, Clicking("ButtonStopStream"))
    End Sub

    <Fact>
    Public Sub RecAndStopRecMakeTheFileAndASecondStopRecFailsQuietly()
        ' VB strings do not escape backslashes, so this name keeps both characters and the
        ' expected log line uses it unchanged.
        Dim name As String = "c:\\testvb.mpg"
        Try
            Assert.Equal({"SN_StartRecord(""" & name & """, 0, 0, 0) = 0"}, Clicking("ButtonStartRec"))
            Assert.True(File.Exists(name))
            Assert.Equal({"SN_StopRecord(0) = 0"}, Clicking("ButtonStopRec"))
            ' With no recording left running, the second stop is expected to log -1 as its only
            ' call.
            Assert.Equal({"SN_StopRecord(0) = -1"}, Clicking("ButtonStopRec"))
        Finally
            File.Delete(name)
        End Try
    End Sub

    <Fact>
    Public Sub SourceRadioButtonsEndOnTheCheckedSource()
        Assert.Equal({"SN_SetSource(1, 0) = 0"}, CallsOf(Sub() CType(Find("RadioButtonSVideo"), RadioButton).Checked = True))
        ' Checking Composite may log more than one call, so only the last one, the final source,
        ' is compared.
        Assert.Equal("SN_SetSource(0, 0) = 0", CallsOf(Sub() CType(Find("RadioButtonComp"), RadioButton).Checked = True).Last())
    End Sub

    <Fact>
    Public Sub GetFrameSucceedsWhileStreaming()
        Clicking("ButtonStartStream")
        Dim text As String = Nothing
        ' BoxOf runs inside CallsOf, so the logged call and the box text both come from the same
        ' click.
        Assert.Equal({"SN_GetFrame(1036800, 1, 0) = 0"}, CallsOf(Sub() text = BoxOf("ButtonGetFrame")))
        Assert.Equal("Get Frame succeeded", text)
    End Sub

    <Fact>
    Public Sub GetFrameFailsWithoutAStream()
        Dim text As String = Nothing
        Assert.Equal({"SN_GetFrame(1036800, 1, 0) = -1"}, CallsOf(Sub() text = BoxOf("ButtonGetFrame")))
        Assert.Equal("Get Frame failed", text)
        ' After the failure box closes, the main form is expected to stay open.
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Public Sub OverlayWritesTheTestText()
        Assert.Equal({"SN_SetOverlayText(0, 10, 10, ""overlay testing"", 1, 1, 0) = 0"}, Clicking("ButtonOverlay"))
    End Sub
End Class
