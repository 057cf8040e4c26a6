/* Stand-in for Windows' user32.dll, which can't be had here: built as libuser32.so beside
   LoveSmash.exe, where Mono's DllImport of "user32" finds it. It has only GetAsyncKeyState,
   answered from the X display the program runs on: whether the key is held down now. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static Display *display;

/* nVirtKey is a Windows virtual-key code; only the keys the program polls are mapped.
   Returns 0x8000 while the key is held, else 0. */
int GetAsyncKeyState(int nVirtKey)
{
    KeySym sym;
    char keys[32];
    KeyCode code;

    switch (nVirtKey) {
    case 0x25: sym = XK_Left; break;
    case 0x26: sym = XK_Up; break;
    case 0x27: sym = XK_Right; break;
    case 0x28: sym = XK_Down; break;
    case 0x62: sym = XK_KP_2; break;
    case 0x64: sym = XK_KP_4; break;
    case 0x66: sym = XK_KP_6; break;
    case 0x68: sym = XK_KP_8; break;
    default: return 0;
    }
    if (display == NULL && (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    code = XKeysymToKeycode(display, sym);
    XQueryKeymap(display, keys);
    return code != 0 && (keys[code / 8] & (1 << (code % 8))) ? 0x8000 : 0;
}
