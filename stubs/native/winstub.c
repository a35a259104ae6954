/*
 * Stand-in for the Windows DLLs the reader calls through P/Invoke (SHELL32's SHAppBarMessage and
 * USER32's window functions), which do not exist under Mono on Linux. Mono maps the DLL names
 * here with the <dllmap> entries in src/App.config.
 *
 * - The shell's appbar: a plain stand-in for a lone bar. ABM_NEW and ABM_REMOVE succeed, and
 *   ABM_QUERYPOS/ABM_SETPOS keep the rectangle that was asked for. RegisterWindowMessage hands
 *   out one id per distinct string.
 * - The window functions that the capture picker and view call, done over X11 on a display
 *   connection of this library's own: EnumWindows, GetParent, GetWindowRect, GetWindowLong
 *   (GWL_STYLE), GetWindowText(Length) and PrintWindow, which copies a window's pixels into the
 *   Graphics behind the HDC that Mono's Graphics.GetHdc hands out (a libgdiplus GpGraphics).
 */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <X11/Xlib.h>
#include <X11/Xatom.h>
#include <X11/Xutil.h>

/* ---- SHELL32: the appbar ---------------------------------------------------------------- */

typedef struct { int32_t left, top, right, bottom; } RECT;

typedef struct {
    uint32_t cbSize;
    void *hWnd;
    uint32_t uCallbackMessage;
    uint32_t uEdge;
    RECT rc;
    intptr_t lParam;
} APPBARDATA;

enum { ABM_NEW = 0, ABM_REMOVE = 1, ABM_QUERYPOS = 2, ABM_SETPOS = 3 };

uintptr_t SHAppBarMessage(uint32_t message, APPBARDATA *data)
{
    switch (message) {
    case ABM_NEW:
    case ABM_REMOVE:
        return 1;
    case ABM_QUERYPOS:
    case ABM_SETPOS:
        /* A lone bar gets the rectangle it asks for: data->rc is left as it is. */
        return data != NULL;
    default:
        return 0;
    }
}

/* ---- USER32: registered messages -------------------------------------------------------- */

static char **message_names;
static unsigned message_count;

uint32_t RegisterWindowMessage(const char *name)
{
    unsigned i;
    if (name == NULL || *name == '\0')
        return 0;
    for (i = 0; i < message_count; i++)
        if (strcmp(message_names[i], name) == 0)
            return 0xC000 + i;
    message_names = realloc(message_names, (message_count + 1) * sizeof(char *));
    message_names[message_count] = strdup(name);
    return 0xC000 + message_count++;
}

/* ---- USER32: windows over X11 ----------------------------------------------------------- */

static Display *display;
static int (*previous_handler)(Display *, XErrorEvent *);
static int x_error;

/* Errors on this library's own connection are noted here; others go to the handler before. */
static int on_x_error(Display *d, XErrorEvent *e)
{
    if (d == display) {
        x_error = 1;
        return 0;
    }
    return previous_handler ? previous_handler(d, e) : 0;
}

static Display *x(void)
{
    if (display == NULL) {
        display = XOpenDisplay(NULL);
        if (display != NULL)
            previous_handler = XSetErrorHandler(on_x_error);
    }
    x_error = 0;
    return display;
}

/* The window's title: _NET_WM_NAME in UTF-8, else WM_NAME. The caller frees it. */
static char *window_name(Window w)
{
    Atom type;
    int format;
    unsigned long count, after;
    unsigned char *value = NULL;
    char *name = NULL;
    if (XGetWindowProperty(display, w, XInternAtom(display, "_NET_WM_NAME", False), 0, 1024, False,
                           XInternAtom(display, "UTF8_STRING", False), &type, &format, &count, &after, &value) == Success
        && value != NULL && count > 0 && !x_error) {
        name = strdup((char *)value);
    } else {
        char *plain = NULL;
        if (XFetchName(display, w, &plain) && plain != NULL && !x_error)
            name = strdup(plain);
        if (plain != NULL)
            XFree(plain);
    }
    if (value != NULL)
        XFree(value);
    return name;
}

static int has_name(Window w)
{
    char *name = window_name(w);
    int named = name != NULL && *name != '\0';
    free(name);
    return named;
}

static int viewable(Window w)
{
    XWindowAttributes a;
    return XGetWindowAttributes(display, w, &a) && !x_error && a.map_state == IsViewable;
}

/* A top-level window is a named child of the root, or a named child of a window manager's
   unnamed frame that is itself a child of the root. */
static int parent_of(Window w, Window *parent)
{
    Window root, *children = NULL;
    unsigned n;
    if (!XQueryTree(display, w, &root, parent, &children, &n) || x_error)
        return 0;
    if (children != NULL)
        XFree(children);
    return 1;
}

static int top_level(Window w)
{
    Window parent, grandparent;
    if (!parent_of(w, &parent))
        return 0;
    if (parent == DefaultRootWindow(display))
        return 1;
    return has_name(w) && !has_name(parent) && parent_of(parent, &grandparent)
           && grandparent == DefaultRootWindow(display);
}

typedef int (*WNDENUMPROC)(void *hwnd, int lparam);

