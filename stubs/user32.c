/* Stand-in for the Windows user32.dll, over Xlib: only the six functions that
 * src/Module1.vb calls, working on the X display so that Module1 runs unchanged. */
#include <X11/Xlib.h>
#include <X11/Xatom.h>
#include <stdlib.h>
#include <string.h>

typedef int (*WNDENUMPROC)(void *hwnd, void *lParam);

#define GWL_STYLE (-16)
#define GWL_EXSTYLE (-20)
#define WS_POPUP 0x80000000
#define WS_EX_TOPMOST 0x8

static Display *display(void)
{
    static Display *dpy;
    if (!dpy) dpy = XOpenDisplay(NULL);
    return dpy;
}

/* The top-level frame that holds a window: the root's child above it. */
static Window frame(Window w)
{
    Window root, parent, *children;
    unsigned int n;
    while (XQueryTree(display(), w, &root, &parent, &children, &n)) {
        if (children) XFree(children);
        if (parent == root || parent == None) break;
        w = parent;
    }
    return w;
}

/* The frame's title (UTF-8, _NET_WM_NAME or else WM_NAME); free it with XFree. */
static char *title(Window w)
{
    Display *dpy = display();
    Atom type;
    int format;
    unsigned long n, rest;
    unsigned char *text = NULL;
    char *name = NULL;
    w = frame(w);
    if (XGetWindowProperty(dpy, w, XInternAtom(dpy, "_NET_WM_NAME", False), 0, 1024, False,
                           XInternAtom(dpy, "UTF8_STRING", False), &type, &format, &n, &rest,
                           &text) == Success && text && n > 0)
        return (char *)text;
    if (text) XFree(text);
    XFetchName(dpy, w, &name);
    return name;
}

/* The top-level windows from the top of the stacking order down. A frame with a single
 * child window hands on that child, the client window its own program knows. */
int EnumWindows(WNDENUMPROC callback, void *lParam)
{
    Display *dpy = display();
    Window root, parent, *children, *inner;
    unsigned int n, m;
    int i, go = 1;
    if (!XQueryTree(dpy, DefaultRootWindow(dpy), &root, &parent, &children, &n)) return 0;
    for (i = (int)n - 1; i >= 0 && go; i--) {
        Window w = children[i];
        if (XQueryTree(dpy, w, &root, &parent, &inner, &m)) {
            if (m == 1) w = inner[0];
            if (inner) XFree(inner);
        }
        go = callback((void *)w, lParam);
    }
    if (children) XFree(children);
    return 1;
}

int IsWindowVisible(void *hWnd)
{
    XWindowAttributes a;
    return XGetWindowAttributes(display(), (Window)hWnd, &a) && a.map_state == IsViewable;
}

int GetWindowTextLength(void *hWnd)
{
    char *text = title((Window)hWnd);
    int n = text ? (int)strlen(text) : 0;
    if (text) XFree(text);
    return n;
}

int GetWindowText(void *hWnd, char *lpString, int nMaxCount)
{
    char *text = title((Window)hWnd);
    int n = text ? (int)strlen(text) : 0;
    if (nMaxCount <= 0) n = 0;
    else if (n > nMaxCount - 1) {
        n = nMaxCount - 1;
        while (n > 0 && ((unsigned char)text[n] & 0xC0) == 0x80) n--;
    }
    if (nMaxCount > 0) {
        memcpy(lpString, text ? text : "", n);
        lpString[n] = 0;
    }
    if (text) XFree(text);
    return n;
}

int GetWindowLong(void *hWnd, int index)
{
    Display *dpy = display();
    Window w = frame((Window)hWnd);
    if (index == GWL_STYLE) {
        XWindowAttributes a;
        if (XGetWindowAttributes(dpy, w, &a) && a.override_redirect) return (int)WS_POPUP;
    } else if (index == GWL_EXSTYLE) {
        Atom type, above = XInternAtom(dpy, "_NET_WM_STATE_ABOVE", False);
        int format, style = 0;
        unsigned long n, rest, i;
        unsigned char *atoms = NULL;
        if (XGetWindowProperty(dpy, w, XInternAtom(dpy, "_NET_WM_STATE", False), 0, 64, False,
                               XA_ATOM, &type, &format, &n, &rest, &atoms) == Success && atoms) {
            for (i = 0; i < n; i++)
                if (((Atom *)atoms)[i] == above) style = WS_EX_TOPMOST;
            XFree(atoms);
        }
        return style;
    }
    return 0;
}

int SetForegroundWindow(void *hWnd)
{
    Display *dpy = display();
    XSetInputFocus(dpy, (Window)hWnd, RevertToParent, CurrentTime);
    XSync(dpy, False);
    return 1;
}
