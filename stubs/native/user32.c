/* Stand-in for the Windows DLL user32.dll, written for the DVX project (built as libuser32.so, which Mono
 * loads beside DVX.exe/VBLib.dll). Covers what VBLib/src/Win32.vb and DVX/src/OOP.vb declare:
 * key names for the menu shortcut texts (GenericMenuItem.GetKeyDataDisplay) and the window calls, which
 * find no Windows windows here. Strings are UTF-8 char*, as Mono marshals them for Ansi/Auto.
 * ExitWindowsEx (DVX/src/WindowsController.vb, the power-off after an encode) never ends this
 * session: as powrprof's stand-in does, it only says what it would do, on stderr and in DVX_STUB_LOG. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>

/* Scan code (set 1) -> key name, and the name with the extended-key bit set (NULL: same name). */
static const struct { unsigned char scan; const char *name, *ext; } keys[] = {
    {0x01, "ESC", 0}, {0x0C, "-", 0}, {0x0D, "=", 0}, {0x0E, "BACKSPACE", 0}, {0x0F, "TAB", 0},
    {0x1A, "[", 0}, {0x1B, "]", 0}, {0x1C, "ENTER", "NUM ENTER"}, {0x1D, "CTRL", "RIGHT CTRL"},
    {0x27, ";", 0}, {0x28, "'", 0}, {0x29, "`", 0}, {0x2A, "SHIFT", 0}, {0x2B, "\\", 0}, {0x33, ",", 0},
    {0x34, ".", 0}, {0x35, "/", "NUM /"}, {0x36, "RIGHT SHIFT", 0}, {0x37, "NUM *", 0},
    {0x38, "ALT", "RIGHT ALT"}, {0x39, "SPACE", 0}, {0x3A, "CAPS LOCK", 0}, {0x45, "NUM LOCK", 0},
    {0x46, "SCROLL LOCK", 0}, {0x47, "NUM 7", "HOME"}, {0x48, "NUM 8", "UP"}, {0x49, "NUM 9", "PAGE UP"},
    {0x4A, "NUM -", 0}, {0x4B, "NUM 4", "LEFT"}, {0x4C, "NUM 5", 0}, {0x4D, "NUM 6", "RIGHT"},
    {0x4E, "NUM +", 0}, {0x4F, "NUM 1", "END"}, {0x50, "NUM 2", "DOWN"}, {0x51, "NUM 3", "PAGE DOWN"},
    {0x52, "NUM 0", "INS"}, {0x53, "NUM DEL", "DEL"}, {0x57, "F11", 0}, {0x58, "F12", 0}};
static const char letters[] = "QWERTYUIOP\0\0\0\0ASDFGHJKL\0\0\0\0\0ZXCVBNM"; /* from scan 0x10 */

/* Virtual key -> scan code, for the keys that are not letters, digits or F1-F12. */
static const unsigned char vkscan[][2] = {
    {0x08, 0x0E}, {0x09, 0x0F}, {0x0D, 0x1C}, {0x10, 0x2A}, {0x11, 0x1D}, {0x12, 0x38}, {0x14, 0x3A},
    {0x1B, 0x01}, {0x20, 0x39}, {0x21, 0x49}, {0x22, 0x51}, {0x23, 0x4F}, {0x24, 0x47}, {0x25, 0x4B},
    {0x26, 0x48}, {0x27, 0x4D}, {0x28, 0x50}, {0x2D, 0x52}, {0x2E, 0x53}, {0x60, 0x52}, {0x61, 0x4F},
    {0x62, 0x50}, {0x63, 0x51}, {0x64, 0x4B}, {0x65, 0x4C}, {0x66, 0x4D}, {0x67, 0x47}, {0x68, 0x48},
    {0x69, 0x49}, {0x6A, 0x37}, {0x6B, 0x4E}, {0x6D, 0x4A}, {0x6E, 0x53}, {0x6F, 0x35}, {0x90, 0x45},
    {0x91, 0x46}, {0xA0, 0x2A}, {0xA1, 0x36}, {0xA2, 0x1D}, {0xA3, 0x1D}, {0xA4, 0x38}, {0xA5, 0x38},
    {0xBA, 0x27}, {0xBB, 0x0D}, {0xBC, 0x33}, {0xBD, 0x0C}, {0xBE, 0x34}, {0xBF, 0x35}, {0xC0, 0x29},
    {0xDB, 0x1A}, {0xDC, 0x2B}, {0xDD, 0x1B}, {0xDE, 0x28}};

static unsigned vk_to_scan(unsigned vk)
{
    if (vk >= '1' && vk <= '9') return vk - '1' + 2;
    if (vk == '0') return 0x0B;
    if (vk >= 'A' && vk <= 'Z') { const char *p = memchr(letters, (int)vk, sizeof letters); return p ? 0x10 + (unsigned)(p - letters) : 0; }
    if (vk >= 0x70 && vk <= 0x79) return 0x3B + vk - 0x70; /* F1-F10 */
    if (vk == 0x7A || vk == 0x7B) return 0x57 + vk - 0x7A; /* F11, F12 */
    for (unsigned i = 0; i < sizeof vkscan / sizeof vkscan[0]; i++) if (vkscan[i][0] == vk) return vkscan[i][1];
    return 0;
}

