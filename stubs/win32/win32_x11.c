/*
 * win32_x11.c - a stand-in, on X11, for the few user32.dll and gdi32.dll functions that
 * CaptureScreen declares with [DllImport] (MainForm.cs). It is NOT a Windows implementation:
 * it does just what the program asks of these calls, on the X display named by $DISPLAY.
 *
 * Under Mono, the <dllmap> entries in CaptureScreen.exe.config send "gdi32.dll" and
 * "user32.dll" here (libwin32_x11.so, built by src/CaptureScreen.csproj).
 *
 *   GetDesktopWindow      the root window of the default screen.
 *   GetWindowDC           a "window DC" that reads from an X window (NULL means the root).
 *   ReleaseDC             frees a window DC.
 *   CreateCompatibleDC    a "memory DC"; like Windows it starts with a 1x1 stock bitmap.
 *   CreateCompatibleBitmap  a 32 bits-per-pixel bitmap. Its handle is a libgdiplus GpBitmap
 *                         over pixels held here, because Mono's Image.FromHbitmap passes the
 *                         handle to GdipCreateBitmapFromHBITMAP, which clones it as a GpImage.
 *   SelectObject          selects a bitmap (no other kind of object) into a memory DC.
 *   BitBlt                SRCCOPY (CAPTUREBLT is accepted and ignored) from a window DC into the
 *                         bitmap of a memory DC, read with XGetImage; the part of the source
 *                         rectangle outside the window comes out black.
 *   DeleteObject          disposes a bitmap that is not selected into a DC.
 *   DeleteDC              frees a memory DC.
 *   ShowWindow            takes the handle as an X window id: SW_HIDE unmaps it, the minimize
 *                         commands iconify it, any other command maps and raises it.
 *
 * Everything else fails the way Windows reports failure (NULL or FALSE). Handles are checked
 * against the objects made here. GDI+ must already be started (System.Drawing does that).
 */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <dlfcn.h>
#include <limits.h>
#include <pthread.h>
#include <stdint.h>
#include <stdlib.h>

typedef int BOOL;
typedef void *HWND, *HDC, *HBITMAP, *HGDIOBJ;

#define FALSE 0
#define TRUE 1
#define SRCCOPY 0x00CC0020u
#define CAPTUREBLT 0x40000000u
#define SW_HIDE 0
#define PixelFormat32bppRGB 0x00022009

struct bitmap {
    struct bitmap *next;
    void *gp;                  /* the GpBitmap: this is the HBITMAP */
    uint32_t *bits;            /* width * height pixels, 0xAARRGGBB, rows top down */
    int width, height;
    struct dc *selected_in;
};

struct dc {
    struct dc *next;
    int memory;                /* 1: memory DC, 0: window DC */
    Window window;             /* window DC: the window it reads from */
    struct bitmap *bitmap;     /* memory DC: the selected bitmap */
};

static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static Display *display;
static struct dc *dcs;
static struct bitmap *bitmaps;
static struct bitmap stock;    /* the 1x1 bitmap of a new memory DC; never deleted */
static uint32_t stock_pixel = 0xFF000000u;

static int (*gdip_create_from_scan0)(int, int, int, int, void *, void **);
static int (*gdip_dispose_image)(void *);

static Display *get_display(void)
{
    if (!display)
        display = XOpenDisplay(NULL);
    return display;
}

/* X errors on our connection are caught while a request runs, instead of Xlib's default
   handler ending the process; errors on other connections go to the handler that was set. */
static XErrorHandler previous_handler;
static int x_error;

static int trap(Display *d, XErrorEvent *e)
{
    if (d != display)
        return previous_handler ? previous_handler(d, e) : 0;
    x_error = e->error_code;
    return 0;
}

static void trap_on(void)
{
    x_error = 0;
    previous_handler = XSetErrorHandler(trap);
}

static int trap_off(void)
{
    XSync(display, False);
    XSetErrorHandler(previous_handler);
    return x_error;
}

static BOOL window_attributes(Window w, XWindowAttributes *a)
{
    int ok;
    trap_on();
    ok = XGetWindowAttributes(display, w, a);
    return trap_off() == 0 && ok;
}

static BOOL load_gdiplus(void)
{
    void *lib;
    if (gdip_create_from_scan0)
        return TRUE;
    lib = dlopen("libgdiplus.so.0", RTLD_LAZY);
    if (!lib)
        return FALSE;
    gdip_dispose_image = (int (*)(void *))dlsym(lib, "GdipDisposeImage");
    gdip_create_from_scan0 = (int (*)(int, int, int, int, void *, void **))
        dlsym(lib, "GdipCreateBitmapFromScan0");
    return gdip_create_from_scan0 && gdip_dispose_image;
}

