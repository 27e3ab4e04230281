/*
 * Stand-in for Windows' user32.dll, which Linux lacks. Mono loads it as libuser32.so for the
 * program's Declare statements. It holds only the two functions the program calls.
 */
#include <stdio.h>
#include <X11/Xlib.h>
#include <X11/keysym.h>

#define SPI_SETDESKWALLPAPER 20
#define VK_SHIFT 0x10
#define VK_CONTROL 0x11

/* The desktop is handed the picture file: the stand-in names it on standard output. */
int SystemParametersInfo(int uAction, int uParam, const char *lpvParam, int fuWinIni)
{
    if (uAction != SPI_SETDESKWALLPAPER)
        return 0;
    printf("SystemParametersInfo: desktop wallpaper set to %s\n", lpvParam);
    fflush(stdout);
    return 1;
}

static int is_down(Display *display, const char *keymap, KeySym sym)
{
    KeyCode code = XKeysymToKeycode(display, sym);
    return code != 0 && (keymap[code / 8] & (1 << (code % 8)));
}

/* Reads the X display's keyboard: the high bit is set while the key is down. */
short GetAsyncKeyState(int vKey)
{
    static Display *display;
    char keymap[32];
    int down;

    if (display == NULL)
        display = XOpenDisplay(NULL);
    if (display == NULL)
        return 0;
    XQueryKeymap(display, keymap);
    if (vKey == VK_CONTROL)
        down = is_down(display, keymap, XK_Control_L) || is_down(display, keymap, XK_Control_R);
    else if (vKey == VK_SHIFT)
        down = is_down(display, keymap, XK_Shift_L) || is_down(display, keymap, XK_Shift_R);
    else if (vKey >= 'A' && vKey <= 'Z')
        down = is_down(display, keymap, XK_a + (vKey - 'A'));
    else
        down = 0;
    return down ? (short)0x8000 : 0;
}
