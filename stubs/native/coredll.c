/* Stand-in for the phone's coredll.dll: each key press and each LED/vibrator change the
   programs ask for is printed on standard error, one line a call. */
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