/* A GDI+ bitmap over `bits`, which stay owned here. */
static void *new_gp_bitmap(int width, int height, uint32_t *bits)
{
    void *gp = NULL;
    if (!load_gdiplus())
        return NULL;
    if (gdip_create_from_scan0(width, height, width * 4, PixelFormat32bppRGB, bits, &gp) != 0)
        return NULL;
    return gp;
}

static struct dc *find_dc(HDC h)
{
    struct dc *d;
    for (d = dcs; d && d != (struct dc *)h; d = d->next)
        ;
    return h ? d : NULL;
}

static struct bitmap *find_bitmap(HGDIOBJ h)
{
    struct bitmap *b;
    if (!h)
        return NULL;
    if (stock.gp && h == stock.gp)
        return &stock;
    for (b = bitmaps; b && b->gp != h; b = b->next)
        ;
    return b;
}

static struct dc *new_dc(int memory, Window window)
{
    struct dc *d = calloc(1, sizeof *d);
    if (!d)
        return NULL;
    d->memory = memory;
    d->window = window;
    d->next = dcs;
    dcs = d;
    return d;
}

static void free_dc(struct dc *d)
{
    struct dc **p;
    for (p = &dcs; *p != d; p = &(*p)->next)
        ;
    *p = d->next;
    if (d->bitmap)
        d->bitmap->selected_in = NULL;
    free(d);
}

/* One colour channel of an X pixel, scaled to 0..255. */
static uint32_t channel(unsigned long pixel, unsigned long mask)
{
    if (!mask)
        return 0;
    while (!(mask & 1)) {
        mask >>= 1;
        pixel >>= 1;
    }
    return (uint32_t)((pixel & mask) * 255 / mask);
}

HWND GetDesktopWindow(void)
{
    HWND h = NULL;
    pthread_mutex_lock(&lock);
    if (get_display())
        h = (HWND)(uintptr_t)DefaultRootWindow(display);
    pthread_mutex_unlock(&lock);
    return h;
}

HDC GetWindowDC(HWND hwnd)
{
    XWindowAttributes a;
    struct dc *d = NULL;
    Window w;
    pthread_mutex_lock(&lock);
    if (get_display()) {
        w = hwnd ? (Window)(uintptr_t)hwnd : DefaultRootWindow(display);
        if (window_attributes(w, &a))
            d = new_dc(0, w);
    }
    pthread_mutex_unlock(&lock);
    return d;
}

int ReleaseDC(HWND hwnd, HDC hdc)
{
    struct dc *d;
    int released = 0;
    (void)hwnd;
    pthread_mutex_lock(&lock);
    d = find_dc(hdc);
    if (d && !d->memory) {
        free_dc(d);
        released = 1;
    }
    pthread_mutex_unlock(&lock);
    return released;
}

HDC CreateCompatibleDC(HDC hdc)
{
    struct dc *d = NULL;
    pthread_mutex_lock(&lock);
    if (!stock.gp) {
        stock.width = stock.height = 1;
        stock.bits = &stock_pixel;
        stock.gp = new_gp_bitmap(1, 1, stock.bits);
    }
    if (stock.gp && (!hdc || find_dc(hdc))) {
        d = new_dc(1, None);
        if (d)
            d->bitmap = &stock;
    }
    pthread_mutex_unlock(&lock);
    return d;
}

BOOL DeleteDC(HDC hdc)
{
    struct dc *d;
    BOOL ok = FALSE;
    pthread_mutex_lock(&lock);
    d = find_dc(hdc);
    if (d && d->memory) {
        free_dc(d);
        ok = TRUE;
    }
    pthread_mutex_unlock(&lock);
    return ok;
}

HBITMAP CreateCompatibleBitmap(HDC hdc, int width, int height)
{
    struct bitmap *b = NULL;
    size_t i, n;
    pthread_mutex_lock(&lock);
    if (find_dc(hdc) && width > 0 && height > 0 && width <= INT_MAX / 4 / height) {
        n = (size_t)width * height;
        b = calloc(1, sizeof *b);
        if (b)
            b->bits = malloc(n * 4);
        if (b && b->bits) {
            for (i = 0; i < n; i++)
                b->bits[i] = 0xFF000000u;
            b->width = width;
            b->height = height;
            b->gp = new_gp_bitmap(width, height, b->bits);
        }
        if (b && b->gp) {
            b->next = bitmaps;
            bitmaps = b;
        } else if (b) {
            free(b->bits);
            free(b);
            b = NULL;
        }
    }
    pthread_mutex_unlock(&lock);
    return b ? b->gp : NULL;
}

