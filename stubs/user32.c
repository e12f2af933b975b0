/* Stand-in for the two user32.dll calls that Form1 makes (GetAsyncKeyState, SetWindowPos).
 * Written in C because Form1 loads them with Declare ... Lib "user32": Mono looks for
 * libuser32.so beside ClicktoDial.exe. The declarations' VB Integer is a C int, IntPtr a pointer. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static int down(Display *dpy, const char *keys, KeySym sym)
{
    KeyCode code = XKeysymToKeycode(dpy, sym);
    return code && (keys[code / 8] & (1 << (code % 8)));
}

/* Answers 0x8000 while the virtual key is down on the X display: 17 is Ctrl, 65..90 the letters
 * A..Z (their X key symbols are the small letters), and digits are the same code in both. */
int GetAsyncKeyState(int vKey)
{
    static Display *dpy;
    char keys[32];

    if (!dpy && !(dpy = XOpenDisplay(NULL)))
        return 0;
    XQueryKeymap(dpy, keys);
    if (vKey == 17)
        return down(dpy, keys, XK_Control_L) || down(dpy, keys, XK_Control_R) ? 0x8000 : 0;
    return down(dpy, keys, vKey >= 'A' && vKey <= 'Z' ? vKey + 32 : vKey) ? 0x8000 : 0;
}

/* A plain stand-in: there is no window manager here to keep a window on top. */
int SetWindowPos(void *hwnd, void *hWndInsertAfter, int x, int y, int cx, int cy, int wFlags)
{
    return 1;
}
