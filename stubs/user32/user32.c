/* Stand-in for the few user32.dll calls that Windows.WindowCollection makes, over Xlib: the
 * programs' top-level windows are the X client windows (those with WM_STATE) at the root or inside
 * the window manager's frames. Built by stubs/desktop.sh into libuser32.so, which Mono loads for
 * Lib "user32.dll". */
#include <X11/Xlib.h>
#include <X11/Xatom.h>
#include <X11/Xutil.h>
#include <stdlib.h>
#include <string.h>

typedef int (*EnumWindowsProc)(int hwnd, int lparam);

static int ignore_errors(Display *d, XErrorEvent *e) { (void)d; (void)e; return 0; }

static Display *display(void)
{
    static Display *d;
    if (!d) {
        d = XOpenDisplay(NULL);
        XSetErrorHandler(ignore_errors);
    }
    return d;
}

static int has_wm_state(Display *d, Window w)
{
    Atom type; int format; unsigned long n, left; unsigned char *data = NULL;
    Atom wm_state = XInternAtom(d, "WM_STATE", False);
    if (XGetWindowProperty(d, w, wm_state, 0, 2, False, AnyPropertyType, &type, &format, &n, &left, &data) != Success)
        return 0;
    if (data) XFree(data);
    return type != None;
}

/* Calls back with each client window under w, stopping at the first level that has them. */
static int enum_clients(Display *d, Window w, EnumWindowsProc callback, int lparam, int depth)
{
    Window root, parent, *children = NULL; unsigned int n, i; int go_on = 1;
    if (!XQueryTree(d, w, &root, &parent, &children, &n)) return 1;
    for (i = 0; i < n && go_on; i++) {
        if (has_wm_state(d, children[i])) go_on = callback((int)children[i], lparam);
        else if (depth < 2) go_on = enum_clients(d, children[i], callback, lparam, depth + 1);
    }
    if (children) XFree(children);
    return go_on;
}

int EnumWindows(EnumWindowsProc callback, int lparam)
{
    Display *d = display();
    if (!d) return 0;
    enum_clients(d, DefaultRootWindow(d), callback, lparam, 0);
    return 1;
}

int GetWindowTextA(int hwnd, char *text, int max)
{
    Display *d = display(); char *name = NULL;
    Atom type; int format; unsigned long n, left; unsigned char *data = NULL;
    if (max <= 0) return 0;
    text[0] = '\0';
    if (!d) return 0;
    if (XGetWindowProperty(d, hwnd, XInternAtom(d, "_NET_WM_NAME", False), 0, 1024, False,
                           XInternAtom(d, "UTF8_STRING", False), &type, &format, &n, &left, &data) == Success && data && n) {
        strncpy(text, (char *)data, max - 1);
    } else if (XFetchName(d, hwnd, &name) && name) {
        strncpy(text, name, max - 1);
        XFree(name);
    }
    if (data) XFree(data);
    text[max - 1] = '\0';
    return (int)strlen(text);
}

#define GW_OWNER 4
int GetWindow(int hwnd, int cmd)
{
    Display *d = display(); Window owner = 0;
    if (!d || cmd != GW_OWNER || !XGetTransientForHint(d, hwnd, &owner)) return 0;
    return (int)owner;
}

#define GWL_EXSTYLE (-20)
#define WS_EX_TOOLWINDOW 0x80
int GetWindowLongA(int hwnd, int index)
{
    Display *d = display(); int style = 0; unsigned long i;
    Atom type; int format; unsigned long n, left; unsigned char *data = NULL;
    if (!d || index != GWL_EXSTYLE) return 0;
    if (XGetWindowProperty(d, hwnd, XInternAtom(d, "_NET_WM_WINDOW_TYPE", False), 0, 16, False, XA_ATOM,
                           &type, &format, &n, &left, &data) == Success && data) {
        Atom utility = XInternAtom(d, "_NET_WM_WINDOW_TYPE_UTILITY", False);
        for (i = 0; i < n; i++)
            if (((Atom *)data)[i] == utility) style |= WS_EX_TOOLWINDOW;
        XFree(data);
    }
    return style;
}

int GetParent(int hwnd) { (void)hwnd; return 0; }

int IsWindowVisible(int hwnd)
{
    Display *d = display(); XWindowAttributes attributes;
    if (!d || !XGetWindowAttributes(d, hwnd, &attributes)) return 0;
    return attributes.map_state == IsViewable;
}
