/* Stand-in for the phone's cellcore.dll: lineGetGeneralInfo answers with the IMEI and IMSI
   taken from the environment variables PHONE_IMEI and PHONE_IMSI (unset: an empty string). */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

/* Writes s as UTF-16 with its terminating NUL at offset off; size at sizeAt, offset at offAt. */
static uint32_t put(unsigned char *buf, uint32_t off, int sizeAt, int offAt, const char *s)
{
    uint32_t n = (uint32_t)(strlen(s) + 1) * 2;
    for (uint32_t i = 0; i < n / 2; i++) {
        buf[off + 2 * i] = (unsigned char)(i < n / 2 - 1 ? s[i] : 0);
        buf[off + 2 * i + 1] = 0;
    }
    memcpy(buf + sizeAt, &n, 4);
    memcpy(buf + offAt, &off, 4);
    return off + n;
}

int lineGetGeneralInfo(void *hLine, unsigned char *buf)
{
    const char *imei = getenv("PHONE_IMEI");
    const char *imsi = getenv("PHONE_IMSI");
    uint32_t end = 52;
    (void)hLine;
    end = put(buf, end, 36, 40, imei ? imei : "");
    end = put(buf, end, 44, 48, imsi ? imsi : "");
    memcpy(buf + 4, &end, 4);
    memcpy(buf + 8, &end, 4);
    return 0;
}