HGDIOBJ SelectObject(HDC hdc, HGDIOBJ obj)
{
    struct dc *d;
    struct bitmap *b, *old;
    HGDIOBJ previous = NULL;
    pthread_mutex_lock(&lock);
    d = find_dc(hdc);
    b = find_bitmap(obj);
    if (d && d->memory && b && (b == &stock || !b->selected_in || b->selected_in == d)) {
        old = d->bitmap;
        if (old != &stock)
            old->selected_in = NULL;
        if (b != &stock)
            b->selected_in = d;
        d->bitmap = b;
        previous = old->gp;
    }
    pthread_mutex_unlock(&lock);
    return previous;
}

BOOL DeleteObject(HGDIOBJ obj)
{
    struct bitmap *b, **p;
    BOOL ok = FALSE;
    pthread_mutex_lock(&lock);
    b = find_bitmap(obj);
    if (b == &stock) {
        ok = TRUE;
    } else if (b && !b->selected_in) {
        for (p = &bitmaps; *p != b; p = &(*p)->next)
            ;
        *p = b->next;
        gdip_dispose_image(b->gp);
        free(b->bits);
        free(b);
        ok = TRUE;
    }
    pthread_mutex_unlock(&lock);
    return ok;
}

BOOL BitBlt(HDC hdcDest, int xDest, int yDest, int width, int height,
            HDC hdcSrc, int xSrc, int ySrc, unsigned int rop)
{
    struct dc *dst, *src;
    struct bitmap *b;
    XWindowAttributes a;
    XImage *img;
    Visual *v;
    long x0, y0, x1, y1, i, j;
    unsigned long pixel, rmask, gmask, bmask;
    BOOL ok = FALSE;

    pthread_mutex_lock(&lock);
    dst = find_dc(hdcDest);
    src = find_dc(hdcSrc);
    if (!dst || !dst->memory || !src || src->memory || (rop & ~CAPTUREBLT) != SRCCOPY ||
        !window_attributes(src->window, &a))
        goto out;
    b = dst->bitmap;

    /* Clip to the destination bitmap, moving the source rectangle along. */
    if (xDest < 0) { width += xDest; xSrc -= xDest; xDest = 0; }
    if (yDest < 0) { height += yDest; ySrc -= yDest; yDest = 0; }
    if (width > b->width - xDest) width = b->width - xDest;
    if (height > b->height - yDest) height = b->height - yDest;
    ok = TRUE;
    if (width <= 0 || height <= 0)
        goto out;

    for (j = 0; j < height; j++)
        for (i = 0; i < width; i++)
            b->bits[(yDest + j) * b->width + xDest + i] = 0xFF000000u;

    /* The part of the source rectangle that lies on the window. */
    x0 = xSrc > 0 ? xSrc : 0;
    y0 = ySrc > 0 ? ySrc : 0;
    x1 = (long)xSrc + width < a.width ? (long)xSrc + width : a.width;
    y1 = (long)ySrc + height < a.height ? (long)ySrc + height : a.height;
    if (x1 <= x0 || y1 <= y0)
        goto out;

    trap_on();
    img = XGetImage(display, src->window, (int)x0, (int)y0, (unsigned)(x1 - x0),
                    (unsigned)(y1 - y0), AllPlanes, ZPixmap);
    if (trap_off() != 0 || !img) {
        if (img)
            XDestroyImage(img);
        ok = FALSE;
        goto out;
    }
    rmask = img->red_mask;
    gmask = img->green_mask;
    bmask = img->blue_mask;
    if (!rmask && !gmask && !bmask) {
        v = a.visual;
        rmask = v->red_mask;
        gmask = v->green_mask;
        bmask = v->blue_mask;
    }
    for (j = 0; j < y1 - y0; j++)
        for (i = 0; i < x1 - x0; i++) {
            pixel = XGetPixel(img, (int)i, (int)j);
            b->bits[(yDest + y0 - ySrc + j) * b->width + xDest + x0 - xSrc + i] =
                0xFF000000u | channel(pixel, rmask) << 16 | channel(pixel, gmask) << 8 |
                channel(pixel, bmask);
        }
    XDestroyImage(img);
out:
    pthread_mutex_unlock(&lock);
    return ok;
}

BOOL ShowWindow(HWND hwnd, int nCmdShow)
{
    XWindowAttributes a;
    Window w = (Window)(uintptr_t)hwnd;
    BOOL was_visible = FALSE;
    pthread_mutex_lock(&lock);
    if (hwnd && get_display() && window_attributes(w, &a)) {
        was_visible = a.map_state != IsUnmapped;
        trap_on();
        if (nCmdShow == SW_HIDE)
            XUnmapWindow(display, w);
        else if (nCmdShow == 2 || nCmdShow == 6 || nCmdShow == 7 || nCmdShow == 11)
            XIconifyWindow(display, w, DefaultScreen(display));
        else
            XMapRaised(display, w);
        trap_off();
    }
    pthread_mutex_unlock(&lock);
    return was_visible;
}