int EnumWindows(WNDENUMPROC callback, int lparam)
{
    Window root, parent, *children = NULL, *inner = NULL;
    unsigned n, m, i, j;
    if (x() == NULL || !XQueryTree(display, DefaultRootWindow(display), &root, &parent, &children, &n))
        return 0;
    /* XQueryTree lists the children bottom to top; windows go out top first. */
    for (i = n; i-- > 0;) {
        Window w = children[i];
        if (!viewable(w))
            continue;
        if (has_name(w)) {
            if (!callback((void *)(uintptr_t)w, lparam))
                break;
            continue;
        }
        if (XQueryTree(display, w, &root, &parent, &inner, &m) && !x_error) {
            for (j = m; j-- > 0;)
                if (viewable(inner[j]) && has_name(inner[j]) && !callback((void *)(uintptr_t)inner[j], lparam))
                    goto done;
        }
        if (inner != NULL) {
            XFree(inner);
            inner = NULL;
        }
    }
done:
    if (inner != NULL)
        XFree(inner);
    if (children != NULL)
        XFree(children);
    return 1;
}

void *GetParent(void *hwnd)
{
    Window parent;
    if (x() == NULL || top_level((Window)(uintptr_t)hwnd) || !parent_of((Window)(uintptr_t)hwnd, &parent))
        return NULL;
    return (void *)(uintptr_t)parent;
}

int GetWindowRect(void *hwnd, RECT *rect)
{
    XWindowAttributes a;
    Window child;
    int left, top;
    Window w = (Window)(uintptr_t)hwnd;
    if (x() == NULL || !XGetWindowAttributes(display, w, &a) || x_error
        || !XTranslateCoordinates(display, w, DefaultRootWindow(display), 0, 0, &left, &top, &child) || x_error)
        return 0;
    rect->left = left;
    rect->top = top;
    rect->right = left + a.width;
    rect->bottom = top + a.height;
    return 1;
}

#define GWL_STYLE (-16)
#define WS_MINIMIZEBOX 0x00020000
#define WS_VISIBLE 0x10000000

int GetWindowLong(void *hwnd, int index)
{
    if (index != GWL_STYLE || x() == NULL)
        return 0;
    return viewable((Window)(uintptr_t)hwnd) ? (WS_VISIBLE | WS_MINIMIZEBOX) : 0;
}

/* Lengths count bytes of UTF-8, as Mono marshals these strings. */
int GetWindowTextLength(void *hwnd)
{
    char *name;
    int length;
    if (x() == NULL)
        return 0;
    name = window_name((Window)(uintptr_t)hwnd);
    length = name != NULL ? (int)strlen(name) : 0;
    free(name);
    return length;
}

int GetWindowText(void *hwnd, char *buffer, int size)
{
    char *name;
    int length = 0;
    if (buffer == NULL || size <= 0)
        return 0;
    buffer[0] = '\0';
    if (x() == NULL)
        return 0;
    name = window_name((Window)(uintptr_t)hwnd);
    if (name != NULL) {
        length = (int)strlen(name);
        if (length > size - 1)
            length = size - 1;
        memcpy(buffer, name, length);
        buffer[length] = '\0';
        free(name);
    }
    return length;
}

/* libgdiplus, which Debian ships without headers. */
typedef void GpGraphics;
typedef void GpImage;
int GdipReleaseDC(GpGraphics *graphics, void *hdc);
int GdipGetDC(GpGraphics *graphics, void **hdc);
int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, unsigned char *scan0, GpImage **bitmap);
int GdipDrawImageI(GpGraphics *graphics, GpImage *image, int x, int y);
int GdipDisposeImage(GpImage *image);
#define PixelFormat32bppRGB 0x00022009

int PrintWindow(void *hwnd, void *hdc, int flags)
{
    Window w = (Window)(uintptr_t)hwnd;
    GpGraphics *graphics = hdc;
    XWindowAttributes a;
    XImage *image;
    GpImage *bitmap = NULL;
    unsigned char *pixels;
    void *again = NULL;
    int row, col, ok = 0;
    (void)flags;
    if (x() == NULL || !XGetWindowAttributes(display, w, &a) || x_error || a.map_state != IsViewable)
        return 0;
    image = XGetImage(display, w, 0, 0, a.width, a.height, AllPlanes, ZPixmap);
    if (image == NULL || x_error)
        return 0;
    pixels = malloc((size_t)a.width * a.height * 4);
    for (row = 0; row < a.height; row++)
        for (col = 0; col < a.width; col++) {
            unsigned long p = XGetPixel(image, col, row);
            unsigned char *out = pixels + ((size_t)row * a.width + col) * 4;
            out[0] = p & 0xff;
            out[1] = (p >> 8) & 0xff;
            out[2] = (p >> 16) & 0xff;
            out[3] = 0xff;
        }
    XDestroyImage(image);
    /* The Graphics is busy while its HDC is out: give it back, draw, then take it again. */
    GdipReleaseDC(graphics, hdc);
    if (GdipCreateBitmapFromScan0(a.width, a.height, a.width * 4, PixelFormat32bppRGB, pixels, &bitmap) == 0) {
        ok = GdipDrawImageI(graphics, bitmap, 0, 0) == 0;
        GdipDisposeImage(bitmap);
    }
    GdipGetDC(graphics, &again);
    free(pixels);
    return ok;
}
