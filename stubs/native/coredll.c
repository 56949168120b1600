/* Stand-in for the phone's coredll.dll: each key press, each LED/vibrator change and each
   window animation the programs ask for is printed on standard error, one line a call. */
#include <stdio.h>

void keybd_event(unsigned char vk, unsigned char scan, int flags, int extra)
{
    (void)scan;
    (void)extra;
    fprintf(stderr, "keybd_event %d %d\n", vk, flags);
    fflush(stderr);
}

/* settings points at an NLED_SETTINGS_INFO: LedNum, then OffOnBlink (0 off, 1 on). */
int NLedSetDevice(int id, const int *settings)
{
    (void)id;
    fprintf(stderr, "NLedSetDevice %d %d\n", settings[0], settings[1]);
    fflush(stderr);
    return 1;
}

/* The window is shown as it is; the animation asked for is only printed. */
int AnimateWindow(void *hwnd, int time, int flags)
{
    (void)hwnd;
    fprintf(stderr, "AnimateWindow %d %d\n", time, flags);
    fflush(stderr);
    return 1;
}
