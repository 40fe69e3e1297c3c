/* Stand-in for the capture board's driver library (mid2250), which is a device's DLL and cannot be
   had here. It emulates one board, index 0, with no video: it checks the board and the source,
   creates an empty file for a recording, hands out grey frames while streaming, and appends each
   call with its result to the file that MID2250_LOG names (else to stderr). Built by gcc into
   libmid2250.so, which Mono loads for Lib "mid2250" through LD_LIBRARY_PATH. */
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define FRAME_SIZE (720 * 480 * 3)
#define SOURCE_NUM 2

typedef struct { int32_t X, Y; } POINT;
typedef struct { char szText[96]; int32_t font; char reserved[28]; } OVERLAYTEXT;
typedef struct {
    int32_t biSize, biWidth, biHeight;
    int16_t biPlanes, biBitCount;
    int32_t biCompression, biSizeImage, biXPelsPerMeter, biYPelsPerMeter, biClrUsed, biClrImportant;
} BITMAPINFOHEADER;

static int opened, streaming;
static FILE *recording;

/* Appends "call = result" to the log and returns result. */
static int logged(int result, const char *format, ...)
{
    const char *name = getenv("MID2250_LOG");
    FILE *log = name ? fopen(name, "a") : NULL;
    FILE *out = log ? log : stderr;
    va_list args;
    va_start(args, format);
    vfprintf(out, format, args);
    va_end(args);
    fprintf(out, " = %d\n", result);
    if (log)
        fclose(log);
    return result;
}

static int ready(int board) { return opened && board == 0; }

static void stop_all(void)
{
    streaming = 0;
    if (recording)
        fclose(recording);
    recording = NULL;
}

int SN_Open(void)
{
    stop_all();
    opened = 1;
    return logged(0, "SN_Open()");
}

int SN_Close(void)
{
    int result = opened ? 0 : -1;
    stop_all();
    opened = 0;
    return logged(result, "SN_Close()");
}

int SN_SetSource(int Source, int board)
{
    int result = ready(board) && Source >= 0 && Source < SOURCE_NUM ? 0 : -1;
    return logged(result, "SN_SetSource(%d, %d)", Source, board);
}

int SN_SetVidSys(int VidSys, int board)
{
    return logged(ready(board) ? 0 : -1, "SN_SetVidSys(%d, %d)", VidSys, board);
}

int SN_SetEncodeType(int EncodeType, int board)
{
    return logged(ready(board) ? 0 : -1, "SN_SetEncodeType(%d, %d)", EncodeType, board);
}

int SN_SetBoardWindow(intptr_t hwnd, int Reserved, int board)
{
    return logged(ready(board) ? 0 : -1, "SN_SetBoardWindow(%jd, %d, %d)", (intmax_t)hwnd, Reserved, board);
}

int SN_StartStream(int board)
{
    int result = ready(board) ? 0 : -1;
    if (result == 0)
        streaming = 1;
    return logged(result, "SN_StartStream(%d)", board);
}

int SN_StopStream(int board)
{
    int result = ready(board) ? 0 : -1;
    if (result == 0)
        streaming = 0;
    return logged(result, "SN_StopStream(%d)", board);
}

int SN_StartRecord(const char *pszFileName, int size, int breakonrecsize, int board)
{
    int result = -1;
    if (ready(board) && !recording && (recording = fopen(pszFileName, "wb")))
        result = 0;
    return logged(result, "SN_StartRecord(\"%s\", %d, %d, %d)", pszFileName, size, breakonrecsize, board);
}

int SN_StopRecord(int board)
{
    int result = ready(board) && recording ? 0 : -1;
    if (result == 0) {
        fclose(recording);
        recording = NULL;
    }
    return logged(result, "SN_StopRecord(%d)", board);
}

int SN_GetFrame(int inSize, unsigned char *pFrame, BITMAPINFOHEADER *pBMI, int type, int board)
{
    int result = ready(board) && streaming && inSize >= FRAME_SIZE ? 0 : -1;
    if (result == 0) {
        memset(pBMI, 0, sizeof *pBMI);
        pBMI->biSize = sizeof *pBMI;
        pBMI->biWidth = 720;
        pBMI->biHeight = 480;
        pBMI->biPlanes = 1;
        pBMI->biBitCount = 24;
        pBMI->biSizeImage = FRAME_SIZE;
        memset(pFrame, 128, FRAME_SIZE);
    }
    return logged(result, "SN_GetFrame(%d, %d, %d)", inSize, type, board);
}

int SN_SetOverlayText(int idx, POINT *pnt, OVERLAYTEXT *ovl, int bEnable, int bUpdate, int board)
{
    return logged(ready(board) ? 0 : -1, "SN_SetOverlayText(%d, %d, %d, \"%.95s\", %d, %d, %d)",
                  idx, pnt->X, pnt->Y, ovl->szText, bEnable, bUpdate, board);
}
