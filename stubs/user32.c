/* Stand-in for Windows' user32.dll on Linux, built beside the exe as libuser32.so: the one function the
 * program calls, GetAsyncKeyState, answered from the X display's keyboard (XQueryKeymap). The high bit
 * is set (a negative short) while the key is down; only VK_CONTROL and VK_F12 are known. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static int key_down(Display *dpy, const char *keys, KeySym sym)
{
    KeyCode code = XKeysymToKeycode(dpy, sym);
    return code && (keys[code / 8] & (1 << (code % 8)));
}

short GetAsyncKeyState(int vkey)
{
    static Display *dpy;
    char keys[32];

    if (!dpy && !(dpy = XOpenDisplay(NULL)))
        return 0;
    XQueryKeymap(dpy, keys);
    if (vkey == 0x11) /* VK_CONTROL */
        return key_down(dpy, keys, XK_Control_L) || key_down(dpy, keys, XK_Control_R) ? (short)0x8000 : 0;
    if (vkey == 0x7B) /* VK_F12 */
        return key_down(dpy, keys, XK_F12) ? (short)0x8000 : 0;
    return 0;
}
