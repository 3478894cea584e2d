/* Stand-in for User32.dll under X11 (built as libUser32.so): ShowWindow only.
   hWnd is a Mono form's client window; for 2 (SW_SHOWMINIMIZED) its top-level parent is iconified. */
#include <X11/Xlib.h>

int ShowWindow(Window hWnd, int nCmdShow)
{
    Display *display;
    Window root, parent, *children;
    unsigned int count;
    int asked = 0;

    if (nCmdShow != 2 || !(display = XOpenDisplay(NULL)))
        return 0;
    if (XQueryTree(display, hWnd, &root, &parent, &children, &count)) {
        if (children)
            XFree(children);
        asked = XIconifyWindow(display, parent, DefaultScreen(display)) != 0;
    }
    XCloseDisplay(display);
    return asked;
}
