/* Stand-in for user32.dll, the Windows library that MarkWindow.vb declares GetKeyState from.
 * Mono finds it as libuser32.so. It does the real work of that one call: it reads the keyboard
 * state of the X display (XQueryKeymap) for the two keys the program asks about, Delete (46)
 * and Ctrl (17, either Ctrl key), and returns 0x8000 while the key is down. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static Display *display;

static int is_down(const char keys[32], KeySym sym)
{
    KeyCode code = XKeysymToKeycode(display, sym);
    return code != 0 && (keys[code / 8] & (1 << (code % 8)));
}

int GetKeyState(int nVirtKey)
{
    char keys[32];
    int down = 0;

    if (display == NULL && (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    XQueryKeymap(display, keys);
    if (nVirtKey == 46)
        down = is_down(keys, XK_Delete);
    else if (nVirtKey == 17)
        down = is_down(keys, XK_Control_L) || is_down(keys, XK_Control_R);
    return down ? 0x8000 : 0;
}
