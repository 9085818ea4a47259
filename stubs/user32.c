/* Stand-in for the one call that Frmmain.vb takes from Windows' user32.dll,
   SetForegroundWindow, built as libuser32.so for Mono. Under Mono a form's
   Handle is an X window: raise its top-level window and give it the focus.
   X errors (a bad handle) are caught here and answered with 0, so Xlib's
   default handler never ends the process. */
#include <X11/Xlib.h>

static int failed;

static int note_error(Display *display, XErrorEvent *event)
{
    failed = 1;
    return 0;
}

int SetForegroundWindow(void *hWnd)
{
    Display *display = XOpenDisplay(NULL);
    if (!display)
        return 0;
    XErrorHandler previous = XSetErrorHandler(note_error);
    Window window = (Window)hWnd, top = window, root, parent, *children;
    unsigned int count;
    failed = 0;
    while (!failed && XQueryTree(display, top, &root, &parent, &children, &count)) {
        if (children)
            XFree(children);
        if (parent == root)
            break;
        top = parent;
    }
    if (!failed) {
        XRaiseWindow(display, top);
        XSetInputFocus(display, window, RevertToParent, CurrentTime);
        XSync(display, False);
    }
    XSetErrorHandler(previous);
    XCloseDisplay(display);
    return !failed;
}
