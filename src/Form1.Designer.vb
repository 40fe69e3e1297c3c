Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        SN_Close()
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelVideoWindow As System.Windows.Forms.Panel
    Friend WithEvents ButtonStartStream As System.Windows.Forms.Button
    Friend WithEvents ButtonStopStream As System.Windows.Forms.Button
    Friend WithEvents ButtonStartRec As System.Windows.Forms.Button
    Friend WithEvents ButtonStopRec As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonComp As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxSource As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonSVideo As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonGetFrame As System.Windows.Forms.Button
    Friend WithEvents ButtonOverlay As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PanelVideoWindow = New System.Windows.Forms.Panel()
        Me.ButtonStartStream = New System.Windows.Forms.Button()
        Me.ButtonStopStream = New System.Windows.Forms.Button()
        Me.ButtonStartRec = New System.Windows.Forms.Button()
        Me.ButtonStopRec = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButtonComp = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBoxSource = New System.Windows.Forms.GroupBox()
        Me.RadioButtonSVideo = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ButtonGetFrame = New System.Windows.Forms.Button()
        Me.ButtonOverlay = New System.Windows.Forms.Button()
        Me.GroupBoxSource.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelVideoWindow
        '
        Me.PanelVideoWindow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelVideoWindow.Location = New System.Drawing.Point(128, 104)
        Me.PanelVideoWindow.Name = "PanelVideoWindow"
        Me.PanelVideoWindow.Size = New System.Drawing.Size(512, 368)
        Me.PanelVideoWindow.TabIndex = 0
        '
        'ButtonStartStream
        '
        Me.ButtonStartStream.Location = New System.Drawing.Point(128, 16)
        Me.ButtonStartStream.Name = "ButtonStartStream"
        Me.ButtonStartStream.TabIndex = 1
        Me.ButtonStartStream.Text = "Start"
        '
        'ButtonStopStream
        '
        Me.ButtonStopStream.Location = New System.Drawing.Point(224, 16)
        Me.ButtonStopStream.Name = "ButtonStopStream"
        Me.ButtonStopStream.TabIndex = 2
        Me.ButtonStopStream.Text = "Stop"
        '
        'ButtonStartRec
        '
        Me.ButtonStartRec.Location = New System.Drawing.Point(128, 64)
        Me.ButtonStartRec.Name = "ButtonStartRec"
        Me.ButtonStartRec.TabIndex = 4
        Me.ButtonStartRec.Text = "Rec"
        '
        'ButtonStopRec
        '
        Me.ButtonStopRec.Location = New System.Drawing.Point(224, 64)
        Me.ButtonStopRec.Name = "ButtonStopRec"
        Me.ButtonStopRec.Size = New System.Drawing.Size(88, 23)
        Me.ButtonStopRec.TabIndex = 5
        Me.ButtonStopRec.Text = "StopRec"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(328, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 24)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Records MPEG2 to C:\\testvb.mpg"
        '
        'RadioButtonComp
        '
        Me.RadioButtonComp.Location = New System.Drawing.Point(40, 16)
        Me.RadioButtonComp.Name = "RadioButtonComp"
        Me.RadioButtonComp.TabIndex = 7
        Me.RadioButtonComp.Text = "Composite"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(520, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 24)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBoxSource
        '
        Me.GroupBoxSource.Controls.Add(Me.RadioButtonSVideo)
        Me.GroupBoxSource.Controls.Add(Me.RadioButtonComp)
        Me.GroupBoxSource.Location = New System.Drawing.Point(488, 16)
        Me.GroupBoxSource.Name = "GroupBoxSource"
        Me.GroupBoxSource.Size = New System.Drawing.Size(152, 72)
        Me.GroupBoxSource.TabIndex = 8
        Me.GroupBoxSource.TabStop = False
        Me.GroupBoxSource.Text = "Source"
        '
        'RadioButtonSVideo
        '
        Me.RadioButtonSVideo.Location = New System.Drawing.Point(40, 40)
        Me.RadioButtonSVideo.Name = "RadioButtonSVideo"
        Me.RadioButtonSVideo.TabIndex = 8
        Me.RadioButtonSVideo.Text = "SVideo"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ButtonGetFrame)
        Me.GroupBox2.Location = New System.Drawing.Point(656, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(120, 72)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Frame Test"
        '
        'ButtonGetFrame
        '
        Me.ButtonGetFrame.Location = New System.Drawing.Point(8, 24)
        Me.ButtonGetFrame.Name = "ButtonGetFrame"
        Me.ButtonGetFrame.Size = New System.Drawing.Size(88, 24)
        Me.ButtonGetFrame.TabIndex = 12
        Me.ButtonGetFrame.Text = "GetFrame"
        '
        'ButtonOverlay
        '
        Me.ButtonOverlay.Location = New System.Drawing.Point(672, 120)
        Me.ButtonOverlay.Name = "ButtonOverlay"
        Me.ButtonOverlay.Size = New System.Drawing.Size(80, 32)
        Me.ButtonOverlay.TabIndex = 13
        Me.ButtonOverlay.Text = "Overlay"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(816, 550)
        Me.Controls.Add(Me.ButtonOverlay)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBoxSource)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonStopRec)
        Me.Controls.Add(Me.ButtonStartRec)
        Me.Controls.Add(Me.ButtonStopStream)
        Me.Controls.Add(Me.ButtonStartStream)
        Me.Controls.Add(Me.PanelVideoWindow)
        Me.Name = "Form1"
        Me.Text = "2250 VB Simple Demo"
        Me.GroupBoxSource.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
