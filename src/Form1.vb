''' <summary>
''' Form that drives the capture board through the SN_ calls. Every call here passes 0 as its last
''' argument.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' STAThread puts the UI thread in a single-threaded apartment, as Windows Forms requires.
    ''' Application.Run blocks until this form closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs once before the form first shows. SN_Open comes first so the setup calls after it act
    ''' on an opened board. Passing the panel's handle makes live video draw inside
    ''' PanelVideoWindow.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' open streamputer
        SN_Open()

        ' put live video into window
        SN_SetBoardWindow(PanelVideoWindow.Handle, 0, 0)

        ' set video source to composite
        SN_SetSource(MID2250_SOURCE.MID2250_SOURCE_COMPOSITE_0, 0)

        ' set video standard to NTSC
        SN_SetVidSys(2, 0)

        ' set encoding type to Video only
        SN_SetEncodeType(1, 0)

    End Sub

    Private Sub ButtonStartStream_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartStream.Click
        ' Sets the encode type again before every stream start, using the same value chosen in
        ' Form1_Load.
        SN_SetEncodeType(1, 0)
        SN_StartStream(0)

    End Sub

    Private Sub ButtonStopStream_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStopStream.Click
        SN_StopStream(0)
    End Sub

    Private Sub ButtonStartRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartRec.Click

        Dim filename As String = "c:\\testvb.mpg"

        SN_StartRecord(filename, 0, 0, 0)

    End Sub

    Private Sub ButtonStopRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStopRec.Click
        SN_StopRecord(0)
    End Sub

    Private Sub PanelVideoWindow_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelVideoWindow.Paint

    End Sub

    ''' <summary>
    ''' Checked is not tested, so this also runs when the button is cleared by choosing the other
    ''' source.
    ''' </summary>
    Private Sub RadioButtonComp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonComp.CheckedChanged
        SN_SetSource(MID2250_SOURCE.MID2250_SOURCE_COMPOSITE_0, 0)
    End Sub

    Private Sub RadioButtonSVideo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSVideo.CheckedChanged
        SN_SetSource(MID2250_SOURCE.MID2250_SOURCE_SVIDEO_0, 0)
    End Sub

    Private Sub ButtonGetFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetFrame.Click

        ' 720 × 480 × 3 = 1,036,800, the size passed in siz. A VB array bound is the last index,
        ' so buffer holds 1,036,801 bytes.
        Dim buffer(720 * 480 * 3) As Byte
        Dim bh As BoardApi.BITMAPINFOHEADER
        Dim ret As Integer
        Dim siz As Integer

        siz = 720 * 480 * 3

        ret = SN_GetFrame(siz, buffer, bh, 1, 0)

        ' Only a return of 0 counts as success. The frame data is not used beyond this message.
        If ret = 0 Then
            ' success
            MsgBox("Get Frame succeeded")
        Else
            MsgBox("Get Frame failed")
        End If

    End Sub

    Private Sub ButtonOverlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOverlay.Click
        Dim pos As BoardApi.POINT
        Dim txt As BoardApi.OVERLAYTEXT

        ' The overlay text is anchored at (10, 10).
        pos.X = 10
        pos.Y = 10

        txt.font = 0
        txt.szText = "overlay testing"
        txt.reserved = ""

        SN_SetOverlayText(0, pos, txt, 1, 1, 0)

    End Sub
End Class
