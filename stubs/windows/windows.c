/* Stand-in for the three Windows calls that Module1 makes (user32: GetForegroundWindow,
 * GetWindowTextA; kernel32: GetStdHandle). Windows is the host the program expects; here
 * the focused X window plays the foreground window and file descriptors play the console
 * handles. src/App.config maps "user32" and "kernel32" to this library. */
#include <string.h>
#include <X11/Xlib.h>

static Display *display;

static int IgnoreXError(Display *d, XErrorEvent *e) { return 0; }

static Display *OpenDisplay(void)
{
    if (!display && (display = XOpenDisplay(NULL)))
        XSetErrorHandler(IgnoreXError);
    return display;
}

/* The X window that has the input focus; 0 without a display. */
long GetForegroundWindow(void)
{
    Window focus = 0;
    int revert;
    if (OpenDisplay())
        XGetInputFocus(display, &focus, &revert);
    return (long)focus;
}

/* Copies the window's name, at most nMaxCount - 1 characters, and returns its length. */
int GetWindowTextA(long hWnd, char *lpString, int nMaxCount)
{
    char *name = NULL;
    int length = 0;
    if (OpenDisplay() && hWnd && XFetchName(display, (Window)hWnd, &name) && name) {
        length = strlen(name);
        if (length > nMaxCount - 1)
            length = nMaxCount - 1;
        memcpy(lpString, name, length);
        XFree(name);
    }
    lpString[length] = '\0';
    return length;
}

/* STD_INPUT_HANDLE (-10), STD_OUTPUT_HANDLE (-11) and STD_ERROR_HANDLE (-12) are descriptors 0 to 2. */
long GetStdHandle(int nStdHandle)
{
    return (nStdHandle <= -10 && nStdHandle >= -12) ? -10 - nStdHandle : -1;
}
