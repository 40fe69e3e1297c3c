''' <summary>
''' Declares the managed view of the native "mid2250" capture library. The structures and enums
''' mirror its C types, and the Declare entries map each exported function. All calls except
''' SN_Open, SN_Close and SN_ChangeFFMerit take a trailing board index that selects the card to act
''' on. Every function returns an Integer whose meaning is decided by the native side. Values that
''' some getters produce come back through ByRef parameters instead.
''' </summary>
Module BoardApi
    ''' <summary>
    ''' VB structures default to sequential layout, so SN_GetFrame reads and writes this header
    ''' field by field. The order and widths must stay as written: Integer is 4 bytes and Short is 2
    ''' bytes, giving 40 bytes in all.
    ''' </summary>
    Structure BITMAPINFOHEADER
        Dim biSize As Integer
        Dim biWidth As Integer
        Dim biHeight As Integer
        Dim biPlanes As Short
        Dim biBitCount As Short
        Dim biCompression As Integer
        Dim biSizeImage As Integer
        Dim biXPelsPerMeter As Integer
        Dim biYPelsPerMeter As Integer
        Dim biClrUsed As Integer
        Dim biClrImportant As Integer
    End Structure

    ''' <summary>
    ''' These values are passed as the Integer Source argument of SN_SetSource. The last member
    ''' equals the count of real inputs (2) and is not itself a selectable input.
    ''' </summary>
    Enum MID2250_SOURCE
        MID2250_SOURCE_COMPOSITE_0 = 0
        MID2250_SOURCE_SVIDEO_0 = 1
        MID2250_SOURCE_NUM = 2
    End Enum
    ''' <summary>
    ''' These values are passed as the Integer VidSys argument of SN_SetVidSys.
    ''' </summary>
    Enum MID2250_VIDSYS
        MID2250_SOURCE_COMPOSITE_0 = 0
        MID2250_SOURCE_SVIDEO_0 = 1
        MID2250_SOURCE_NUM = 2
    End Enum
    ''' <summary>
    ''' These values are passed to SN_SetMpegSequence and written back by SN_GetMpegSequence.
    ''' </summary>
    Enum MID2250_SEQMODE
        MID2250_SEQMODE_IFRAMESONLY = 0
        MID2250_SEQMODE_DEFAULT = 1
    End Enum

    ''' <summary>
    ''' ByValTStr with SizeConst 260 embeds each path as a fixed inline buffer of 260 characters.
    ''' The marshaled size and field offsets therefore depend on these constants and on the field
    ''' order. Longer strings are truncated when marshaled.
    ''' </summary>
    Structure MIDSRAYSTATUS
        ''' <summary>
        ''' Because this field is UInt32, the largest size it can report is 4294967295 bytes.
        ''' </summary>
        Dim iFileSize As UInt32
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)> Public szFilePath As String ' CHAR 
        Dim bIsRecording As Integer 'bool
        Dim bIsPlaying As Integer ' bool
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)> Public szClipPath As String 'char array
    End Structure

    ''' <summary>
    ''' This structure holds two 32-bit coordinates and is passed by reference to SN_SetOverlayText
    ''' to place one overlay item.
    ''' </summary>
    Structure POINT
        Dim X As Integer
        Dim Y As Integer
    End Structure

    ''' <summary>
    ''' The text is held inline as a 96-character buffer, followed by the font value and a
    ''' 28-character reserved area. Changing any SizeConst shifts the layout that the native side
    ''' reads.
    ''' </summary>
    Structure OVERLAYTEXT
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=96)> Public szText As String
        Dim font As Integer ' logfont handle
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=28)> Public reserved As String 'BYTE array
    End Structure

    ' DLL Calls

    'initialize,  release dll
    Public Declare Function SN_Open Lib "mid2250" () As Integer
    ''' <summary>
    ''' This call takes no board index, so it acts on the library as a whole, not on one card.
    ''' </summary>
    Public Declare Function SN_Close Lib "mid2250" () As Integer

    ' Input source and video system
    Public Declare Function SN_SetSource Lib "mid2250" (ByVal Source As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' The current source comes back through pSource, not through the return value.
    ''' </summary>
    Public Declare Function SN_GetSource Lib "mid2250" (ByRef pSource As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_SetVidSys Lib "mid2250" (ByVal VidSys As Integer, ByVal board As Integer) As Integer
    ' Record Setup
    Public Declare Function SN_SetBitrate Lib "mid2250" (ByVal Bitrate As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' Unlike the getters that use ByRef outputs, the bitrate and encode type are read straight
    ''' from the return value.
    ''' </summary>
    Public Declare Function SN_GetBitrate Lib "mid2250" (ByVal board As Integer) As Integer
    Public Declare Function SN_SetEncodeType Lib "mid2250" (ByVal EncodeType As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_GetEncodeType Lib "mid2250" (ByVal board As Integer) As Integer
    Public Declare Function SN_SetRecordMode Lib "mid2250" (ByVal RecMode As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_SetAudioInput Lib "mid2250" (ByVal audio As Integer, ByVal MicBoost As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_SetOpMode Lib "mid2250" (ByVal mode As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' Param selects which level to change, and value is its new setting; both are passed through
    ''' as raw integers.
    ''' </summary>
    Public Declare Function SN_SetLevels Lib "mid2250" (ByVal Param As Integer, ByVal value As Integer, ByVal board As Integer) As Integer

    ' Record commmands
    Public Declare Function SN_StartRecord Lib "mid2250" (ByVal pszFileName As String, ByVal size As Integer, ByVal breakonrecsize As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_PauseRecord Lib "mid2250" (ByVal board As Integer) As Integer
    Public Declare Function SN_ResumeRecord Lib "mid2250" (ByVal board As Integer) As Integer
    Public Declare Function SN_StopRecord Lib "mid2250" (ByVal board As Integer) As Integer
    Public Declare Function SN_GetTimeLeft Lib "mid2250" (ByRef pszDrive As String, ByVal board As Integer) As Integer
    Public Declare Function SN_SnapshotToFile Lib "mid2250" (ByRef pszFileName As String, ByVal filetype As Integer, ByVal Quali As Integer, ByVal board As Integer) As Integer

    ' Master volume control
    Public Declare Function SN_SetMute Lib "mid2250" (ByVal bMute As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' The mute flag is written into pbMute.
    ''' </summary>
    Public Declare Function SN_GetMute Lib "mid2250" (ByRef pbMute As Integer, ByVal board As Integer) As Integer

    ' Overlay commands
    Public Declare Function SN_SetOverlayText Lib "mid2250" (ByVal idx As Integer, ByRef pnt As POINT, ByRef ovl As OVERLAYTEXT, ByVal bEnable As Integer, ByVal bUpdate As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_ClearOverlay Lib "mid2250" (ByVal board As Integer) As Integer

    ' Video resize commands and render control 
    Public Declare Function SN_SetVidSize Lib "mid2250" (ByVal iVidSize As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_SetRenderVideo Lib "mid2250" (ByVal bDisplayVideo As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_GetRenderVideo Lib "mid2250" (ByRef bDisplayVideo As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_SetAspectRatio Lib "mid2250" (ByVal mode As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_GetAspectRatio Lib "mid2250" (ByRef pMode As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' The device context is passed as a 32-bit Integer.
    ''' </summary>
    Public Declare Function SN_Repaint Lib "mid2250" (ByVal hdc As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_DisplayChange Lib "mid2250" (ByVal board As Integer) As Integer

    ' Window handle assignment
    Public Declare Function SN_SetBoardWindow Lib "mid2250" (ByVal hwnd As IntPtr, ByVal Reserved As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_TestDeviceRemoval Lib "mid2250" (ByVal board As Integer) As Integer
    ''' <summary>
    ''' removeMgs is the message value passed to the native side along with the window handle hwnd.
    ''' </summary>
    Public Declare Function SN_SetRemoveMsg Lib "mid2250" (ByVal hwnd As Integer, ByVal removeMgs As Integer, ByVal board As Integer) As Integer

    ' Set position of video outupt
    Public Declare Function SN_SetVideoPosition Lib "mid2250" (ByVal Xpos As Integer, ByVal Ypos As Integer, ByVal xsize As Integer, ByVal ysize As Integer, ByVal left_clip As Integer, ByVal top_clip As Integer, ByVal right_clip As Integer, ByVal bottom_clip As Integer, ByVal board As Integer) As Integer

    ' Transform commands
    Public Declare Function SN_StartStream Lib "mid2250" (ByVal board As Integer) As Integer
    ''' <summary>
    ''' This call and SN_StartStream take only the board index.
    ''' </summary>
    Public Declare Function SN_StopStream Lib "mid2250" (ByVal board As Integer) As Integer
    ' Board Information
    Public Declare Function SN_GetNumBoards Lib "mid2250" (ByRef pNumBoards As Integer, ByVal board As Integer) As Integer
    ' Sequence options
    Public Declare Function SN_SetMpegSequence Lib "mid2250" (ByVal seqMode As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' The current mode is written into pSeqMode as one of the MID2250_SEQMODE values.
    ''' </summary>
    Public Declare Function SN_GetMpegSequence Lib "mid2250" (ByRef pSeqMode As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_EnableSnapshots Lib "mid2250" (ByVal bOnOff As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_AVSync Lib "mid2250" (ByVal bOnOff As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' This call takes no board index, and its single argument is passed through unchanged.
    ''' </summary>
    Public Declare Function SN_ChangeFFMerit Lib "mid2250" (ByVal lununsed As Integer) As Integer
    Public Declare Function SN_StartStreamAndRecord Lib "mid2250" (ByRef fileName As String, ByVal breakonrecsize As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' Integer arguments named with a b prefix, such as bDVDCompliant here, act as on/off flags.
    ''' </summary>
    Public Declare Function SN_SetDVDCompliant Lib "mid2250" (ByVal bDVDCompliant As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_StartPreview Lib "mid2250" (ByVal board As Integer) As Integer
    Public Declare Function SN_StopPreview Lib "mid2250" (ByVal board As Integer) As Integer
    Public Declare Function SN_SetFrameFilter Lib "mid2250" (ByVal Filter As Integer, ByVal board As Integer) As Integer
    Public Declare Function SN_ShiftWin Lib "mid2250" (ByVal h As Integer, ByVal v As Integer, ByVal board As Integer) As Integer
    ''' <summary>
    ''' A Byte array passed ByVal is marshaled as a pointer to its first element. inSize gives the
    ''' native side the buffer length, so pFrame should hold at least inSize bytes. pBMI is passed
    ''' by reference to carry the header describing the frame.
    ''' </summary>
    Public Declare Function SN_GetFrame Lib "mid2250" (ByVal inSize As Integer, ByVal pFrame() As Byte, ByRef pBMI As BITMAPINFOHEADER, ByVal type As Integer, ByVal board As Integer) As Integer
End Module
