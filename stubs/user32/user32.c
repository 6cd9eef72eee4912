/* Stand-in for the Windows user32 and gdi32 functions that the two programs import, which are not
 * to be had here: GetDesktopWindow, GetDC, ReleaseDC, GetForegroundWindow and SetForegroundWindow
 * (user32), CreateCompatibleDC, DeleteDC, CreateCompatibleBitmap, DeleteObject, SelectObject and
 * BitBlt (gdi32), working on the X screen. A bitmap is a libgdiplus GpBitmap, which is what Mono's
 * Image.FromHbitmap clones. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <stdlib.h>

typedef void *GpBitmap;
int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, unsigned char *scan0,
                              GpBitmap *bitmap);
int GdipBitmapSetPixel(GpBitmap bitmap, int x, int y, unsigned int argb);
int GdipDisposeImage(GpBitmap image);

#define PIXEL_FORMAT_32BPP_ARGB 0x26200A
#define SRCCOPY 0x00CC0020

/* A device context: a window's, or a memory one that holds the selected bitmap. */
typedef struct {
    Window window;
    GpBitmap bitmap;
} DC;

static Display *display(void)
{
    static Display *d;
    if (!d)
        d = XOpenDisplay(NULL);
    return d;
}

void *GetDesktopWindow(void)
{
    return (void *)DefaultRootWindow(display());
}

void *GetDC(void *hwnd)
{
    DC *dc = calloc(1, sizeof *dc);
    dc->window = hwnd ? (Window)hwnd : DefaultRootWindow(display());
    return dc;
}

int ReleaseDC(void *hwnd, void *hdc)
{
    (void)hwnd;
    free(hdc);
    return 1;
}

void *CreateCompatibleDC(void *hdc)
{
    (void)hdc;
    return calloc(1, sizeof(DC));
}

int DeleteDC(void *hdc)
{
    free(hdc);
    return 1;
}

void *CreateCompatibleBitmap(void *hdc, int width, int height)
{
    GpBitmap bitmap = NULL;
    (void)hdc;
    GdipCreateBitmapFromScan0(width, height, 0, PIXEL_FORMAT_32BPP_ARGB, NULL, &bitmap);
    return bitmap;
}

/* The only objects made here are bitmaps. */
int DeleteObject(void *object)
{
    return GdipDisposeImage(object) == 0;
}

/* Selects a bitmap into a memory device context and gives back the one it held. */
void *SelectObject(void *hdc, void *object)
{
    DC *dc = hdc;
    void *old = dc->bitmap;
    dc->bitmap = object;
    return old;
}

/* Copies w x h pixels at (sx, sy) of the source window into the destination's bitmap at (x, y);
 * only the part that lies inside the source window is copied. */
void *BitBlt(void *dest, int x, int y, int w, int h, void *src, int sx, int sy, unsigned op)
{
    DC *d = dest, *s = src;
    Window root;
    int gx, gy, x0, y0, x1, y1, i, j;
    unsigned gw, gh, border, depth;
    XImage *image;

    if (op != SRCCOPY || !d->bitmap || !s->window ||
        !XGetGeometry(display(), s->window, &root, &gx, &gy, &gw, &gh, &border, &depth))
        return 0;
    x0 = sx > 0 ? sx : 0;
    y0 = sy > 0 ? sy : 0;
    x1 = sx + w < (int)gw ? sx + w : (int)gw;
    y1 = sy + h < (int)gh ? sy + h : (int)gh;
    if (x1 <= x0 || y1 <= y0)
        return 0;
    image = XGetImage(display(), s->window, x0, y0, x1 - x0, y1 - y0, AllPlanes, ZPixmap);
    if (!image)
        return 0;
    for (j = 0; j < y1 - y0; j++)
        for (i = 0; i < x1 - x0; i++)
            GdipBitmapSetPixel(d->bitmap, x + x0 - sx + i, y + y0 - sy + j,
                               0xFF000000 | (XGetPixel(image, i, j) & 0xFFFFFF));
    XDestroyImage(image);
    return (void *)1;
}

int GetForegroundWindow(void)
{
    Window focus;
    int revert;
    XGetInputFocus(display(), &focus, &revert);
    return (int)focus;
}

/* Whether window lies at or below parent. */
static int contains(Display *d, Window parent, Window window)
{
    Window root, up, *children;
    unsigned n, i;
    int found = parent == window;
    if (!found && XQueryTree(d, parent, &root, &up, &children, &n)) {
        for (i = 0; i < n && !found; i++)
            found = contains(d, children[i], window);
        if (children)
            XFree(children);
    }
    return found;
}

/* Raises the top-level window that holds hwnd and gives it the focus; zero when it is not there. */
int SetForegroundWindow(int hwnd)
{
    Display *d = display();
    Window root, up, *children, top = 0;
    unsigned n, i;
    XWindowAttributes attributes;

    if (!hwnd || !XQueryTree(d, DefaultRootWindow(d), &root, &up, &children, &n))
        return 0;
    for (i = 0; i < n && !top; i++)
        if (contains(d, children[i], (Window)hwnd))
            top = children[i];
    if (children)
        XFree(children);
    if (!top || !XGetWindowAttributes(d, top, &attributes) || attributes.map_state != IsViewable)
        return 0;
    XRaiseWindow(d, top);
    XSetInputFocus(d, top, RevertToParent, CurrentTime);
    XSync(d, False);
    return 1;
}