/* uMapType 0: virtual key -> scan code; 1: scan code -> virtual key (the first one mapping to it). */
int MapVirtualKey(int code, int type)
{
    if (type == 0) return (int)vk_to_scan((unsigned)code & 0xFFFF);
    if (type == 1) for (unsigned vk = 1; vk < 0xFF; vk++) if (vk_to_scan(vk) == ((unsigned)code & 0xFF)) return (int)vk;
    return 0;
}
int MapVirtualKeyA(int code, int type) { return MapVirtualKey(code, type); }

/* lParam: scan code in bits 16-23, extended-key flag in bit 24. Returns the characters copied. */
int GetKeyNameText(int lParam, char *buf, int size)
{
    unsigned scan = ((unsigned)lParam >> 16) & 0xFF, ext = ((unsigned)lParam >> 24) & 1;
    char tmp[16] = "";
    const char *name = tmp;
    if (scan >= 0x02 && scan <= 0x0B) tmp[0] = scan == 0x0B ? '0' : (char)('1' + scan - 2);
    else if (scan >= 0x10 && scan <= 0x32 && letters[scan - 0x10]) tmp[0] = letters[scan - 0x10];
    else if (scan >= 0x3B && scan <= 0x44) { tmp[0] = 'F'; tmp[1] = (char)('1' + scan - 0x3B); if (scan == 0x44) strcpy(tmp, "F10"); }
    else for (unsigned i = 0; i < sizeof keys / sizeof keys[0]; i++)
        if (keys[i].scan == scan) name = ext && keys[i].ext ? keys[i].ext : keys[i].name;
    if (!buf || size <= 0) return 0;
    int n = (int)strlen(name);
    if (n > size - 1) n = size - 1;
    memcpy(buf, name, (size_t)n);
    buf[n] = 0;
    return n;
}
int GetKeyNameTextA(int lParam, char *buf, int size) { return GetKeyNameText(lParam, buf, size); }

/* No windows to talk to: messages go nowhere and answer 0, as Mono's own fallback did. */
intptr_t SendMessage(intptr_t hwnd, int msg, intptr_t wParam, intptr_t lParam) { (void)hwnd; (void)msg; (void)wParam; (void)lParam; return 0; }
intptr_t SendMessageA(intptr_t hwnd, int msg, intptr_t wParam, intptr_t lParam) { return SendMessage(hwnd, msg, wParam, lParam); }

/* There are no top-level or child windows, so the callback is never called; enumeration succeeded. */
int EnumWindows(void *callback, intptr_t lParam) { (void)callback; (void)lParam; return 1; }
int EnumChildWindows(intptr_t parent, void *callback, intptr_t lParam) { (void)parent; (void)callback; (void)lParam; return 1; }

/* Any handle is unknown: empty title, nothing shown or hidden, no text set, no hot key registered. */
int GetWindowText(intptr_t hwnd, char *buf, int size) { (void)hwnd; if (buf && size > 0) buf[0] = 0; return 0; }
int GetWindowTextA(intptr_t hwnd, char *buf, int size) { return GetWindowText(hwnd, buf, size); }
int ShowWindow(intptr_t hwnd, int cmd) { (void)hwnd; (void)cmd; return 0; }
int SetWindowText(intptr_t hwnd, const char *text) { (void)hwnd; (void)text; return 0; }
int SetWindowTextA(intptr_t hwnd, const char *text) { return SetWindowText(hwnd, text); }
int RegisterHotKey(intptr_t hwnd, int id, int modifiers, int vk) { (void)hwnd; (void)id; (void)modifiers; (void)vk; return 0; }
int UnregisterHotKey(intptr_t hwnd, int id) { (void)hwnd; (void)id; return 0; }

/* uFlags: EWX_LOGOFF 0, EWX_SHUTDOWN 1, EWX_REBOOT 2, EWX_POWEROFF 8, plus EWX_FORCE 4. */
int ExitWindowsEx(unsigned flags, unsigned reason)
{
    const char *what = flags & 8 ? "power the computer off" : flags & 2 ? "restart the computer"
                     : flags & 1 ? "shut the computer down" : "log the user off";
    const char *path = getenv("DVX_STUB_LOG");
    FILE *f = path && *path ? fopen(path, "a") : NULL;
    for (FILE *out = stderr; out; out = out == stderr ? f : NULL)
        fprintf(out, "user32: ExitWindowsEx would %s (force=%d, reason=%u); not done\n", what, (flags & 4) != 0, reason);
    if (f) fclose(f);
    return 1;
}
