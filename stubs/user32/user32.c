/*
 * A stand-in for Windows' user32.dll and for the application that has the keyboard focus.
 * No part of the product: it lets the wedge type under Mono on Linux, where there is no user32.
 * Mono reaches it through <dllmap dll="user32.dll" target=".../user32.so"/> in ExcellaWedge.exe.config,
 * which build.sh writes next to each ExcellaWedge.exe it builds.
 *
 * Only the calls the wedge makes are here:
 *  - GetActiveWindow / SetActiveWindow (modFocus): the calling thread's active window handle.
 *  - SendInput (clsSendKeys): each Unicode key-down event is a character typed into the focused
 *    application, which appends it, UTF-8, to the file named by EXCELLA_TYPED_FILE; key-ups type
 *    nothing. Like user32 it returns how many events were done: 0 when cbSize is not the size of
 *    INPUT or the file cannot be written, and it stops at an event it cannot do (anything but a
 *    Unicode keyboard event). Mono reports errno as the Win32 error, so errno is set to
 *    Windows' codes: ERROR_INVALID_PARAMETER, ERROR_FILE_NOT_FOUND (no EXCELLA_TYPED_FILE) and
 *    ERROR_ACCESS_DENIED (the file cannot be written).
 */
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <stdlib.h>
#include <unistd.h>

#define INPUT_KEYBOARD 1
#define KEYEVENTF_KEYUP 0x2
#define KEYEVENTF_UNICODE 0x4

typedef struct { int32_t dx, dy; uint32_t mouseData, dwFlags, time; uintptr_t dwExtraInfo; } MOUSEINPUT;
typedef struct { uint16_t wVk, wScan; uint32_t dwFlags, time; uintptr_t dwExtraInfo; } KEYBDINPUT;
typedef struct { uint32_t uMsg; uint16_t wParamL, wParamH; } HARDWAREINPUT;
typedef struct { uint32_t type; union { MOUSEINPUT mi; KEYBDINPUT ki; HARDWAREINPUT hi; } u; } INPUT;

static __thread void *active_window;
static uint16_t pending_high; /* first half of a surrogate pair, waiting for its second */

void *GetActiveWindow(void) { return active_window; }

void *SetActiveWindow(void *hwnd)
{
    void *previous = active_window;
    active_window = hwnd;
    return previous;
}

static int put_utf8(char *out, uint32_t c)
{
    if (c < 0x80) { out[0] = c; return 1; }
    if (c < 0x800) { out[0] = 0xC0 | c >> 6; out[1] = 0x80 | (c & 0x3F); return 2; }
    if (c < 0x10000) { out[0] = 0xE0 | c >> 12; out[1] = 0x80 | (c >> 6 & 0x3F); out[2] = 0x80 | (c & 0x3F); return 3; }
    out[0] = 0xF0 | c >> 18; out[1] = 0x80 | (c >> 12 & 0x3F); out[2] = 0x80 | (c >> 6 & 0x3F); out[3] = 0x80 | (c & 0x3F);
    return 4;
}

unsigned int SendInput(unsigned int cInputs, INPUT *pInputs, int cbSize)
{
    const char *path = getenv("EXCELLA_TYPED_FILE");
    char *text;
    unsigned int done;
    int len = 0, fd;

    if (cbSize != (int)sizeof(INPUT)) { errno = 87; return 0; }
    if (!path) { errno = 2; return 0; }
    text = malloc(cInputs * 4 + 4);
    if (!text) return 0;
    for (done = 0; done < cInputs; done++) {
        KEYBDINPUT *ki = &pInputs[done].u.ki;
        uint16_t unit = ki->wScan;
        if (pInputs[done].type != INPUT_KEYBOARD || !(ki->dwFlags & KEYEVENTF_UNICODE)) break;
        if (ki->dwFlags & KEYEVENTF_KEYUP) continue;
        if (pending_high && unit >= 0xDC00 && unit <= 0xDFFF) {
            len += put_utf8(text + len, 0x10000 + ((pending_high - 0xD800) << 10) + (unit - 0xDC00));
            pending_high = 0;
            continue;
        }
        if (pending_high) len += put_utf8(text + len, 0xFFFD);
        pending_high = 0;
        if (unit >= 0xD800 && unit <= 0xDBFF) pending_high = unit;
        else len += put_utf8(text + len, unit >= 0xDC00 && unit <= 0xDFFF ? 0xFFFD : unit);
    }
    fd = open(path, O_WRONLY | O_APPEND | O_CREAT, 0644);
    if (fd < 0 || write(fd, text, len) != len) { done = 0; errno = 5; }
    if (fd >= 0) close(fd);
    free(text);
    return done;
}
