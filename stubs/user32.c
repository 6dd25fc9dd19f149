/*
 * Stand-in for user32.dll, which no machine here has: the functions that ColorPickForm's
 * active-window capture calls, over Xlib. Built as libuser32.so (see the README), which Mono's
 * DllImport("user32.dll") finds on LD_LIBRARY_PATH.
 */
#include <X11/Xlib.h>
#include <stdint.h>

typedef struct { int32_t left, top, right, bottom; } RECT;

static Display *display(void)
{
    static Display *d;
    if (!d) d = XOpenDisplay(NULL);
    return d;
}

/* The top-level window (a child of the root) that holds the input focus, or 0. */
void *GetForegroundWindow(void)
{
    Display *d = display();
    Window w, root, parent, *children;
    unsigned int n;
    int revert;
    if (!d) return 0;
    XGetInputFocus(d, &w, &revert);
    /* With PointerRoot focus (no window manager), the focus follows the pointer. */
    if (w == PointerRoot) {
        int rx, ry, wx, wy;
        unsigned int mask;
        XQueryPointer(d, DefaultRootWindow(d), &root, &w, &rx, &ry, &wx, &wy, &mask);
    }
    while (w != None && w != PointerRoot) {
        if (!XQueryTree(d, w, &root, &parent, &children, &n)) return 0;
        if (children) XFree(children);
        if (parent == root) return (void *)(uintptr_t)w;
        w = parent;
    }
    return 0;
}

/* A non-zero handle for the window; the caller does not use it further. */
void *GetWindowDC(void *hwnd)
{
    return hwnd;
}

/* Nothing was acquired for the handle, so there is nothing to give back. */
int ReleaseDC(void *hwnd, void *hdc)
{
    return 1;
}

/* The window's frame in screen coordinates, borders included. */
int GetWindowRect(void *hwnd, RECT *r)
{
    Display *d = display();
    Window child;
    XWindowAttributes a;
    int x, y;
    if (!d || !hwnd || !XGetWindowAttributes(d, (Window)(uintptr_t)hwnd, &a)) return 0;
    XTranslateCoordinates(d, (Window)(uintptr_t)hwnd, a.root, -a.border_width, -a.border_width, &x, &y, &child);
    r->left = x;
    r->top = y;
    r->right = x + a.width + 2 * a.border_width;
    r->bottom = y + a.height + 2 * a.border_width;
    return 1;
}
