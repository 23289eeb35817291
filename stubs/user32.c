/* Stand-in for the Windows user32.dll, which can't be had here. It holds only GetAsyncKeyState,
   the one call that the program makes: it reads the real keyboard of the X display (XQueryKeymap)
   and returns 0x8000 while the asked virtual key is held, else 0, and 0 for a code it does not map.
   Built as libuser32.so; Mono loads it in place of user32.dll when it is on LD_LIBRARY_PATH. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static Display *display;

/* The X key symbols of a Windows virtual-key code; returns how many it wrote. */
static int keysyms(int vKey, KeySym *sym)
{
    if (vKey >= 'A' && vKey <= 'Z') { sym[0] = XK_a + (vKey - 'A'); return 1; }
    if (vKey >= '0' && vKey <= '9') { sym[0] = XK_0 + (vKey - '0'); return 1; }
    if (vKey >= 112 && vKey <= 127) { sym[0] = XK_F1 + (vKey - 112); return 1; }
    switch (vKey) {
    case 16: sym[0] = XK_Shift_L; sym[1] = XK_Shift_R; return 2;
    case 17: sym[0] = XK_Control_L; sym[1] = XK_Control_R; return 2;
    case 18: sym[0] = XK_Alt_L; sym[1] = XK_Alt_R; return 2;
    case 9: sym[0] = XK_Tab; return 1;
    case 13: sym[0] = XK_Return; sym[1] = XK_KP_Enter; return 2;
    case 27: sym[0] = XK_Escape; return 1;
    case 32: sym[0] = XK_space; return 1;
    case 33: sym[0] = XK_Prior; return 1;
    case 34: sym[0] = XK_Next; return 1;
    case 35: sym[0] = XK_End; return 1;
    case 36: sym[0] = XK_Home; return 1;
    case 37: sym[0] = XK_Left; return 1;
    case 38: sym[0] = XK_Up; return 1;
    case 39: sym[0] = XK_Right; return 1;
    case 40: sym[0] = XK_Down; return 1;
    case 44: sym[0] = XK_Print; return 1;
    case 45: sym[0] = XK_Insert; return 1;
    case 46: sym[0] = XK_Delete; return 1;
    case 20: sym[0] = XK_Caps_Lock; return 1;
    case 144: sym[0] = XK_Num_Lock; return 1;
    case 91: sym[0] = XK_Super_L; return 1;
    case 92: sym[0] = XK_Super_R; return 1;
    }
    return 0;
}

unsigned short GetAsyncKeyState(int vKey)
{
    KeySym sym[2];
    char keys[32];
    int n = keysyms(vKey, sym), i;

    if (n == 0)
        return 0;
    if (display == NULL && (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    XQueryKeymap(display, keys);
    for (i = 0; i < n; i++) {
        KeyCode code = XKeysymToKeycode(display, sym[i]);
        if (code != 0 && (keys[code / 8] & (1 << (code % 8))))
            return 0x8000;
    }
    return 0;
}
