/*
 * Stand-in for FTDI's D2XX library (libftd2xx.so): one LED sign on an FTDI cable, with only
 * the functions that src/Mod_FTDI.vb declares.
 *
 * The sign is plugged in while the folder named by FTDI_SIGN holds a file "device": its first
 * line is the description, its second the serial number. It listens at 9600 baud, 8N1, only.
 * A whole frame as SentToDisplay writes it,
 *   CA 00 00 00 LEN 01 'U' AA 00 A1, then STX, per page SOH '0' option banner(2) text NUL, EOT
 * with LEN = 5 + the body's length, is appended to FTDI_SIGN/display.log one line a page
 * (option, banner and text, bytes as received) and answered "OK!" CR LF; a malformed one is
 * answered with five other bytes.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>

typedef void *FT_HANDLE;
typedef unsigned int DWORD;
typedef unsigned long FT_STATUS;
enum { FT_OK, FT_INVALID_HANDLE, FT_DEVICE_NOT_FOUND, FT_DEVICE_NOT_OPENED, FT_IO_ERROR,
       FT_INVALID_PARAMETER = 6 };
#define FT_LIST_NUMBER_ONLY 0x80000000u
#define FT_LIST_BY_INDEX 0x40000000u
#define FT_OPEN_BY_SERIAL_NUMBER 1u

static int open_handle, next_handle = 0x100;
static DWORD baud;
static unsigned char bits, stop, parity;
static unsigned char frame[4096], reply[64];
static int frame_len, reply_len;

static const char *path_of(const char *name)
{
    static char path[4096];
    const char *dir = getenv("FTDI_SIGN");
    snprintf(path, sizeof path, "%s/%s", dir ? dir : ".", name);
    return path;
}

/* Reads line 0 (description) or 1 (serial) of the device file; 0 when the sign is unplugged. */
static int device_line(int line, char *out, size_t size)
{
    char text[2][64] = { "", "" };
    FILE *f = fopen(path_of("device"), "r");
    if (!f)
        return 0;
    for (int i = 0; i < 2 && fgets(text[i], sizeof text[i], f); i++)
        text[i][strcspn(text[i], "\r\n")] = 0;
    fclose(f);
    if (out)
        snprintf(out, size, "%s", text[line]);
    return 1;
}

static FT_STATUS check(FT_HANDLE h)
{
    if (!open_handle || (int)(intptr_t)h != open_handle)
        return FT_INVALID_HANDLE;
    return device_line(0, NULL, 0) ? FT_OK : FT_IO_ERROR;
}

FT_STATUS FT_ListDevices(void *arg1, void *arg2, DWORD flags)
{
    if (flags & FT_LIST_NUMBER_ONLY) {
        *(DWORD *)arg1 = device_line(0, NULL, 0);
        return FT_OK;
    }
    if (!(flags & FT_LIST_BY_INDEX))
        return FT_INVALID_PARAMETER;
    if ((intptr_t)arg1 != 0 || !device_line(flags & FT_OPEN_BY_SERIAL_NUMBER ? 1 : 0, arg2, 64))
        return FT_DEVICE_NOT_FOUND;
    return FT_OK;
}

FT_STATUS FT_Open(int device, FT_HANDLE *handle)
{
    if (device != 0 || !device_line(0, NULL, 0))
        return FT_DEVICE_NOT_FOUND;
    if (open_handle)
        return FT_DEVICE_NOT_OPENED;
    open_handle = ++next_handle;
    frame_len = reply_len = 0;
    *handle = (FT_HANDLE)(intptr_t)open_handle;
    return FT_OK;
}

FT_STATUS FT_Close(FT_HANDLE h)
{
    if (!open_handle || (int)(intptr_t)h != open_handle)
        return FT_INVALID_HANDLE;
    open_handle = 0;
    return FT_OK;
}

FT_STATUS FT_SetBaudRate(FT_HANDLE h, DWORD rate)
{
    FT_STATUS s = check(h);
    if (s == FT_OK)
        baud = rate;
    return s;
}

FT_STATUS FT_SetDataCharacteristics(FT_HANDLE h, unsigned char word, unsigned char stop_bits,
                                    unsigned char par)
{
    FT_STATUS s = check(h);
    if (s == FT_OK) {
        bits = word;
        stop = stop_bits;
        parity = par;
    }
    return s;
}

FT_STATUS FT_SetTimeouts(FT_HANDLE h, DWORD read_timeout, DWORD write_timeout)
{
    (void)read_timeout;
    (void)write_timeout;
    return check(h);
}

/* Checks the whole frame in frame[] and logs its pages; returns 0 when it is malformed. */
static int take_frame(void)
{
    static const unsigned char head[] = { 0xCA, 0, 0, 0 }, tail[] = { 1, 'U', 0xAA, 0, 0xA1 };
    unsigned char *p = frame + 11, *end = frame + 4 + frame[4];
    if (frame[4] < 7 || memcmp(frame, head, 4) || memcmp(frame + 5, tail, 5) || frame[10] != 2
        || *end != 4)
        return 0;
    for (unsigned char *q = p; q < end; q++) {
        if (end - q < 6 || q[0] != 1 || q[1] != '0' || !(q = memchr(q + 5, 0, end - q - 5)))
            return 0;
    }
    FILE *log = fopen(path_of("display.log"), "ab");
    if (!log)
        return 0;
    for (size_t n; p < end; p += n + 3) {
        n = strlen((char *)p + 2);
        fwrite(p + 2, 1, n, log);
        fputc('\n', log);
    }
    fclose(log);
    return 1;
}

FT_STATUS FT_Write(FT_HANDLE h, void *buffer, DWORD size, DWORD *written)
{
    FT_STATUS s = check(h);
    if (s != FT_OK)
        return s;
    *written = size;
    if (baud != 9600 || bits != 8 || stop != 0 || parity != 0)
        return FT_OK; /* the sign hears only noise */
    if (frame_len + size > sizeof frame)
        size = sizeof frame - frame_len;
    memcpy(frame + frame_len, buffer, size);
    frame_len += size;
    if (frame_len < 10 || frame_len < 5 + frame[4])
        return FT_OK;
    if (reply_len + 5 > (int)sizeof reply)
        reply_len = 0;
    memcpy(reply + reply_len, take_frame() ? "OK!\r\n" : "ERR\r\n", 5);
    reply_len += 5;
    frame_len = 0;
    return FT_OK;
}

FT_STATUS FT_Read(FT_HANDLE h, void *buffer, DWORD size, DWORD *read)
{
    FT_STATUS s = check(h);
    if (s != FT_OK)
        return s;
    *read = size < (DWORD)reply_len ? size : (DWORD)reply_len;
    memcpy(buffer, reply, *read);
    reply_len -= *read;
    memmove(reply, reply + *read, reply_len);
    return FT_OK;
}

FT_STATUS FT_GetQueueStatus(FT_HANDLE h, DWORD *rx_bytes)
{
    FT_STATUS s = check(h);
    if (s == FT_OK)
        *rx_bytes = reply_len;
    return s;
}
