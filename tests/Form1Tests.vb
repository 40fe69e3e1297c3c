''' <summary>
''' Each test shows a new Form1, as Sub Main does, and reads what it told the board from the
''' stand-in driver's log (stubs/mid2250.c).
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly logPath As String = Path.GetTempFileName()
    Private ReadOnly form As BoardCapture.Form1

    Public Sub New()
        Environment.SetEnvironmentVariable("MID2250_LOG", logPath)
        form = New BoardCapture.Form1()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        File.Delete(logPath)
    End Sub

    Private Function Find(ByVal name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Runs the action and returns the board calls that it logged.</summary>
    Private Function CallsOf(ByVal action As Action) As String()
        Dim before As Integer = File.ReadAllLines(logPath).Length
        action()
        Return File.ReadAllLines(logPath).Skip(before).ToArray()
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
End Class
